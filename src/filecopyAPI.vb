' Copies a folder tree to a destination through the Windows CopyFileEx call and shows overall
' progress on a progress bar. CopyButtonClicked stores the folders and bar, resets the byte
' counters and sums every source file size before copying. The order matters: the total must exist
' before CopyProgress divides by it, and the delegate field must be set before CopyFiles passes it
' on. CopyFiles walks the tree recursively, and CopyProgress reads the shared counters to set the
' bar.
Imports System.Runtime.InteropServices

Partial Module filecopyAPI
    ''' <summary>
    ''' Parameter layout of the progress callback that CopyFileEx calls while each file is copied.
    ''' </summary>
    Private Delegate Function CopyProgressRoutine(ByVal totalFileSize As Long,
                                                ByVal totalBytesTransferred As Long, ByVal streamSize As Long,
                                                ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer,
                                                ByVal dwCallbackReason As Integer, ByVal ByValhSourceFile As Integer,
                                                ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer

    ''' <summary>
    ''' Kept in a module field so the delegate stays reachable while CopyFileEx calls back into it
    ''' during each copy.
    ''' </summary>
    Private _copyProgressRoutine As CopyProgressRoutine
    ''' <summary>
    ''' Bytes in the whole source tree, the denominator of the percentage.
    ''' </summary>
    Private _totalFileSize As Long = 0
    ''' <summary>
    ''' Bytes of files already finished, raised only after each copy returns.
    ''' </summary>
    Private _totalBytesCopied As Long = 0
    Public ROOTFOLDER As String
    Public DESTFOLDER As String

    ''' <summary>
    ''' Set before copying starts, because the callback writes to it.
    ''' </summary>
    Private pbar As ProgressBar


    Sub CopyButtonClicked(sender As Object, e As System.EventArgs, ByVal _rootFolder As String, ByVal _destFolder As String, ByVal ctlProgBar As ProgressBar)
        ROOTFOLDER = _rootFolder
        DESTFOLDER = _destFolder
        pbar = ctlProgBar
        ' Reset so a second copy starts from zero rather than adding to the previous totals.
        _totalFileSize = 0
        _totalBytesCopied = 0
        GetTotalFileSize(New System.IO.DirectoryInfo(ROOTFOLDER))
        _copyProgressRoutine = New CopyProgressRoutine(AddressOf CopyProgress)
        CopyFiles(New System.IO.DirectoryInfo(ROOTFOLDER), DESTFOLDER)
    End Sub

    Private Sub GetTotalFileSize(ByVal folder As System.IO.DirectoryInfo)
        For Each file In folder.GetFiles()
            _totalFileSize += file.Length
        Next
        For Each subFolder In folder.GetDirectories()
            GetTotalFileSize(subFolder)
        Next
    End Sub

    Private Sub CopyFiles(ByVal folder As System.IO.DirectoryInfo, ByVal destinationFolder As String)
        ' Each destination folder is created before its files are copied into it.
        If Not System.IO.Directory.Exists(destinationFolder) Then
            System.IO.Directory.CreateDirectory(destinationFolder)
        End If

        For Each file In folder.GetFiles()
            Dim targetPath As String = file.FullName
            Dim destFile As String = destinationFolder & "\" & file.Name
            ' A zero result means the copy failed; the exception stops the whole walk, and files
            ' copied earlier stay in place.
            If CopyFileEx(targetPath, destFile, _copyProgressRoutine, 0, 0, 0) = 0 Then
                Throw New System.IO.IOException("Could not copy " & targetPath)
            End If
            ' Added only after the file finishes, so the callback counts the current file just
            ' once.
            _totalBytesCopied += file.Length
        Next

        For Each subFolder In folder.GetDirectories()
            CopyFiles(subFolder, destinationFolder & "\" & subFolder.Name)
        Next
    End Sub

    Private Function CopyProgress(ByVal totalFileSize As Long,
                                  ByVal totalBytesTransferred As Long, ByVal streamSize As Long,
                                  ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer,
                                  ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer,
                                  ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer
        ' totalBytesTransferred counts only the current file, so the bytes of finished files are
        ' added. For example, 300 bytes done plus 200 of the current file out of 1000 gives 50.
        ' Empty files alone give no total, and the bar is left as it is.
        If _totalFileSize > 0 Then pbar.Value = Convert.ToInt32(CDbl(_totalBytesCopied + totalBytesTransferred) / _totalFileSize * 100)
        ' Lets the bar repaint while the copy blocks the UI thread. The function returns the
        ' default 0, which tells CopyFileEx to continue.
        Application.DoEvents()
    End Function
End Module
