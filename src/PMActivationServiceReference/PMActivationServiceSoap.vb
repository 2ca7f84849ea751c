' Declares the client contract for a separate activation SOAP service. Each of its four operations
' takes one request object and returns one response object. No operation carries
' XmlSerializerFormat, so WCF uses its default data-contract serializer for these wrapper types.
Option Strict On
Option Explicit On


Namespace PMActivationServiceReference
    
    ''' <summary>
    ''' ConfigurationName must match the endpoint's contract name in configuration. Namespace
    ''' qualifies every message element this service exchanges.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="https://activation.songservice.example", ConfigurationName:="PMActivationServiceReference.PMActivationServiceSoap")>  _
    Public Interface PMActivationServiceSoap
        
        ''' <summary>
        ''' Action must equal the service's SOAPAction exactly; ReplyAction "*" accepts a reply with
        ''' any action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="https://activation.songservice.example/HelloWorld", ReplyAction:="*")>  _
        Function HelloWorld(ByVal request As MibeVel.PMActivationServiceReference.HelloWorldRequest) As MibeVel.PMActivationServiceReference.HelloWorldResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="https://activation.songservice.example/activateProduct", ReplyAction:="*")>  _
        Function activateProduct(ByVal request As MibeVel.PMActivationServiceReference.activateProductRequest) As MibeVel.PMActivationServiceReference.activateProductResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="https://activation.songservice.example/registerPMEssentials", ReplyAction:="*")>  _
        Function registerPMEssentials(ByVal request As MibeVel.PMActivationServiceReference.registerPMEssentialsRequest) As MibeVel.PMActivationServiceReference.registerPMEssentialsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="https://activation.songservice.example/logLaunch", ReplyAction:="*")>  _
        Function logLaunch(ByVal request As MibeVel.PMActivationServiceReference.logLaunchRequest) As MibeVel.PMActivationServiceReference.logLaunchResponse
        
    End Interface
    
End Namespace
