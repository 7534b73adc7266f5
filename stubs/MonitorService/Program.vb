' Stand-in for the maker's monitor and licence service (not its server): the console host.
'   mono MonitorService.exe [net.tcp://HOST:PORT/daCheckStabMonitorService] [--mode SERIAL=MODE]...
' Default address net.tcp://127.0.0.1:80/daCheckStabMonitorService, where mdiCheckstab sends
' (RabInfo.GetIPServer, port 80). The binding is the program's own (DAServicesInterfaces.Monitor's
' daChannels): net.tcp with Message security and Windows credentials. --mode makes GetDeviceMode
' ask a device for a mode (TOTESTMODE or TONORMAL).

Module Program

    Function Main(ByVal pArgs() As String) As Integer
        Dim vAddress As String = "net.tcp://127.0.0.1:80/daCheckStabMonitorService"
        Dim i As Integer = 0
        While i < pArgs.Length
            If pArgs(i) = "--mode" AndAlso i + 1 < pArgs.Length Then
                Dim vParts() As String = pArgs(i + 1).Split("="c)
                daMonitorService.SetRequestedMode(vParts(0), If(vParts.Length > 1, vParts(1), ""))
                i += 1
            Else
                vAddress = pArgs(i)
            End If
            i += 1
        End While

        ' The same binding as the program's client (daChannels.GetNetTcpDAClient with a user name).
        Dim vBinding As New NetTcpBinding(SecurityMode.Message)
        vBinding.Security.Message.ClientCredentialType = MessageCredentialType.Windows

        Dim vHost As New ServiceHost(GetType(daMonitorService))
        Try
            vHost.AddServiceEndpoint(GetType(ICheckStabMonitorService), vBinding, New Uri(vAddress))
            vHost.Open()
        Catch ex As Exception
            ' Seen under Mono 6.8: Message security with Windows credentials is not implemented,
            ' so the host cannot open, and neither can the program's client.
            Console.WriteLine("monitor: cannot open {0}: {1}: {2}", vAddress, ex.GetType().Name, ex.Message)
            Return 1
        End Try
        Console.WriteLine("monitor: listening on {0}", vAddress)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

End Module
