' Keeps a registration token tied to this computer in numbered pmafN.pm5l files under a shared
' application-data folder. The constructor builds the folder path, finds the file to read, and
' sets IsRegistered if that file's first line checks out. A valid line is a 29-character key
' followed by the SHA-1 hex of that key plus the Windows ProductId, 69 characters in all.
' setActiveToken writes TokenKey in that same form. It relies on the constructor having already
' run setpath, which adds the subfolders to pmAFDataPath again each time it runs.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Text

Public Class UserRegistration
    Private pRegistered As Boolean = False
    Private pTokenKey As String
    Private pcProdID As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    ''' <summary>
    ''' Holds the common application-data root until setpath adds the product subfolders to it.
    ''' </summary>
    Private pmAFDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' Holds the license file chosen by getLicenseFile or setActiveToken, or "" when no file was
    ''' found.
    ''' </summary>
    Private pFile As String
    Public Property IsRegistered() As Boolean
        Get
            Return pRegistered
        End Get
        Set(ByVal value As Boolean)
            pRegistered = value
        End Set
    End Property
    Public Property TokenKey() As String
        Get
            Return pTokenKey
        End Get
        Set(value As String)
            pTokenKey = value
        End Set
    End Property
    Private Sub setpath()
        pmAFDataPath = Path.Combine(pmAFDataPath, "Evsator Software")
        pmAFDataPath = Path.Combine(pmAFDataPath, "PMAF")
        pmAFDataPath = Path.Combine(pmAFDataPath, "1.0")
    End Sub
    Private Sub setAccess()
        ' Resolves the well-known world SID to an account name, so the rule below grants access to
        ' every user.
        Dim sid As String = New Security.Principal.SecurityIdentifier(Security.Principal.WellKnownSidType.WorldSid, Nothing).Translate(GetType(System.Security.Principal.NTAccount)).ToString()
        Dim dInfo As DirectoryInfo = New DirectoryInfo(pmAFDataPath)
        Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()
        Try
            ' InheritOnly with both inherit flags gives full control to the files and subfolders
            ' created later, not to the folder entry itself.
            dSecurity.AddAccessRule(New FileSystemAccessRule(sid, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow))
            dInfo.SetAccessControl(dSecurity)
        Catch ex As Exception

        End Try
    End Sub
    Public Function setActiveToken() As Boolean
        Try

            If My.Computer.FileSystem.DirectoryExists(pmAFDataPath) = False Then
                My.Computer.FileSystem.CreateDirectory(pmAFDataPath)
                setAccess()
                pFile = Me.pmAFDataPath + "\pmaf1.pm5l"
            Else
                ' Picks the lowest missing index from 1 upward: with pmaf1 and pmaf2 present and
                ' pmaf3 absent, it writes pmaf3.
                Dim icount As Integer = 0
                Dim brun As Boolean = True
                While brun = True
                    icount += 1
                    If My.Computer.FileSystem.FileExists(Me.pmAFDataPath + "\pmaf" & icount.ToString() + ".pm5l") = False Then
                        brun = False
                    End If
                End While
                pFile = Me.pmAFDataPath + "\pmaf" & icount.ToString() + ".pm5l"
            End If
            'Write new File
            Dim strPID As String = My.Computer.Registry.GetValue(Me.pcProdID, "ProductId", "")
            ' The stored line is the key followed by a 40-character hash of the key plus
            ' ProductId, so the file only validates on a machine with the same ProductId.
            Dim strToken As String = pTokenKey & getSHA1Hash(pTokenKey & strPID)
            Using sw As StreamWriter = New StreamWriter(pFile, False)
                sw.WriteLine(strToken)
            End Using
            Return True
        Catch ex As Exception
            ' Any I/O or registry error is shown to the user and reported as False, not rethrown.
            AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Return False
        End Try
    End Function


    Private Function validtoken(ByVal strToken As String) As Boolean
        Dim strPID As String = My.Computer.Registry.GetValue(Me.pcProdID, "ProductId", "")
        ' Takes the first 29 characters as the key, so a key of any other length will not rebuild
        ' the stored line and fails the check.
        Dim strMsg As String = Mid(strToken, 1, 29)
        Dim strnewToken As String = strMsg & getSHA1Hash(strMsg & strPID)
        If Not strnewToken = strToken Then
            Return False
        End If
        ' On success the key is taken from the file, replacing any TokenKey set earlier.
        pTokenKey = strMsg
        Return True
    End Function
    Private Function getSHA1Hash(ByVal strToHash As String) As String
        Dim sha1Obj As New System.Security.Cryptography.SHA1CryptoServiceProvider
        ' ASCII encoding turns non-ASCII characters into '?' before hashing.
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = sha1Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""
        For Each b As Byte In bytesToHash
            ' Each of the 20 hash bytes becomes two lowercase hex digits, giving 40 characters.
            strResult += b.ToString("x2")
        Next
        Return strResult
    End Function
    Private Sub getRegistrationSettings()
        'Find file
        getLicenseFile()
        If Me.pFile = "" Then
            Me.pRegistered = False
            Exit Sub
        End If
        Dim strToken As String = ""
        'Read file
        If My.Computer.FileSystem.FileExists(pFile) = True Then
            Using sr As StreamReader = New StreamReader(pFile)
                strToken = sr.ReadLine()
            End Using
            'Validate Tokenkey
            If Not strToken = "" AndAlso strToken.Length > 29 Then
                If validtoken(strToken) = True Then
                    pRegistered = True
                    Exit Sub
                End If
                pRegistered = False
            End If
        Else
            'Need new file.
            pRegistered = False
        End If
    End Sub
    Private Sub getLicenseFile()
        'Get Path to Common Application Data
        setpath()
        'Review Existing Registration Files.
        Dim iIndex As Integer = 0
        Dim bCheck As Boolean = False
        Dim strName As String = ""
        If My.Computer.FileSystem.DirectoryExists(Me.pmAFDataPath) = True Then
            ' Looks for the first existing file from pmaf1 to pmaf1000 and gives up after 1000,
            ' leaving pFile as "".
            While Not bCheck AndAlso iIndex < 1000
                iIndex += 1
                If My.Computer.FileSystem.FileExists(Me.pmAFDataPath + "\pmaf" & iIndex.ToString() + ".pm5l") = True Then
                    bCheck = True
                End If
            End While
            'Determine NexIndex
            If bCheck = True Then
                ' Follows the run of consecutive files to its first gap: with pmaf3 and pmaf4
                ' present, it stops at 5 and the name below uses pmaf4.
                While bCheck = True
                    iIndex += 1
                    If My.Computer.FileSystem.FileExists(Me.pmAFDataPath + "\pmaf" & iIndex.ToString() + ".pm5l") = False Then
                        bCheck = False
                    End If
                End While
                'Reduce by 1 to return to last pm5l Available
                strName = Me.pmAFDataPath + "\pmaf" & (iIndex - 1).ToString() + ".pm5l"
            End If
        End If
        Me.pFile = strName
    End Sub

    Public Sub New()
        getRegistrationSettings()
    End Sub

End Class
