''' <summary>
''' Layout for adding and removing song icons; imgList is public.
''' </summary>
Public Class SongIconEdit
    Public imgList As New ImageList
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
