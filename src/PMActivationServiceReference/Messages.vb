' Message classes for the four calls of the activation service: a greeting, product activation,
' registration of the user's details and logging of a launch. For each call the caller fills a
' body object, wraps it in the request message and hands it to the proxy. The reply is read back
' into the matching response message, whose Body holds the result. Because no message is wrapped,
' the Name on each Body member becomes the one element of the SOAP body. The body classes are
' written inside that element by the data contract serializer, member by member in Order. Option
' Strict Off relaxes type checks for the whole file.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.ServiceModel


Namespace PMActivationServiceReference
    ' Request and response messages of the four operations of PMActivationServiceSoap. Each
    ' message carries its body unwrapped, as one element named after the operation (requests) or
    ' the operation plus "Response" (responses), in the same namespace as activateProductRequestBody.
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class HelloWorldRequest
        
        ''' <summary>
        ''' The Name "HelloWorld" sets the element the request is sent as, so changing it or the
        ''' namespace changes the XML the service receives. The field name Body itself never appears
        ''' in the XML.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="HelloWorld", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.HelloWorldRequestBody
        
        ''' <summary>
        ''' WCF creates the message through this constructor before setting Body from the XML.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Lets the caller wrap a prepared body in one step when building the call.
        ''' </summary>
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.HelloWorldRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' HelloWorldRequestBody has no data members, so the HelloWorld element is sent empty and the
    ''' call takes no input.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class HelloWorldRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class HelloWorldResponse
        
        ''' <summary>
        ''' The reply element is the operation name plus "Response". WCF reads its content into a
        ''' HelloWorldResponseBody.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="HelloWorldResponse", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.HelloWorldResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.HelloWorldResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class HelloWorldResponseBody
        
        ''' <summary>
        ''' EmitDefaultValue false leaves a Nothing string out of the XML instead of writing it as
        ''' nil. When the reply lacks the element, HelloWorldResult stays Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public HelloWorldResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal HelloWorldResult As String)
            MyBase.New
            Me.HelloWorldResult = HelloWorldResult
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class activateProductRequest
        
        ''' <summary>
        ''' Carries the activation input: the caller fills an activateProductRequestBody and wraps
        ''' it here before the proxy sends it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="activateProduct", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.activateProductRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.activateProductRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class activateProductResponse
        
        ''' <summary>
        ''' The activation reply; callers reach the outcome through Body.activateProductResult.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="activateProductResponse", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.activateProductResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.activateProductResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class activateProductResponseBody
        
        ''' <summary>
        ''' The outcome arrives as one ActivationReturn object. Because EmitDefaultValue is false,
        ''' it may be absent, which leaves the field Nothing, so its members must not be read before
        ''' a Nothing check.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public activateProductResult As MibeVel.PMActivationServiceReference.ActivationReturn
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal activateProductResult As MibeVel.PMActivationServiceReference.ActivationReturn)
            MyBase.New
            Me.activateProductResult = activateProductResult
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class registerPMEssentialsRequest
        
        ''' <summary>
        ''' Carries the user's details for registration, written inside the registerPMEssentials
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="registerPMEssentials", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.registerPMEssentialsRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.registerPMEssentialsRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class registerPMEssentialsRequestBody
        
        ''' <summary>
        ''' The five details are written in Order 0 to 4: emailAddress, title, forename, surname and
        ''' country. The serializer writes and reads them in this sequence, so changing an Order
        ''' number changes the XML. Each field left Nothing is omitted from the request rather than
        ''' sent as nil.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public emailAddress As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public title As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public forename As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public surname As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public country As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The arguments come in the same order as the Order numbers. Swapping two of these strings
        ''' still compiles but sends each value in the wrong field.
        ''' </summary>
        Public Sub New(ByVal emailAddress As String, ByVal title As String, ByVal forename As String, ByVal surname As String, ByVal country As String)
            MyBase.New
            Me.emailAddress = emailAddress
            Me.title = title
            Me.forename = forename
            Me.surname = surname
            Me.country = country
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class registerPMEssentialsResponse
        
        ''' <summary>
        ''' The registration reply; its one Boolean is read through Body.registerPMEssentialsResult.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="registerPMEssentialsResponse", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.registerPMEssentialsResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.registerPMEssentialsResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class registerPMEssentialsResponseBody
        
        ''' <summary>
        ''' This Boolean has no EmitDefaultValue false, so it is always written, False included. A
        ''' reply missing the element leaves the default False, which reads the same as a False
        ''' result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>  _
        Public registerPMEssentialsResult As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal registerPMEssentialsResult As Boolean)
            MyBase.New
            Me.registerPMEssentialsResult = registerPMEssentialsResult
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class logLaunchRequest
        
        ''' <summary>
        ''' The launch log request, sent as the logLaunch element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="logLaunch", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.logLaunchRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.logLaunchRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class logLaunchRequestBody
        
        ''' <summary>
        ''' The activation code is the only input of the launch log. A Nothing code is left out of
        ''' the request.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public activationCode As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal activationCode As String)
            MyBase.New
            Me.activationCode = activationCode
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class logLaunchResponse
        
        ''' <summary>
        ''' The launch log reply; the result is read through Body.logLaunchResult.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="logLaunchResponse", [Namespace]:="https://iossvc.songservice.example", Order:=0)>  _
        Public Body As MibeVel.PMActivationServiceReference.logLaunchResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As MibeVel.PMActivationServiceReference.logLaunchResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class logLaunchResponseBody
        
        ''' <summary>
        ''' As with registerPMEssentialsResult, False is written when set, and False is also what an
        ''' absent element gives.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>  _
        Public logLaunchResult As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Lets code build a reply body with its result already set; WCF itself uses the
        ''' parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal logLaunchResult As Boolean)
            MyBase.New
            Me.logLaunchResult = logLaunchResult
        End Sub
    End Class
End Namespace
