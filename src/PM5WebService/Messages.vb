' Message contracts that the WCF proxy fills from the service's replies to upload and download
' calls. When a reply arrives, WCF creates the class through its parameterless constructor, finds
' the wrapper element, and sets the one public field from the result element inside it. The caller
' then reads that field. The second constructor lets code build a response object with its result
' already set. Option Strict Off lets the file use implicit narrowing and late binding without
' casts.
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace PM5WebService
    ' Response messages of the three wrapped operations (UploadFile, DownloadFile, DownloadPubFile).
    ' Each answer comes wrapped in an element named after the operation plus "Response", holding
    ' one result element, as the request classes in Reference.vb are wrapped.
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="UploadFileResponse", WrapperNamespace:="http://songservice.example/PM5WebService/", IsWrapped:=true)>  _
    Public Class UploadFileResponse
        
        ''' <summary>
        ''' With no Name given, the element takes the field's name, UploadFileResult. If the reply
        ''' holds no such element, the field stays Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=0)>  _
        Public UploadFileResult As String
        
        ''' <summary>
        ''' WCF needs this parameterless constructor to create the object before it sets the field
        ''' from the reply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal UploadFileResult As String)
            MyBase.New
            Me.UploadFileResult = UploadFileResult
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="DownloadFileResponse", WrapperNamespace:="http://songservice.example/PM5WebService/", IsWrapped:=true)>  _
    Public Class DownloadFileResponse
        
        ''' <summary>
        ''' base64Binary makes the XML serializer treat the element text as base64 and decode it
        ''' into these bytes, so the caller gets raw file content rather than text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=0), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public DownloadFileResult() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal DownloadFileResult As Byte())
            MyBase.New
            Me.DownloadFileResult = DownloadFileResult
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="DownloadPubFileResponse", WrapperNamespace:="http://songservice.example/PM5WebService/", IsWrapped:=true)>  _
    Public Class DownloadPubFileResponse
        
        ''' <summary>
        ''' Decoded from base64 in the same way as DownloadFileResult. It stays Nothing when the
        ''' reply holds no result element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=0), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public DownloadPubFileResult() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal DownloadPubFileResult As Byte())
            MyBase.New
            Me.DownloadPubFileResult = DownloadPubFileResult
        End Sub
    End Class
End Namespace
