' Declares the WCF client contract for a SOAP song service. Each method maps to one SOAP action,
' and a channel or client built on this interface turns each call into a request and its reply
' into the declared return type. Most operations pass plain values, usually with an encryption
' string, and get back a string, array, number, date or DataSet. The three file-transfer calls
' instead take one request object and return one response object. Option Strict and Explicit make
' every narrowing conversion and every variable explicit, so the return types below cannot be
' silently coerced.
Option Strict On
Option Explicit On


Namespace PM5WebService
    
    ''' <summary>
    ''' ConfigurationName is the key that an endpoint's contract attribute must match in the
    ''' application configuration. Namespace qualifies every request and response element, so both
    ''' must stay equal to what the service publishes. GeneratedCodeAttribute marks the interface as
    ''' System.ServiceModel tooling output, so hand edits are lost if the reference is regenerated.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://songservice.example/PM5WebService/", ConfigurationName:="PM5WebService.PM5userSoap")>  _
    Public Interface PM5userSoap
        
        ''' <summary>
        ''' Each operation pairs an Action, which must equal the SOAPAction the service expects,
        ''' with ReplyAction "*", which accepts a reply carrying any action. XmlSerializerFormat
        ''' serializes parameters with XmlSerializer instead of the data-contract serializer, and
        ''' SupportFaults lets fault details be read the same way. No Name is set, so the method
        ''' name becomes the request element name and each parameter name becomes a child element;
        ''' renaming either changes the message on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/PM5Register", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PM5Register(ByVal strUser As String, ByVal strPass As String, ByVal strfname As String, ByVal strsname As String, ByVal stremail As String, ByVal strDispName As String) As String
        
        ''' <summary>
        ''' Returns a String array rather than a single value; the array's length and the meaning of
        ''' each slot are decided by the service's reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/redeemSongbookVoucher", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function redeemSongbookVoucher(ByVal userID As Integer, ByVal sessionID As String, ByVal songbookVoucher As String, ByVal EncryptKey As String) As String()
        
        ''' <summary>
        ''' A DataSet result travels with its inline schema, so the caller gets typed tables without
        ''' fetching a separate schema.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadVoucherIDs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadVoucherIDs(ByVal intSongbookID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        ''' <summary>
        ''' This query and the next two share one shape: the encryption string goes in and one
        ''' string comes out. Only the action and the element name tell them apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/getPMProversion", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getPMProversion(ByVal encryptString As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/getPMEssversion", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getPMEssversion(ByVal encryptString As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/getPMAFversion", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getPMAFversion(ByVal encryptString As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/UpdateUserSongs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UpdateUserSongs(ByVal EncryptKey As String) As String
        
        ''' <summary>
        ''' Unlike the value-based operations, the three file calls take a single request object and
        ''' return a single response object. The layout of the exchanged message follows those
        ''' wrapper types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/UploadFile", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UploadFile(ByVal request As MibeVel.PM5WebService.UploadFileRequest) As MibeVel.PM5WebService.UploadFileResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadFile", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadFile(ByVal request As MibeVel.PM5WebService.DownloadFileRequest) As MibeVel.PM5WebService.DownloadFileResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadPubFile", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadPubFile(ByVal request As MibeVel.PM5WebService.DownloadPubFileRequest) As MibeVel.PM5WebService.DownloadPubFileResponse
        
        ''' <summary>
        ''' DownloadSong, DownloadPubSongs and DownloadPubSongsNew have identical signatures, so
        ''' only the action and element name decide which server routine runs. Calling the wrong one
        ''' compiles cleanly but returns different data.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadSong", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadSong(ByVal thisSongID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadPubSongs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadPubSongs(ByVal thisSongID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadPubSongsNew", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadPubSongsNew(ByVal thisSongID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        ''' <summary>
        ''' The identifiers are sent as one string rather than an array, so any list must be encoded
        ''' into that string before the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadIcons", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadIcons(ByVal thisIconGuids As String, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadPubIcons", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadPubIcons(ByVal thisIconGuids As String, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/getExistingIconGUIDS", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getExistingIconGUIDS(ByVal EncryptKey As String) As String
        
        ''' <summary>
        ''' The DataSet argument is sent with its schema, so its tables and columns must match what
        ''' the service reads.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/UploadLinkIcons", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UploadLinkIcons(ByVal dsIcon As System.Data.DataSet, ByVal EncryptKey As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/UploadPubLinkIcons", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UploadPubLinkIcons(ByVal dsIcon As System.Data.DataSet, ByVal EncryptKey As String) As String
        
        ''' <summary>
        ''' UserID, Username and UserDetails all send the user name and password as plain
        ''' parameters. They differ only in return type: an Integer, a String and a String array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/UserID", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UserID(ByVal strUser As String, ByVal strPass As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/Username", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function Username(ByVal strUser As String, ByVal strPass As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/UserDetails", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UserDetails(ByVal strUser As String, ByVal strPass As String) As String()
        
        ''' <summary>
        ''' MySongs is the only list query here that takes just the user ID, with no encryption
        ''' string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/MySongs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MySongs(ByVal intUserID As Integer) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/PublisherOnlySongs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PublisherOnlySongs(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/PublisherSongs", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PublisherSongs(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/MyPlaylists", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MyPlaylists(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/MyPlaylistDtls", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MyPlaylistDtls(ByVal intPLID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/MyStorage", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MyStorage(ByVal intUserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        ''' <summary>
        ''' InsertSong carries no encryption string. Its overwrite flag is an Integer, not a
        ''' Boolean, so the accepted values are whatever the service defines.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/InsertSong", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InsertSong(ByVal intUserID As Integer, ByVal ds As System.Data.DataSet, ByVal intOverwrite As Integer) As String
        
        ''' <summary>
        ''' Adds a Long size after the overwrite flag. A Long holds values up to about 9.2e18, well
        ''' past Integer's 2,147,483,647.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/InsertSongwithTot", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InsertSongwithTot(ByVal intUserID As Integer, ByVal ds As System.Data.DataSet, ByVal intOverwrite As Integer, ByVal lnSize As Long) As String
        
        ''' <summary>
        ''' Besides the DataSet and the encryption key, InsertPlaylist also sends a device name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/InsertPlaylist", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InsertPlaylist(ByVal intUserID As Integer, ByVal ds As System.Data.DataSet, ByVal EncryptKey As String, ByVal strDeviceName As String) As String
        
        ''' <summary>
        ''' Returns a Date that XmlSerializer reads from an xs:dateTime element. The Kind of the
        ''' resulting value therefore depends on how the service writes the time zone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DuplicateDate", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DuplicateDate(ByVal intUserID As Integer, ByVal strGUID As String, ByVal EncryptKey As String) As Date
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DeletePlaylist", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeletePlaylist(ByVal intUserID As Integer, ByVal intPLID As Integer, ByVal EncryptKey As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DownloadPlaylist", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DownloadPlaylist(ByVal intPLID As Integer, ByVal intuserID As Integer, ByVal encryptString As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/DeleteSong", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeleteSong(ByVal intUserID As Integer, ByVal intSongID As Integer, ByVal EncryptKey As String) As String
        
        ''' <summary>
        ''' Returns a String array like UserDetails, but adds a device name after the credential
        ''' pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/getUserDetailsPro", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getUserDetailsPro(ByVal strUser As String, ByVal strPass As String, ByVal strDeviceName As String) As String()
        
        ''' <summary>
        ''' Returns only a Boolean, so a False result carries no reason for the rejection.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://songservice.example/PM5WebService/validatekey", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function validatekey(ByVal intUserID As Integer, ByVal strKey As String, ByVal EncryptKey As String) As Boolean
        
    End Interface
    
End Namespace
