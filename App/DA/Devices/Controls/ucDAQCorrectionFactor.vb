' A user control that shows a decimal correction factor and lets the user accept or refuse it
' through two picture buttons, which raise OnAccept or OnRefuse for the host to handle. The host
' sets CorrectionFactor, which stores the value and refreshes the label text. The first Resize
' event records each child control's position, size and font size in a daResize helper as the
' reference layout. Each later Resize asks that helper for new values based on the current width
' and height. The buttons change background colour as the mouse enters, presses, releases and
' leaves.
Namespace DA.Devices.Controls
Public Class ucDAQCorrectionFactor

#Region " Dichiarazioni "
    '
    ' Proprieta
    '
    Protected pr_correctionFactor As Decimal

    '
    ' Eventi
    '
    Public Event OnAccept()
    ''' <summary>
    ''' Neither event carries arguments, so a handler that needs the accepted value must read
    ''' CorrectionFactor from the control.
    ''' </summary>
    Public Event OnRefuse()

    '
    ' Variabili private
    '
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Created on the first Resize only. pr_resizeSet tells the Resize handler whether the
    ''' reference layout has already been recorded.
    ''' </summary>
    Private pr_resize As TeltaVan.Utilities.daResize
#End Region

#Region " Proprieta "

    ''' <summary>
    ''' The getter returns the exact stored Decimal, not the rounded text shown in the label.
    ''' </summary>
    Public Property CorrectionFactor() As Decimal
        Get
            Return pr_correctionFactor
        End Get
        Set(ByVal value As Decimal)
            pr_correctionFactor = value
            ' The label always shows two decimals. For example, 1.5 displays as 1.50 and 0.237 as
            ' 0.24, while the property still holds 0.237.
            rlCorrectionFactor.Text = Format(pr_correctionFactor, "#0.00")
        End Set
    End Property
#End Region
#Region " Eventi "
    ''' <summary>
    ''' Only raises the event. The control changes no state of its own, so closing or applying the
    ''' value is up to the host.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        RaiseEvent OnAccept()
    End Sub

    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        RaiseEvent OnRefuse()
    End Sub
