' Stand-in for the product activation web service, which can't be had here: a licence server that
' hosts the activation contract and always refuses (no key is accepted, whatever is sent).
Imports System.ServiceModel
Imports MibeVel.PMActivationServiceReference

Namespace ActivationServer

    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
    Public Class ActivationService
        Implements PMActivationServiceSoap

        Public Function HelloWorld(request As HelloWorldRequest) As HelloWorldResponse Implements PMActivationServiceSoap.HelloWorld
            Return New HelloWorldResponse(New HelloWorldResponseBody("Hello World"))
        End Function

        ' The key is never accepted, so no activation code is given out.
        Public Function activateProduct(request As activateProductRequest) As activateProductResponse Implements PMActivationServiceSoap.activateProduct
            Dim ret As New ActivationReturn
            ret.success = False
            ret.productKeyAccepted = False
            Return New activateProductResponse(New activateProductResponseBody(ret))
        End Function

        Public Function registerPMEssentials(request As registerPMEssentialsRequest) As registerPMEssentialsResponse Implements PMActivationServiceSoap.registerPMEssentials
            Return New registerPMEssentialsResponse(New registerPMEssentialsResponseBody(False))
        End Function

        Public Function logLaunch(request As logLaunchRequest) As logLaunchResponse Implements PMActivationServiceSoap.logLaunch
            Return New logLaunchResponse(New logLaunchResponseBody(False))
        End Function
    End Class

    Public Module Program
        ' The address the program's app.config gives for the activation service.
        Public Const DefaultUrl As String = "http://127.0.0.1:8731/PMActivationService.asmx"

        ''' <summary>Hosts the service at url (default: the app.config address) and returns the open host.</summary>
        Public Function Start(Optional url As String = DefaultUrl) As ServiceHost
            Dim host As New ServiceHost(New ActivationService, New Uri(url))
            host.AddServiceEndpoint(GetType(PMActivationServiceSoap), New BasicHttpBinding, "")
            host.Open()
            Return host
        End Function

        ' mono ActivationServer.exe: runs until stdin closes or the process is killed. It keeps no
        ' data, so an argument (a data folder, as the box server takes) is ignored.
        Public Sub Main(args As String())
            Dim host As ServiceHost = Start()
            Console.WriteLine("listening on " & DefaultUrl)
            While Console.In.ReadLine() IsNot Nothing
            End While
            host.Close()
        End Sub
    End Module
End Namespace
