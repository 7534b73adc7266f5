Public Class rfProgress
    'Es aquí donde podemos configurar un poco más en las diferentes opciones del form.
    Public Property ProgressMessage As String
        Get
            ' The message is shown as the form's title text.
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property
    Public Property ProgressMax As Integer
        Get
            Return Me.rpbProgress.Maximum
        End Get
        Set(value As Integer)
            Me.rpbProgress.Maximum = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Value1, which the designer presets to 20 until a caller sets it.
    ''' </summary>
    Public Property ProgressValue As Integer
        Get
            Return Me.rpbProgress.Value1
        End Get
        Set(value As Integer)
            Me.rpbProgress.Value1 = value
        End Set
    End Property
End Class
