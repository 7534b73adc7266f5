''' <summary>
''' Log shared by the services and their clients: one file a day, logYYYYMMDD.txt, in pPath (the
''' current folder when pPath is empty).
''' </summary>
Public Class daSharedUtility
    Private Shared pr_logLock As New Object

    Public Shared Sub AddLog(ByVal pSource As String, ByVal pSubject As String, ByVal pMessage As String, ByVal pPath As String)
        SyncLock pr_logLock
            Dim log As New TextWriterTraceListener(IO.Path.Combine(If(pPath, ""), "log" & Format(Now(), "yyyyMMdd") & ".txt"))
            log.WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbTab & pSource & vbTab & pSubject & vbTab & pMessage)
            log.Close()
        End SyncLock
    End Sub
End Class
