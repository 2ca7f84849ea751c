' Stand-in for kernel32's CopyFileEx, which is not here: a managed body in the filecopyAPI module
' that copies the file in chunks and calls the same progress routine, as the API does.
Partial Module filecopyAPI
    Private Const COPY_FILE_FAIL_IF_EXISTS As Integer = 1
    Private Const CALLBACK_CHUNK_FINISHED As Integer = 0
    Private Const CALLBACK_STREAM_SWITCH As Integer = 1
    Private Const PROGRESS_CONTINUE As Integer = 0
    Private Const PROGRESS_CANCEL As Integer = 1
    Private Const PROGRESS_QUIET As Integer = 3

    ''' <summary>
    ''' Returns nonzero when the file was copied. The routine is called once when the stream starts
    ''' and after each chunk; it answers continue, cancel (the new file is removed), stop, or quiet
    ''' (no more calls).
    ''' </summary>
    Private Function CopyFileEx(ByVal lpExistingFileName As String, ByVal lpNewFileName As String,
                                ByVal lpProgressRoutine As CopyProgressRoutine,
                                ByVal lpData As Integer, ByVal lpBool As Integer,
                                ByVal dwCopyFlags As Integer) As Integer
        Dim answer As Integer = PROGRESS_CONTINUE
        Try
            Using source As New System.IO.FileStream(lpExistingFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read),
                  target As New System.IO.FileStream(lpNewFileName, If((dwCopyFlags And COPY_FILE_FAIL_IF_EXISTS) <> 0, System.IO.FileMode.CreateNew, System.IO.FileMode.OpenOrCreate), System.IO.FileAccess.Write)
                ' Emptied only once opened, so a copy onto the source itself fails and leaves it whole.
                target.SetLength(0)
                Dim size As Long = source.Length
                Dim done As Long = 0
                Dim buffer(65535) As Byte
                Dim reason As Integer = CALLBACK_STREAM_SWITCH
                Do
                    If lpProgressRoutine IsNot Nothing Then
                        answer = lpProgressRoutine(size, done, size, done, 1, reason, 0, 0, lpData)
                        If answer = PROGRESS_QUIET Then
                            lpProgressRoutine = Nothing
                        ElseIf answer <> PROGRESS_CONTINUE Then
                            Exit Do
                        End If
                    End If
                    Dim count As Integer = source.Read(buffer, 0, buffer.Length)
                    If count = 0 Then Exit Do
                    target.Write(buffer, 0, count)
                    done += count
                    reason = CALLBACK_CHUNK_FINISHED
                Loop
            End Using
            If answer = PROGRESS_CONTINUE OrElse answer = PROGRESS_QUIET Then
                System.IO.File.SetLastWriteTime(lpNewFileName, System.IO.File.GetLastWriteTime(lpExistingFileName))
                Return 1
            End If
            If answer = PROGRESS_CANCEL Then System.IO.File.Delete(lpNewFileName)
        Catch ex As Exception
        End Try
        Return 0
    End Function
End Module
