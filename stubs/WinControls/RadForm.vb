' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls.UI): the form's thread checks
' (the rest of RadForm is in Controls.vb). Mono's Form raises Load while it makes its window, before it records the
' window's thread, so until Show returns its InvokeRequired is False on every thread and its Invoke runs the call at
' once on the thread that asks. The form the code was written for answers from its window's thread as soon as the
' window exists, so a thread started in Load that updates the form through Invoke waits for the form's own thread.
Namespace Telerik.WinControls.UI

    Partial Public Class RadForm
        Private pr_windowThread As Threading.Thread

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            pr_windowThread = Threading.Thread.CurrentThread
            MyBase.OnHandleCreated(e)
        End Sub

        Public Shadows ReadOnly Property InvokeRequired As Boolean
            Get
                If pr_windowThread Is Nothing OrElse Not IsHandleCreated Then Return MyBase.InvokeRequired
                Return pr_windowThread IsNot Threading.Thread.CurrentThread
            End Get
        End Property

        Public Shadows Function Invoke(pMethod As [Delegate]) As Object
            If Not InvokeRequired Then Return MyBase.Invoke(pMethod)
            Return EndInvoke(BeginInvoke(pMethod))
        End Function

        Public Shadows Function Invoke(pMethod As [Delegate], ParamArray pArgs As Object()) As Object
            If Not InvokeRequired Then Return MyBase.Invoke(pMethod, pArgs)
            Return EndInvoke(BeginInvoke(pMethod, pArgs))
        End Function
    End Class

End Namespace
