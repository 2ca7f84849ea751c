' Reads and writes System.IO.Packaging archives, keeping the current archive path in the shared
' field curZipFile. LoadArchive sets that path and extracts the archive's parts into a folder, and
' AddFileToZip later reopens the same path to append a file. AddImageFileToZip instead writes into
' a package the caller has already opened and leaves it open. Both add functions derive the part
' name from the file name unless a uri is passed.
Imports System.IO
Imports System.IO.Packaging

Module zipFunctions
    Public curZipFile As String

    ''' <summary>
    ''' The caller owns the package and must close it. Errors are swallowed, and archived.Uri is
    ''' assigned only after the bytes are written. With no uri given, "C:\img\my pic#1.png" becomes
    ''' "/my_pic1.png", and subFolder "/images" turns it into "/images/my_pic1.png".
    ''' </summary>
    Public Function AddImageFileToZip(zip As Package, filePath As String, Optional uri As String = "", Optional subFolder As String = "") As ArchiveFile
        Dim archived As New ArchiveFile(filePath)

        Try

            If uri <> "" Then
                uri = uri.Replace("\", "/")
            Else
                uri = "/" & Path.GetFileName(filePath)
                uri = uri.Replace(" ", "_")
                uri = uri.Replace("#", "")
            End If

            Dim zipUri = New Uri(subFolder & uri, UriKind.Relative)
            Dim contentType As String = "application/zip"
            Dim part As PackagePart = zip.CreatePart(zipUri, contentType, CompressionOption.Normal)
            Dim bytes As Byte() = File.ReadAllBytes(filePath)

            ' This is the package-wide timestamp, so the file added last sets it.
            part.Package.PackageProperties.Modified = archived.Modified
            part.GetStream().Write(bytes, 0, bytes.Length)

            archived.Uri = uri

        Catch ex As Exception
        End Try

        Return archived
    End Function

    Public Function AddFileToZip(filePath As String, Optional uri As String = "", Optional subFolder As String = "") As ArchiveFile
        Dim archived As New ArchiveFile(filePath)
        Dim zip As Package
        Try
            ' The package is opened and closed on each call, so curZipFile must already be set,
            ' usually by LoadArchive.
            zip = Package.Open(curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            If uri <> "" Then
                uri = uri.Replace("\", "/")
            Else
                ' Unlike AddImageFileToZip, this path keeps '#' characters.
                uri = "/" & Path.GetFileName(filePath)
                uri = uri.Replace(" ", "_")
            End If
            Dim zipUri = New Uri(subFolder & uri, UriKind.Relative)
            Dim contentType As String = "application/zip"
            Dim part As PackagePart = zip.CreatePart(zipUri, contentType, CompressionOption.Normal)
            Dim bytes As Byte() = File.ReadAllBytes(filePath)

            part.Package.PackageProperties.Modified = archived.Modified
            part.GetStream().Write(bytes, 0, bytes.Length)
            archived.Uri = uri
            zip.Close()

        Catch ex As Exception
            Try
                zip.Close()
            Catch
            End Try
        End Try

        Return archived
    End Function

    Public Sub LoadArchive(ByVal strfile As String, ByVal strExtractFolder As String)

        curZipFile = strfile
        Try
            Dim zip As Package

            ' If the first open fails, the read-only attribute is cleared and the open is tried
            ' once more. If that second attempt also fails, the sub returns without any message.
            Try
                zip = Package.Open(curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            Catch ex As Exception
                Dim finfo As FileInfo = My.Computer.FileSystem.GetFileInfo(curZipFile)
                If (finfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    finfo.Attributes -= FileAttributes.ReadOnly
                End If
                Application.DoEvents()
                Try
                    zip = Package.Open(curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)

                Catch exx As Exception
                    If zip IsNot Nothing Then zip.Close()
                    Return

                End Try
            End Try

            Try
            For Each part As PackagePart In zip.GetParts

                ' The leading "/" is dropped, so "/images/a.png" becomes "images/a.png".
                Dim partfileuri As String = part.Uri.OriginalString.Substring(1)

                ' Core-properties parts and relationship parts are skipped; only content parts are
                ' extracted.
                If Path.GetExtension(partfileuri) <> ".psmdcp" Then
                    If PackUriHelper.IsRelationshipPartUri(part.Uri) Then
                    Else

                        ' Entries whose path resolves outside the extract folder are skipped
                        ' rather than written.
                        If Not IsInsideFolder(strExtractFolder, partfileuri) Then
                            Continue For
                        End If

                        Dim strRelPath As String = ""
                        ' For "images/a.png", InStrRev gives 7, so strRelPath becomes "/images"
                        ' and that subfolder is created before writing.
                        Dim intInStrRev As Integer = InStrRev(partfileuri, "/")
                        If intInStrRev > 0 Then
                            strRelPath = "/" & Left(partfileuri, intInStrRev - 1)
                            If Not My.Computer.FileSystem.DirectoryExists(strExtractFolder & strRelPath) Then
                                My.Computer.FileSystem.CreateDirectory(strExtractFolder & strRelPath)
                            End If
                        Else
                            strRelPath = ""
                        End If
                        Dim bites() As Byte
                        Using data As IO.Stream = part.GetStream()

                        ReDim bites(CInt(data.Length) - 1)
                        Dim intRead As Integer = 0
                        ' Read may return fewer bytes than requested, so the loop repeats until
                        ' the buffer is full or a read returns 0.
                        Do While intRead < bites.Length
                            Dim intCount As Integer = data.Read(bites, intRead, bites.Length - intRead)
                            If intCount = 0 Then Exit Do
                            intRead += intCount
                        Loop
                        End Using

                        IO.File.WriteAllBytes(strExtractFolder & "\" & partfileuri, bites)

                    End If
                End If
            Next part
            Finally
                ' The package is closed even when extraction throws. The outer Catch then reports
                ' the error in a message box.
                zip.Close()
            End Try
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Function IsInsideFolder(ByVal strFolder As String, ByVal strRelative As String) As Boolean
        ' The trailing separator stops a sibling folder such as "C:\outX" from matching the base
        ' "C:\out".
        Dim strBase As String = Path.GetFullPath(strFolder & "\")
        Dim strTarget As String = Path.GetFullPath(strFolder & "\" & strRelative)
        ' Both paths are fully resolved and compared case-insensitively. "../x" under "C:\out"
        ' resolves to "C:\x" and fails, and an empty relative path equals the base length and also
        ' fails.
        Return strTarget.Length > strBase.Length AndAlso strTarget.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
    End Function

End Module
