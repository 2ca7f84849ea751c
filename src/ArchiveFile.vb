Imports System.IO

''' <summary>
''' One file added to a zip package by zipFunctions: its path on disk, its last-write time (written
''' to the package's Modified property) and the part name it was stored under.
''' </summary>
Public Class ArchiveFile
    Public Property FilePath As String
    Public Property Modified As Nullable(Of DateTime)
    ''' <summary>The part name inside the package; empty until the file has been written.</summary>
    Public Property Uri As String = ""

    Public Sub New(ByVal filePath As String)
        Me.FilePath = filePath
        If File.Exists(filePath) Then
            Modified = File.GetLastWriteTime(filePath)
        Else
            Modified = DateTime.Now
        End If
    End Sub
End Class
