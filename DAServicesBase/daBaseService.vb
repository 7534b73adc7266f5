''' <summary>
''' Server side of IBaseService; the WCF session opens with StartSession and closes with EndSession.
''' </summary>
Public MustInherit Class daBaseService
    Implements IBaseService

    Protected pr_applicationPath As String

    Public Overridable Function StartSession() As Boolean Implements IBaseService.StartSession
        Return True
    End Function

    Public Overridable Function EndSession() As Boolean Implements IBaseService.EndSession
        Return True
    End Function
End Class
