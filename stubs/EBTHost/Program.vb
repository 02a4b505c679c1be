' Stand-in for the EBT host service: starts it on the loopback addresses of src/App.config.
' Usage: mono EBTHost.exe USER:PASSWORD [USER:PASSWORD ...]
Namespace EBTHost

    Module Program

        Sub Main(ByVal args() As String)
            Dim host As System.ServiceModel.ServiceHost = EBTHostService.Open(args)
            For Each endpoint As System.ServiceModel.Description.ServiceEndpoint In host.Description.Endpoints
                Console.WriteLine("EBT host stand-in listening at " & endpoint.Address.Uri.ToString())
            Next
            ' Runs until the process is ended; started in the background it has no stdin to wait on.
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
        End Sub

    End Module

End Namespace
