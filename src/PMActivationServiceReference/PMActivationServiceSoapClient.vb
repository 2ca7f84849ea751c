' Wraps a SOAP activation service in a client whose operations each come in two forms: one that
' passes a ready-made request message straight to the channel, and a public overload that takes
' plain values. The overload builds the request and its Body, calls the message form through the
' service interface, and returns the single result field from the response Body. Each instance
' owns one channel, so calls share its endpoint and binding, and a failed call surfaces as the
' channel's exception.
Namespace PMActivationServiceReference
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members rather than into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class PMActivationServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of MibeVel.PMActivationServiceReference.PMActivationServiceSoap)
        Implements MibeVel.PMActivationServiceReference.PMActivationServiceSoap
        
        ''' <summary>
        ''' With no arguments the endpoint comes from the application configuration, which must
        ''' define exactly one endpoint for this contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Names an endpoint element in the configuration so that one of several can be chosen.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding from the named configuration entry but sends to the given address
        ''' instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration at all; the caller supplies both the binding and the address in
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' EditorBrowsable Advanced hides this message-level form from IntelliSense in default
        ''' settings, steering callers to the overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function HelloWorld(ByVal request As MibeVel.PMActivationServiceReference.HelloWorldRequest) As MibeVel.PMActivationServiceReference.HelloWorldResponse Implements MibeVel.PMActivationServiceReference.PMActivationServiceSoap.HelloWorld
            Return MyBase.Channel.HelloWorld(request)
        End Function
        
        Public Function HelloWorld() As String
            Dim inValue As MibeVel.PMActivationServiceReference.HelloWorldRequest = New MibeVel.PMActivationServiceReference.HelloWorldRequest()
            ' The Body has to be created even though it carries no fields, because the result is
            ' read back from the response Body.
            inValue.Body = New MibeVel.PMActivationServiceReference.HelloWorldRequestBody()
            ' Casting to the interface routes the call to the message-level implementation above
            ' rather than back into this overload.
            Dim retVal As MibeVel.PMActivationServiceReference.HelloWorldResponse = CType(Me,MibeVel.PMActivationServiceReference.PMActivationServiceSoap).HelloWorld(inValue)
            Return retVal.Body.HelloWorldResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function activateProduct(ByVal request As MibeVel.PMActivationServiceReference.activateProductRequest) As MibeVel.PMActivationServiceReference.activateProductResponse Implements MibeVel.PMActivationServiceReference.PMActivationServiceSoap.activateProduct
            Return MyBase.Channel.activateProduct(request)
        End Function
        
        ''' <summary>
        ''' Arguments are copied into the request Body field by field, and the service's
        ''' ActivationReturn object is handed back as it arrives.
        ''' </summary>
        Public Function activateProduct(ByVal productKey As String, ByVal emailAddress As String, ByVal platform As Integer, ByVal title As String, ByVal forename As String, ByVal surname As String, ByVal organisation As String, ByVal country As String) As MibeVel.PMActivationServiceReference.ActivationReturn
            Dim inValue As MibeVel.PMActivationServiceReference.activateProductRequest = New MibeVel.PMActivationServiceReference.activateProductRequest()
            inValue.Body = New MibeVel.PMActivationServiceReference.activateProductRequestBody()
            inValue.Body.productKey = productKey
            inValue.Body.emailAddress = emailAddress
            ' Platform is sent as a plain integer; this client applies no range check to it.
            inValue.Body.platform = platform
            inValue.Body.title = title
            inValue.Body.forename = forename
            inValue.Body.surname = surname
            inValue.Body.organisation = organisation
            inValue.Body.country = country
            ' A transport or service failure raises an exception here instead of returning a
            ' result.
            Dim retVal As MibeVel.PMActivationServiceReference.activateProductResponse = CType(Me,MibeVel.PMActivationServiceReference.PMActivationServiceSoap).activateProduct(inValue)
            Return retVal.Body.activateProductResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function registerPMEssentials(ByVal request As MibeVel.PMActivationServiceReference.registerPMEssentialsRequest) As MibeVel.PMActivationServiceReference.registerPMEssentialsResponse Implements MibeVel.PMActivationServiceReference.PMActivationServiceSoap.registerPMEssentials
            Return MyBase.Channel.registerPMEssentials(request)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean result from the response Body; false comes from the service, not
        ''' from a local check.
        ''' </summary>
        Public Function registerPMEssentials(ByVal emailAddress As String, ByVal title As String, ByVal forename As String, ByVal surname As String, ByVal country As String) As Boolean
            Dim inValue As MibeVel.PMActivationServiceReference.registerPMEssentialsRequest = New MibeVel.PMActivationServiceReference.registerPMEssentialsRequest()
            inValue.Body = New MibeVel.PMActivationServiceReference.registerPMEssentialsRequestBody()
            inValue.Body.emailAddress = emailAddress
            inValue.Body.title = title
            inValue.Body.forename = forename
            inValue.Body.surname = surname
            inValue.Body.country = country
            Dim retVal As MibeVel.PMActivationServiceReference.registerPMEssentialsResponse = CType(Me,MibeVel.PMActivationServiceReference.PMActivationServiceSoap).registerPMEssentials(inValue)
            Return retVal.Body.registerPMEssentialsResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function PMActivationServiceReference_PMActivationServiceSoap_logLaunch(ByVal request As MibeVel.PMActivationServiceReference.logLaunchRequest) As MibeVel.PMActivationServiceReference.logLaunchResponse Implements MibeVel.PMActivationServiceReference.PMActivationServiceSoap.logLaunch
            Return MyBase.Channel.logLaunch(request)
        End Function
        
        ''' <summary>
        ''' Sends the activation code unchanged and returns the service's Boolean reply.
        ''' </summary>
        Public Function logLaunch(ByVal activationCode As String) As Boolean
            Dim inValue As MibeVel.PMActivationServiceReference.logLaunchRequest = New MibeVel.PMActivationServiceReference.logLaunchRequest()
            inValue.Body = New MibeVel.PMActivationServiceReference.logLaunchRequestBody()
            inValue.Body.activationCode = activationCode
            Dim retVal As MibeVel.PMActivationServiceReference.logLaunchResponse = CType(Me,MibeVel.PMActivationServiceReference.PMActivationServiceSoap).logLaunch(inValue)
            Return retVal.Body.logLaunchResult
        End Function
    End Class
End Namespace