#End Region


    ''' <summary>
    ''' The tooltips are assigned after InitializeComponent because ttMain and the two buttons do
    ''' not exist until that call creates them.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.ttMain.SetToolTip(Me.pbCancel, My.Resources.CF_ttMainSetToolTipRefuse)
        Me.ttMain.SetToolTip(Me.pbAccept, My.Resources.CF_ttMainSetToolTipAccept)
    End Sub

    ''' <summary>
    ''' Controllo le dimensioni del Control
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ucDAQCorrectionFactor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Whatever layout the control has when the first Resize fires becomes the reference, and
        ' that first event moves nothing. Every size is passed through CShort, so a width or
        ' height above 32767 throws an overflow exception.
        If Me.pr_resizeSet Then
            'ridimensiona i _controls
            picAlert.Top = pr_resize.GetTop(Me.picAlert.Name, CShort(Me.Height), CDec(Me.picAlert.Top))
            picAlert.Left = pr_resize.GetLeft(Me.picAlert.Name, CShort(Me.Width), CDec(Me.picAlert.Left))
            picAlert.Height = pr_resize.GetHeight(Me.picAlert.Name, CShort(Me.Height), CDec(Me.picAlert.Height))
            picAlert.Width = pr_resize.GetWidth(Me.picAlert.Name, CShort(Me.Width), CDec(Me.picAlert.Width))

            rlCorrectionFactor.Top = pr_resize.GetTop(Me.rlCorrectionFactor.Name, CShort(Me.Height), CDec(Me.rlCorrectionFactor.Top))
            rlCorrectionFactor.Left = pr_resize.GetLeft(Me.rlCorrectionFactor.Name, CShort(Me.Width), CDec(Me.rlCorrectionFactor.Left))
            ' The font size depends on both width and height. The current size in points is passed
            ' in, and SetFontSize applies the result to the label.
            pr_resize.SetFontSize(rlCorrectionFactor, pr_resize.GetFontSize(Me.rlCorrectionFactor.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlCorrectionFactor.Font.SizeInPoints)))

            rlCorrectionFactorL.Top = pr_resize.GetTop(Me.rlCorrectionFactorL.Name, CShort(Me.Height), CDec(Me.rlCorrectionFactorL.Top))
            rlCorrectionFactorL.Left = pr_resize.GetLeft(Me.rlCorrectionFactorL.Name, CShort(Me.Width), CDec(Me.rlCorrectionFactorL.Left))
            pr_resize.SetFontSize(rlCorrectionFactorL, pr_resize.GetFontSize(Me.rlCorrectionFactorL.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlCorrectionFactorL.Font.SizeInPoints)))

            rlUdm.Top = pr_resize.GetTop(Me.rlUdm.Name, CShort(Me.Height), CDec(Me.rlUdm.Top))
            rlUdm.Left = pr_resize.GetLeft(Me.rlUdm.Name, CShort(Me.Width), CDec(Me.rlUdm.Left))
            pr_resize.SetFontSize(rlUdm, pr_resize.GetFontSize(Me.rlUdm.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUdm.Font.SizeInPoints)))

            pbCancel.Top = pr_resize.GetTop(Me.pbCancel.Name, CShort(Me.Height), CDec(Me.pbCancel.Top))
            pbCancel.Left = pr_resize.GetLeft(Me.pbCancel.Name, CShort(Me.Width), CDec(Me.pbCancel.Left))
            pbCancel.Height = pr_resize.GetHeight(Me.pbCancel.Name, CShort(Me.Height), CDec(Me.pbCancel.Height))
            pbCancel.Width = pr_resize.GetWidth(Me.pbCancel.Name, CShort(Me.Width), CDec(Me.pbCancel.Width))

            pbAccept.Top = pr_resize.GetTop(Me.pbAccept.Name, CShort(Me.Height), CDec(Me.pbAccept.Top))
            pbAccept.Left = pr_resize.GetLeft(Me.pbAccept.Name, CShort(Me.Width), CDec(Me.pbAccept.Left))
            pbAccept.Height = pr_resize.GetHeight(Me.pbAccept.Name, CShort(Me.Height), CDec(Me.pbAccept.Height))
            pbAccept.Width = pr_resize.GetWidth(Me.pbAccept.Name, CShort(Me.Width), CDec(Me.pbAccept.Width))


        Else
            'inizializza il ridimensiona
            pr_resize = New TeltaVan.Utilities.daResize(CShort(Me.Width), CShort(Me.Height))
            'memorizza le dimensioni e la posizione di default
            pr_resize.AddControlDefaults(Me.picAlert.Name, 0, CShort(Me.picAlert.Width), CShort(Me.picAlert.Height), CShort(Me.picAlert.Top), CShort(Me.picAlert.Left))

            'memorizza le dimensioni e la posizione del testo
            pr_resize.AddControlDefaults(Me.rlCorrectionFactor.Name, CDec(Me.rlCorrectionFactor.Font.Size), 0, 0, CShort(Me.rlCorrectionFactor.Top), CShort(Me.rlCorrectionFactor.Left))
            ' Labels are recorded with their font size and zero width and height. This is why the
            ' scaling branch never resizes them and only moves them.
            pr_resize.AddControlDefaults(Me.rlCorrectionFactorL.Name, CDec(Me.rlCorrectionFactorL.Font.Size), 0, 0, CShort(Me.rlCorrectionFactorL.Top), CShort(Me.rlCorrectionFactorL.Left))
            pr_resize.AddControlDefaults(Me.rlUdm.Name, CDec(Me.rlUdm.Font.Size), 0, 0, CShort(Me.rlUdm.Top), CShort(Me.rlUdm.Left))

            ' The buttons, like picAlert, are recorded with a font size of zero and their real
            ' width, height and position.
            pr_resize.AddControlDefaults(Me.pbCancel.Name, 0, CShort(Me.pbCancel.Width), CShort(Me.pbCancel.Height), CShort(Me.pbCancel.Top), CShort(Me.pbCancel.Left))
            pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, CShort(Me.pbAccept.Width), CShort(Me.pbAccept.Height), CShort(Me.pbAccept.Top), CShort(Me.pbAccept.Left))

            ' The flag is set last, so every later Resize takes the scaling branch and the
            ' reference layout is never recorded again.
            Me.pr_resizeSet = True
        End If
    End Sub

    ''' <summary>
    ''' Colour states for both buttons: WhiteSmoke when the mouse is outside, Silver while hovering
    ''' and after release, and LightGray while pressed.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' pbCancel follows the same colour scheme as pbAccept. Changing one button's colours without
    ''' the other makes them behave differently.
    ''' </summary>
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub
End Class
End Namespace
