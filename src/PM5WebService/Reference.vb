' Wraps a SOAP service as a typed client, together with the request messages for its three
' file-transfer calls. Most methods on PM5userSoapClient forward their arguments unchanged to the
' channel that ClientBase builds from the chosen endpoint, and return whatever the service sends
' back. UploadFile, DownloadFile and DownloadPubFile work differently because they are defined on
' request and response message objects. Each of their plain-argument overloads fills a fresh
' request, calls the contract member through the interface, and returns a single result member
' from the response. Option Strict Off lets this file use implicit narrowing conversions and late
' binding.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace PM5WebService
    
    ''' <summary>
    ''' Wrapped message contract: the four body members are written inside one UploadFile wrapper
    ''' element, in the sequence their Order values 0 to 3 set, and the server reads them in that
    ''' sequence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="UploadFile", WrapperNamespace:="http://songservice.example/PM5WebService/", IsWrapped:=true)>  _
    Public Class UploadFileRequest
        
        ''' <summary>
        ''' The byte array travels as a single base64 text element, which takes about four thirds of
        ''' the raw size; for example, 3,000 bytes become 4,000 characters.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=0), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public f() As Byte
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=1)>  _
        Public fileName As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=2)>  _
        Public intUserID As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=3)>  _
        Public EncryptKey As String
        
        ''' <summary>
        ''' The parameterless form lets the serializer create an empty instance and set the fields
        ''' afterwards; callers can also assign the public fields directly.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores a reference to the caller's array rather than a copy, so changes to that array
        ''' before the call is sent appear in the message.
        ''' </summary>
        Public Sub New(ByVal f() As Byte, ByVal fileName As String, ByVal intUserID As Integer, ByVal EncryptKey As String)
            MyBase.New
            Me.f = f
            Me.fileName = fileName
            Me.intUserID = intUserID
            Me.EncryptKey = EncryptKey
        End Sub
    End Class
    
    ''' <summary>
    ''' Same wrapping as the upload request, without the byte payload: the three members go inside a
    ''' DownloadFile element in Order 0 to 2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="DownloadFile", WrapperNamespace:="http://songservice.example/PM5WebService/", IsWrapped:=true)>  _
    Public Class DownloadFileRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=0)>  _
        Public fileName As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=1)>  _
        Public intUserID As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=2)>  _
        Public EncryptKey As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal fileName As String, ByVal intUserID As Integer, ByVal EncryptKey As String)
            MyBase.New
            Me.fileName = fileName
            Me.intUserID = intUserID
            Me.EncryptKey = EncryptKey
        End Sub
    End Class
    
    ''' <summary>
    ''' Same shape as DownloadFileRequest; only the wrapper element name differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="DownloadPubFile", WrapperNamespace:="http://songservice.example/PM5WebService/", IsWrapped:=true)>  _
    Public Class DownloadPubFileRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=0)>  _
        Public fileName As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=1)>  _
        Public intUserID As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://songservice.example/PM5WebService/", Order:=2)>  _
        Public EncryptKey As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal fileName As String, ByVal intUserID As Integer, ByVal EncryptKey As String)
            MyBase.New
            Me.fileName = fileName
            Me.intUserID = intUserID
            Me.EncryptKey = EncryptKey
        End Sub
    End Class
    
    ''' <summary>
    ''' ClientBase supplies the endpoint, the channel and its open and close lifetime. This class
    ''' adds one member per contract operation, and each member passes its arguments to Channel in
    ''' the same order. After the client is closed or aborted, its channel can take no further
    ''' calls.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class PM5userSoapClient
        Inherits System.ServiceModel.ClientBase(Of MibeVel.PM5WebService.PM5userSoap)
        Implements MibeVel.PM5WebService.PM5userSoap
        
        ''' <summary>
        ''' Reads binding and address from the application configuration, which must then define
        ''' exactly one endpoint for this contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named endpoint element, for use when the configuration defines several endpoints
        ''' for the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named configuration's binding but replaces its address with this string, which
        ''' is parsed as a URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entry; the binding and the address both come from code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Sends the six strings positionally and returns the service's string reply unchanged. No
        ''' method in this class catches anything, so communication failures and service faults
        ''' reach the caller as exceptions.
        ''' </summary>
        Public Function PM5Register(ByVal strUser As String, ByVal strPass As String, ByVal strfname As String, ByVal strsname As String, ByVal stremail As String, ByVal strDispName As String) As String Implements MibeVel.PM5WebService.PM5userSoap.PM5Register
            Return MyBase.Channel.PM5Register(strUser, strPass, strfname, strsname, stremail, strDispName)
        End Function
        
        ''' <summary>
        ''' Returns the service's string array as it arrives; its length and contents are decided by
        ''' the service.
        ''' </summary>
        Public Function redeemSongbookVoucher(ByVal userID As Integer, ByVal sessionID As String, ByVal songbookVoucher As String, ByVal EncryptKey As String) As String() Implements MibeVel.PM5WebService.PM5userSoap.redeemSongbookVoucher
            Return MyBase.Channel.redeemSongbookVoucher(userID, sessionID, songbookVoucher, EncryptKey)
        End Function
        
        ''' <summary>
        ''' The DataSet crosses the wire with its schema, so the caller gets whatever tables and
        ''' columns the service filled.
        ''' </summary>
        Public Function DownloadVoucherIDs(ByVal intSongbookID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadVoucherIDs
            Return MyBase.Channel.DownloadVoucherIDs(intSongbookID, intuserID, encryptString)
        End Function
        
        ''' <summary>
        ''' The three version queries differ only in the operation they call; each sends one string
        ''' and returns one string.
        ''' </summary>
        Public Function getPMProversion(ByVal encryptString As String) As String Implements MibeVel.PM5WebService.PM5userSoap.getPMProversion
            Return MyBase.Channel.getPMProversion(encryptString)
        End Function
        
        Public Function getPMEssversion(ByVal encryptString As String) As String Implements MibeVel.PM5WebService.PM5userSoap.getPMEssversion
            Return MyBase.Channel.getPMEssversion(encryptString)
        End Function
        
        Public Function getPMAFversion(ByVal encryptString As String) As String Implements MibeVel.PM5WebService.PM5userSoap.getPMAFversion
            Return MyBase.Channel.getPMAFversion(encryptString)
        End Function
        
        ''' <summary>
        ''' The only argument is the key string; no user ID is sent with this call.
        ''' </summary>
        Public Function UpdateUserSongs(ByVal EncryptKey As String) As String Implements MibeVel.PM5WebService.PM5userSoap.UpdateUserSongs
            Return MyBase.Channel.UpdateUserSongs(EncryptKey)
        End Function
        
        ''' <summary>
        ''' Message-contract form: it takes and returns whole message objects and stays out of the
        ''' default IntelliSense list.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function UploadFile(ByVal request As MibeVel.PM5WebService.UploadFileRequest) As MibeVel.PM5WebService.UploadFileResponse Implements MibeVel.PM5WebService.PM5userSoap.UploadFile
            Return MyBase.Channel.UploadFile(request)
        End Function
        
        ''' <summary>
        ''' Convenience overload: builds an UploadFileRequest field by field from the four
        ''' arguments, sends it, and returns only the UploadFileResult member of the response.
        ''' </summary>
        Public Function UploadFile(ByVal f() As Byte, ByVal fileName As String, ByVal intUserID As Integer, ByVal EncryptKey As String) As String
            Dim inValue As MibeVel.PM5WebService.UploadFileRequest = New MibeVel.PM5WebService.UploadFileRequest()
            inValue.f = f
            inValue.fileName = fileName
            inValue.intUserID = intUserID
            inValue.EncryptKey = EncryptKey
            ' Calling through the interface goes to whichever member implements the contract
            ' operation, which here is the request-object overload above, and from there to the
            ' channel.
            Dim retVal As MibeVel.PM5WebService.UploadFileResponse = CType(Me,MibeVel.PM5WebService.PM5userSoap).UploadFile(inValue)
            Return retVal.UploadFileResult
        End Function
        
        ''' <summary>
        ''' Request-object form of the download; it returns the full response message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function DownloadFile(ByVal request As MibeVel.PM5WebService.DownloadFileRequest) As MibeVel.PM5WebService.DownloadFileResponse Implements MibeVel.PM5WebService.PM5userSoap.DownloadFile
            Return MyBase.Channel.DownloadFile(request)
        End Function
        
        ''' <summary>
        ''' Same pattern as the upload overload without a payload: three arguments go into a
        ''' DownloadFileRequest, and the byte array comes back from DownloadFileResult.
        ''' </summary>
        Public Function DownloadFile(ByVal fileName As String, ByVal intUserID As Integer, ByVal EncryptKey As String) As Byte()
            Dim inValue As MibeVel.PM5WebService.DownloadFileRequest = New MibeVel.PM5WebService.DownloadFileRequest()
            inValue.fileName = fileName
            inValue.intUserID = intUserID
            inValue.EncryptKey = EncryptKey
            Dim retVal As MibeVel.PM5WebService.DownloadFileResponse = CType(Me,MibeVel.PM5WebService.PM5userSoap).DownloadFile(inValue)
            Return retVal.DownloadFileResult
        End Function
        
        ''' <summary>
        ''' Request-object form of DownloadPubFile, hidden from the default IntelliSense list like
        ''' the other two.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function DownloadPubFile(ByVal request As MibeVel.PM5WebService.DownloadPubFileRequest) As MibeVel.PM5WebService.DownloadPubFileResponse Implements MibeVel.PM5WebService.PM5userSoap.DownloadPubFile
            Return MyBase.Channel.DownloadPubFile(request)
        End Function
        
        ''' <summary>
        ''' Mirrors the DownloadFile overload but targets the DownloadPubFile operation and returns
        ''' DownloadPubFileResult.
        ''' </summary>
        Public Function DownloadPubFile(ByVal fileName As String, ByVal intUserID As Integer, ByVal EncryptKey As String) As Byte()
            Dim inValue As MibeVel.PM5WebService.DownloadPubFileRequest = New MibeVel.PM5WebService.DownloadPubFileRequest()
            inValue.fileName = fileName
            inValue.intUserID = intUserID
            inValue.EncryptKey = EncryptKey
            Dim retVal As MibeVel.PM5WebService.DownloadPubFileResponse = CType(Me,MibeVel.PM5WebService.PM5userSoap).DownloadPubFile(inValue)
            Return retVal.DownloadPubFileResult
        End Function
        
        ''' <summary>
        ''' Song ID, user ID and key string are sent in that order; the returned DataSet's layout is
        ''' set by the service.
        ''' </summary>
        Public Function DownloadSong(ByVal thisSongID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadSong
            Return MyBase.Channel.DownloadSong(thisSongID, intuserID, encryptString)
        End Function
        
        ''' <summary>
        ''' Takes the same three arguments as DownloadSong but calls a separate operation.
        ''' </summary>
        Public Function DownloadPubSongs(ByVal thisSongID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadPubSongs
            Return MyBase.Channel.DownloadPubSongs(thisSongID, intuserID, encryptString)
        End Function
        
        ''' <summary>
        ''' A third operation with the same signature; callers choose between the three by name
        ''' alone.
        ''' </summary>
        Public Function DownloadPubSongsNew(ByVal thisSongID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadPubSongsNew
            Return MyBase.Channel.DownloadPubSongsNew(thisSongID, intuserID, encryptString)
        End Function
        
        ''' <summary>
        ''' thisIconGuids is sent as one string; nothing here splits, joins or checks its contents.
        ''' </summary>
        Public Function DownloadIcons(ByVal thisIconGuids As String, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadIcons
            Return MyBase.Channel.DownloadIcons(thisIconGuids, encryptString)
        End Function
        
        Public Function DownloadPubIcons(ByVal thisIconGuids As String, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadPubIcons
            Return MyBase.Channel.DownloadPubIcons(thisIconGuids, encryptString)
        End Function
        
        ''' <summary>
        ''' Returns the service's reply as a single string; any list inside it is left for the
        ''' caller to parse.
        ''' </summary>
        Public Function getExistingIconGUIDS(ByVal EncryptKey As String) As String Implements MibeVel.PM5WebService.PM5userSoap.getExistingIconGUIDS
            Return MyBase.Channel.getExistingIconGUIDS(EncryptKey)
        End Function
        
        ''' <summary>
        ''' The DataSet is serialized with its schema, so the server receives both the table layout
        ''' and the rows.
        ''' </summary>
        Public Function UploadLinkIcons(ByVal dsIcon As System.Data.DataSet, ByVal EncryptKey As String) As String Implements MibeVel.PM5WebService.PM5userSoap.UploadLinkIcons
            Return MyBase.Channel.UploadLinkIcons(dsIcon, EncryptKey)
        End Function
        
        ''' <summary>
        ''' Same arguments as UploadLinkIcons but calls a different operation.
        ''' </summary>
        Public Function UploadPubLinkIcons(ByVal dsIcon As System.Data.DataSet, ByVal EncryptKey As String) As String Implements MibeVel.PM5WebService.PM5userSoap.UploadPubLinkIcons
            Return MyBase.Channel.UploadPubLinkIcons(dsIcon, EncryptKey)
        End Function
        
        ''' <summary>
        ''' Returns the Integer the service sends for this user name and password.
        ''' </summary>
        Public Function UserID(ByVal strUser As String, ByVal strPass As String) As Integer Implements MibeVel.PM5WebService.PM5userSoap.UserID
            Return MyBase.Channel.UserID(strUser, strPass)
        End Function
        
        Public Function Username(ByVal strUser As String, ByVal strPass As String) As String Implements MibeVel.PM5WebService.PM5userSoap.Username
            Return MyBase.Channel.Username(strUser, strPass)
        End Function
        
        ''' <summary>
        ''' Takes the same two credentials as UserID and Username but returns a string array.
        ''' </summary>
        Public Function UserDetails(ByVal strUser As String, ByVal strPass As String) As String() Implements MibeVel.PM5WebService.PM5userSoap.UserDetails
            Return MyBase.Channel.UserDetails(strUser, strPass)
        End Function
        
        ''' <summary>
        ''' Unlike most neighbouring operations, this call sends only the user ID, with no key
        ''' string.
        ''' </summary>
        Public Function MySongs(ByVal intUserID As Integer) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.MySongs
            Return MyBase.Channel.MySongs(intUserID)
        End Function
        
        Public Function PublisherOnlySongs(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.PublisherOnlySongs
            Return MyBase.Channel.PublisherOnlySongs(intUserID, encryptString)
        End Function
        
        Public Function PublisherSongs(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.PublisherSongs
            Return MyBase.Channel.PublisherSongs(intUserID, encryptString)
        End Function
        
        Public Function MyPlaylists(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.MyPlaylists
            Return MyBase.Channel.MyPlaylists(intUserID, encryptString)
        End Function
        
        Public Function MyPlaylistDtls(ByVal intPLID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.MyPlaylistDtls
            Return MyBase.Channel.MyPlaylistDtls(intPLID, encryptString)
        End Function
        
        Public Function MyStorage(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.MyStorage
            Return MyBase.Channel.MyStorage(intUserID, encryptString)
        End Function
        
        ''' <summary>
        ''' intOverwrite is passed as a plain Integer; any meaning given to particular values is up
        ''' to the service.
        ''' </summary>
        Public Function InsertSong(ByVal intUserID As Integer, ByVal ds As System.Data.DataSet, ByVal intOverwrite As Integer) As String Implements MibeVel.PM5WebService.PM5userSoap.InsertSong
            Return MyBase.Channel.InsertSong(intUserID, ds, intOverwrite)
        End Function
        
        ''' <summary>
        ''' lnSize is a 64-bit Long, so sizes above about 2.1 billion pass without overflow.
        ''' </summary>
        Public Function InsertSongwithTot(ByVal intUserID As Integer, ByVal ds As System.Data.DataSet, ByVal intOverwrite As Integer, ByVal lnSize As Long) As String Implements MibeVel.PM5WebService.PM5userSoap.InsertSongwithTot
            Return MyBase.Channel.InsertSongwithTot(intUserID, ds, intOverwrite, lnSize)
        End Function
        
        ''' <summary>
        ''' Sends the playlist DataSet along with the key string and a device name.
        ''' </summary>
        Public Function InsertPlaylist(ByVal intUserID As Integer, ByVal ds As System.Data.DataSet, ByVal EncryptKey As String, ByVal strDeviceName As String) As String Implements MibeVel.PM5WebService.PM5userSoap.InsertPlaylist
            Return MyBase.Channel.InsertPlaylist(intUserID, ds, EncryptKey, strDeviceName)
        End Function
        
        ''' <summary>
        ''' The only operation here that returns a Date; the value is deserialized from the reply.
        ''' </summary>
        Public Function DuplicateDate(ByVal intUserID As Integer, ByVal strGUID As String, ByVal EncryptKey As String) As Date Implements MibeVel.PM5WebService.PM5userSoap.DuplicateDate
            Return MyBase.Channel.DuplicateDate(intUserID, strGUID, EncryptKey)
        End Function
        
        Public Function DeletePlaylist(ByVal intUserID As Integer, ByVal intPLID As Integer, ByVal EncryptKey As String) As String Implements MibeVel.PM5WebService.PM5userSoap.DeletePlaylist
            Return MyBase.Channel.DeletePlaylist(intUserID, intPLID, EncryptKey)
        End Function
        
        ''' <summary>
        ''' Argument order is playlist ID, then user ID, then key string, which differs from
        ''' DeletePlaylist's user-ID-first order.
        ''' </summary>
        Public Function DownloadPlaylist(ByVal intPLID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet Implements MibeVel.PM5WebService.PM5userSoap.DownloadPlaylist
            Return MyBase.Channel.DownloadPlaylist(intPLID, intuserID, encryptString)
        End Function
        
        Public Function DeleteSong(ByVal intUserID As Integer, ByVal intSongID As Integer, ByVal EncryptKey As String) As String Implements MibeVel.PM5WebService.PM5userSoap.DeleteSong
            Return MyBase.Channel.DeleteSong(intUserID, intSongID, EncryptKey)
        End Function
        
        Public Function getUserDetailsPro(ByVal strUser As String, ByVal strPass As String, ByVal strDeviceName As String) As String() Implements MibeVel.PM5WebService.PM5userSoap.getUserDetailsPro
            Return MyBase.Channel.getUserDetailsPro(strUser, strPass, strDeviceName)
        End Function
        
        ''' <summary>
        ''' Returns the service's Boolean verdict on the key; nothing is cached on the client.
        ''' </summary>
        Public Function validatekey(ByVal intUserID As Integer, ByVal strKey As String, ByVal EncryptKey As String) As Boolean Implements MibeVel.PM5WebService.PM5userSoap.validatekey
            Return MyBase.Channel.validatekey(intUserID, strKey, EncryptKey)
        End Function
    End Class
End Namespace
