' Defines a SOAP client for an SMS service with three send operations, each identifying the sender
' differently: by username and password, by username and service id, or by service id and service
' key. Each call travels in a request wrapper whose Body field holds a data-contract object of
' ordered string fields. Each reply comes back the same way, carrying a single result string.
' SMSClient implements the wrapper-level methods of the ISMS contract and also offers flat
' overloads that build the wrapper, call through the contract and unwrap the result.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace SMSRef
    
    ''' <summary>
    ''' ConfigurationName is the contract name an endpoint in the application configuration must
    ''' carry for the configuration-based SMSClient constructors to find it; renaming it without
    ''' changing the configuration breaks endpoint lookup.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="SMSRef.ISMS")>  _
    Public Interface ISMS
        
        ''' <summary>
        ''' Action and ReplyAction are the SOAP action values the service dispatches on and answers
        ''' with; both must match the service's own contract exactly, or the request is not routed
        ''' to this operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISMS/SendMessage", ReplyAction:="http://tempuri.org/ISMS/SendMessageResponse")>  _
        Function SendMessage(ByVal request As NpFeed.SMSRef.SendMessageRequest) As NpFeed.SMSRef.SendMessageResponse
        
        ''' <summary>
        ''' Same request and reply pattern as SendMessage, but the request body carries a service id
        ''' where SendMessage carries a password.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISMS/SendMessageByServiceId", ReplyAction:="http://tempuri.org/ISMS/SendMessageByServiceIdResponse")>  _
        Function SendMessageByServiceId(ByVal request As NpFeed.SMSRef.SendMessageByServiceIdRequest) As NpFeed.SMSRef.SendMessageByServiceIdResponse
        
        ''' <summary>
        ''' Identifies the sender by service id and service key; this request body has no username
        ''' field.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISMS/SendMessageByServiceKey", ReplyAction:="http://tempuri.org/ISMS/SendMessageByServiceKeyResponse")>  _
        Function SendMessageByServiceKey(ByVal request As NpFeed.SMSRef.SendMessageByServiceKeyRequest) As NpFeed.SMSRef.SendMessageByServiceKeyResponse
    End Interface
    
    ''' <summary>
    ''' Reply body for SendMessage; the whole reply content is this one string, which the flat
    ''' SendMessage overload returns unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SendMessageResponseBody
        
        ''' <summary>
        ''' With EmitDefaultValue false, a Nothing value is left out of the XML entirely, and an
        ''' absent element deserializes back to Nothing, so an omitted result and a null one look
        ''' the same to callers.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendMessageResult As String
        
        ''' <summary>
        ''' Every type here has this pair of constructors, so objects can be created empty and
        ''' filled field by field, as the flat client overloads do.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal SendMessageResult As String)
            MyBase.New
            Me.SendMessageResult = SendMessageResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Unwrapped message contract: no extra wrapper element is added, so the single Body member
    ''' becomes the SOAP body element itself, named by the MessageBodyMember attribute on the field
    ''' below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SendMessageByServiceIdRequest
        
        ''' <summary>
        ''' The service reads the request body by this element name and namespace, so both must
        ''' match its schema even though any value still compiles.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMessageByServiceId", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As NpFeed.SMSRef.SendMessageByServiceIdRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Lets a caller build the request in one expression; the flat client overload instead
        ''' creates it empty and assigns Body afterward.
        ''' </summary>
        Public Sub New(ByVal Body As NpFeed.SMSRef.SendMessageByServiceIdRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Payload of a by-service-id request. Orders 0 to 6 fix the XML element sequence, which must
    ''' match the service schema; inserting a field means renumbering every field after it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SendMessageByServiceIdRequestBody
        
        ''' <summary>
        ''' Every field uses EmitDefaultValue false, so any argument left as Nothing is simply
        ''' absent from the request; for example, passing Nothing for ScheduledDelivery and
        ''' SendOption sends only the first five elements.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ServiceId As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public SendFrom As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public SendTo As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Text As String
        
        ''' <summary>
        ''' ScheduledDelivery and SendOption are plain strings; no format or allowed values are
        ''' checked here, so whatever the caller passes reaches the service as given.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ScheduledDelivery As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public SendOption As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameter order mirrors the member Order values, so a positional call lines up with the
        ''' element sequence sent to the service.
        ''' </summary>
        Public Sub New(ByVal Username As String, ByVal ServiceId As String, ByVal SendFrom As String, ByVal SendTo As String, ByVal Text As String, ByVal ScheduledDelivery As String, ByVal SendOption As String)
            MyBase.New
            Me.Username = Username
            Me.ServiceId = ServiceId
            Me.SendFrom = SendFrom
            Me.SendTo = SendTo
            Me.Text = Text
            Me.ScheduledDelivery = ScheduledDelivery
            Me.SendOption = SendOption
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply wrapper for the by-service-id operation, unwrapped the same way as its request.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SendMessageByServiceIdResponse
        
        ''' <summary>
        ''' The reply body is read from an element of this name and namespace, so both must match
        ''' what the service returns.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMessageByServiceIdResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As NpFeed.SMSRef.SendMessageByServiceIdResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As NpFeed.SMSRef.SendMessageByServiceIdResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SendMessageByServiceIdResponseBody
        
        ''' <summary>
        ''' Holds the entire outcome of the call as one string; the flat overload hands it back to
        ''' its caller without interpreting it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendMessageByServiceIdResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal SendMessageByServiceIdResult As String)
            MyBase.New
            Me.SendMessageByServiceIdResult = SendMessageByServiceIdResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Request wrapper for the by-service-key operation, laid out like the by-service-id request.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SendMessageByServiceKeyRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMessageByServiceKey", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As NpFeed.SMSRef.SendMessageByServiceKeyRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As NpFeed.SMSRef.SendMessageByServiceKeyRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Same seven-field layout as the by-service-id body, except that position 0 is ServiceId and
    ''' position 1 is ServiceKey, so no username is sent.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SendMessageByServiceKeyRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ServiceId As String
        
        ''' <summary>
        ''' Sits next to ServiceId at Order 1; if a caller swaps the two positional arguments, each
        ''' value is sent in the other's element and nothing here raises an error.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ServiceKey As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public SendFrom As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public SendTo As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Text As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ScheduledDelivery As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public SendOption As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameters start ServiceId, ServiceKey, unlike the by-service-id constructor, where
        ''' Username comes first.
        ''' </summary>
        Public Sub New(ByVal ServiceId As String, ByVal ServiceKey As String, ByVal SendFrom As String, ByVal SendTo As String, ByVal Text As String, ByVal ScheduledDelivery As String, ByVal SendOption As String)
            MyBase.New
            Me.ServiceId = ServiceId
            Me.ServiceKey = ServiceKey
            Me.SendFrom = SendFrom
            Me.SendTo = SendTo
            Me.Text = Text
            Me.ScheduledDelivery = ScheduledDelivery
            Me.SendOption = SendOption
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SendMessageByServiceKeyResponse
        
        ''' <summary>
        ''' Element name and namespace the by-service-key reply body is read from; they must match
        ''' the service's response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMessageByServiceKeyResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As NpFeed.SMSRef.SendMessageByServiceKeyResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As NpFeed.SMSRef.SendMessageByServiceKeyResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SendMessageByServiceKeyResponseBody
        
        ''' <summary>
        ''' The only reply field; the flat SendMessageByServiceKey overload returns it as received.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendMessageByServiceKeyResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal SendMessageByServiceKeyResult As String)
            MyBase.New
            Me.SendMessageByServiceKeyResult = SendMessageByServiceKeyResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Proxy for the ISMS contract: ClientBase creates and owns the channel and opens it on first
    ''' use. Callers should Close it after use and Abort it after a failed call, because a faulted
    ''' channel cannot be closed cleanly.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SMSClient
        Inherits System.ServiceModel.ClientBase(Of NpFeed.SMSRef.ISMS)
        Implements NpFeed.SMSRef.ISMS
        
        ''' <summary>
        ''' Uses the endpoint configured for the ISMS contract; ClientBase throws
        ''' InvalidOperationException if the configuration has no such endpoint, or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint from configuration, so one application can keep several
        ''' endpoints for this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the configured binding and behaviours but replaces the address, for example to
        ''' point the same settings at another server.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code and reads no configuration, so both binding and
        ''' address must be supplied.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Advanced browsing hides this message-level overload from IntelliSense so the flat
        ''' overload below is offered first.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SendMessage(ByVal request As NpFeed.SMSRef.SendMessageRequest) As NpFeed.SMSRef.SendMessageResponse Implements NpFeed.SMSRef.ISMS.SendMessage
            ' MyBase.Channel is the typed proxy ClientBase keeps; the call is synchronous and
            ' blocks until the reply arrives or the binding's timeout raises a TimeoutException.
            Return MyBase.Channel.SendMessage(request)
        End Function
        
        ''' <summary>
        ''' Flat overload: copies the seven arguments into a new request body, sends it through the
        ''' contract method above and returns only the result string; Username and Password travel
        ''' as ordinary body elements.
        ''' </summary>
        Public Function SendMessage(ByVal Username As String, ByVal Password As String, ByVal SendFrom As String, ByVal SendTo As String, ByVal Text As String, ByVal ScheduledDelivery As String, ByVal SendOption As String) As String
            Dim inValue As NpFeed.SMSRef.SendMessageRequest = New NpFeed.SMSRef.SendMessageRequest()
            inValue.Body = New NpFeed.SMSRef.SendMessageRequestBody()
            inValue.Body.Username = Username
            inValue.Body.Password = Password
            inValue.Body.SendFrom = SendFrom
            inValue.Body.SendTo = SendTo
            inValue.Body.Text = Text
            inValue.Body.ScheduledDelivery = ScheduledDelivery
            inValue.Body.SendOption = SendOption
            ' Calling through ISMS makes the wrapper-level implementation above perform the send,
            ' so both overloads share one path to the channel.
            Dim retVal As NpFeed.SMSRef.SendMessageResponse = CType(Me,NpFeed.SMSRef.ISMS).SendMessage(inValue)
            ' A reply whose Body is Nothing makes this line throw NullReferenceException; a Body
            ' whose result element was omitted returns Nothing.
            Return retVal.Body.SendMessageResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SendMessageByServiceId(ByVal request As NpFeed.SMSRef.SendMessageByServiceIdRequest) As NpFeed.SMSRef.SendMessageByServiceIdResponse Implements NpFeed.SMSRef.ISMS.SendMessageByServiceId
            Return MyBase.Channel.SendMessageByServiceId(request)
        End Function
        
        ''' <summary>
        ''' Same steps as the flat SendMessage, but the caller's ServiceId goes where the password
        ''' would, and Username is still sent.
        ''' </summary>
        Public Function SendMessageByServiceId(ByVal Username As String, ByVal ServiceId As String, ByVal SendFrom As String, ByVal SendTo As String, ByVal Text As String, ByVal ScheduledDelivery As String, ByVal SendOption As String) As String
            Dim inValue As NpFeed.SMSRef.SendMessageByServiceIdRequest = New NpFeed.SMSRef.SendMessageByServiceIdRequest()
            inValue.Body = New NpFeed.SMSRef.SendMessageByServiceIdRequestBody()
            inValue.Body.Username = Username
            inValue.Body.ServiceId = ServiceId
            inValue.Body.SendFrom = SendFrom
            inValue.Body.SendTo = SendTo
            inValue.Body.Text = Text
            inValue.Body.ScheduledDelivery = ScheduledDelivery
            inValue.Body.SendOption = SendOption
            Dim retVal As NpFeed.SMSRef.SendMessageByServiceIdResponse = CType(Me,NpFeed.SMSRef.ISMS).SendMessageByServiceId(inValue)
            ' Returns Nothing if the reply left out the result element.
            Return retVal.Body.SendMessageByServiceIdResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SendMessageByServiceKey(ByVal request As NpFeed.SMSRef.SendMessageByServiceKeyRequest) As NpFeed.SMSRef.SendMessageByServiceKeyResponse Implements NpFeed.SMSRef.ISMS.SendMessageByServiceKey
            Return MyBase.Channel.SendMessageByServiceKey(request)
        End Function
        
        ''' <summary>
        ''' Flat by-service-key overload, the one ServiceUtil.ActivateTrigger calls; any exception
        ''' from the channel reaches the caller unchanged.
        ''' </summary>
        Public Function SendMessageByServiceKey(ByVal ServiceId As String, ByVal ServiceKey As String, ByVal SendFrom As String, ByVal SendTo As String, ByVal Text As String, ByVal ScheduledDelivery As String, ByVal SendOption As String) As String
            Dim inValue As NpFeed.SMSRef.SendMessageByServiceKeyRequest = New NpFeed.SMSRef.SendMessageByServiceKeyRequest()
            inValue.Body = New NpFeed.SMSRef.SendMessageByServiceKeyRequestBody()
            inValue.Body.ServiceId = ServiceId
            inValue.Body.ServiceKey = ServiceKey
            inValue.Body.SendFrom = SendFrom
            inValue.Body.SendTo = SendTo
            inValue.Body.Text = Text
            inValue.Body.ScheduledDelivery = ScheduledDelivery
            inValue.Body.SendOption = SendOption
            Dim retVal As NpFeed.SMSRef.SendMessageByServiceKeyResponse = CType(Me,NpFeed.SMSRef.ISMS).SendMessageByServiceKey(inValue)
            ' Returns the service's result string as received, or Nothing if the reply left that
            ' element out.
            Return retVal.Body.SendMessageByServiceKeyResult
        End Function
    End Class
End Namespace
