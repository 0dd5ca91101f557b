' Message contract types for a SOAP SendMessage call. SendMessageRequest carries a
' SendMessageRequestBody whose seven string fields make up the request, and SendMessageResponse
' carries the reply body. Neither message is wrapped, so each Body is written directly as the SOAP
' body element named in its MessageBodyMember attribute.
Option Strict On
Option Explicit On


Namespace SMSRef
    
    ''' <summary>
    ''' IsWrapped false adds no extra wrapper element; Body itself becomes the "SendMessage"
    ''' element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SendMessageRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMessage", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendMessageRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Builds the request in one step from a filled body; the empty constructor leaves Body as
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal Body As SendMessageRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SendMessageRequestBody
        
        ''' <summary>
        ''' EmitDefaultValue false leaves any member that is still Nothing out of the XML. Order
        ''' fixes the element sequence from Username (0) through SendOption (6).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Username As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Password As String
        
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
        ''' Parameters follow the same order as the Order numbers, so positional calls must keep
        ''' that sequence.
        ''' </summary>
        Public Sub New(ByVal Username As String, ByVal Password As String, ByVal SendFrom As String, ByVal SendTo As String, ByVal Text As String, ByVal ScheduledDelivery As String, ByVal SendOption As String)
            MyBase.New
            Me.Username = Username
            Me.Password = Password
            Me.SendFrom = SendFrom
            Me.SendTo = SendTo
            Me.Text = Text
            Me.ScheduledDelivery = ScheduledDelivery
            Me.SendOption = SendOption
        End Sub
    End Class
    
    ''' <summary>
    ''' Mirrors the request: the reply body is read from the unwrapped "SendMessageResponse"
    ''' element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class SendMessageResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMessageResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendMessageResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As SendMessageResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
End Namespace
