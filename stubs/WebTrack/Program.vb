' Stand-in for the program's web-service server (WebTrack), which can't be had. Hosts the services
' on 127.0.0.1 with WCF, at the paths the program's settings use (/WebTrack/<Name>.asmx), and keeps
' their data under a data folder. Run: mono WebTrack.exe [--port 8090] [--data <folder>]
Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

Namespace WebTrack

    Module Program

        Sub Main(args As String())
            Dim port As Integer = 8090
            Dim standInFolder As String = AppDomain.CurrentDomain.BaseDirectory
            Dim dataFolder As String = Path.Combine(standInFolder, "data")
            For i = 0 To args.Length - 2
                If args(i) = "--port" Then port = CInt(args(i + 1))
                If args(i) = "--data" Then dataFolder = args(i + 1)
            Next

            Dim store As WebTrackStore = WebTrackStore.Load(dataFolder, standInFolder)
            Dim baseAddress As New Uri("http://127.0.0.1:" & port & "/WebTrack/")
            Host(New RecordingService(store), New Uri(baseAddress, "Recording.asmx"))
            Host(New ReportingService(store), New Uri(baseAddress, "Reporting.asmx"))
            Host(New BlackBoxCoreService(store), New Uri(baseAddress, "BlackBoxCore.asmx"))
            Host(New BlackBoxService(store), New Uri(baseAddress, "BlackBox.asmx"))
            Host(New DataExchangeImportExportService(store), New Uri(baseAddress, "DataExchangeImportExport.asmx"))

            Console.WriteLine("WebTrack stand-in ready at " & baseAddress.ToString() & ", data in " & Path.GetFullPath(dataFolder))
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub

        ''' <summary>
        ''' Serves one service at its address; its class is its own contract.
        ''' </summary>
        Private Sub Host(service As Object, address As Uri)
            Dim serviceHost As New ServiceHost(service, address)
            serviceHost.AddServiceEndpoint(service.GetType(), New BasicHttpBinding(), "").Behaviors.Add(New CloseConnections())
            serviceHost.Open()
        End Sub

        ''' <summary>
        ''' Closes each connection after its reply: Mono's listener drops a kept-alive connection
        ''' after 15 idle seconds, where the program's client would reuse it for longer.
        ''' </summary>
        Private Class CloseConnections
            Implements IEndpointBehavior, IDispatchMessageInspector

            Public Sub ApplyDispatchBehavior(endpoint As ServiceEndpoint, dispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior
                dispatcher.DispatchRuntime.MessageInspectors.Add(Me)
            End Sub

            Public Sub BeforeSendReply(ByRef reply As Message, correlationState As Object) Implements IDispatchMessageInspector.BeforeSendReply
                Dim http As New HttpResponseMessageProperty()
                http.Headers("Connection") = "close"
                reply.Properties(HttpResponseMessageProperty.Name) = http
            End Sub

            Public Function AfterReceiveRequest(ByRef request As Message, channel As IClientChannel, instanceContext As InstanceContext) As Object Implements IDispatchMessageInspector.AfterReceiveRequest
                Return Nothing
            End Function

            Public Sub AddBindingParameters(endpoint As ServiceEndpoint, parameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters
            End Sub

            Public Sub ApplyClientBehavior(endpoint As ServiceEndpoint, runtime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
            End Sub

            Public Sub Validate(endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate
            End Sub
        End Class

    End Module

End Namespace
