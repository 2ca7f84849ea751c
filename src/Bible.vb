''' <summary>
''' Holds one scripture reference: book ID and description, the book's chapter count, a chosen
''' chapter, verses kept as free text and a combined display string, while Biblerefs is a typed
''' CollectionBase list of such references.
''' </summary>
Public Class Bible
    Public Property BookID() As Integer
        Get
            Return pBookID
        End Get
        Set(value As Integer)
            pBookID = value
        End Set
    End Property

    Public Property BookDesc() As String
        Get
            Return pBookDesc
        End Get
        Set(value As String)
            pBookDesc = value
        End Set
    End Property
    Private pBookID As Integer

    Private pBookDesc As String
    Public Property NumChapters() As Integer
        Get
            Return pNumChapters
        End Get
        Set(value As Integer)
            pNumChapters = value
        End Set
    End Property
    Private pNumChapters As Integer

    Public Property Chapter() As Integer
        Get
            Return pChapter
        End Get
        Set(value As Integer)
            ' No check against NumChapters; any integer is stored.
            pChapter = value
        End Set
    End Property
    Private pChapter As Integer
    Public Property Verses() As String
        Get
            Return pVerses
        End Get
        Set(value As String)
            pVerses = value
        End Set
    End Property
    Private pVerses As String
    Public Property BibleString() As String
        Get
            Return pBibleString
        End Get
        Set(value As String)
            pBibleString = value
        End Set
    End Property
    Private pBibleString As String
End Class

Public Class Biblerefs
    Inherits CollectionBase
    Default Public Property Item(index As Integer) As Bible
        Get
            ' Casts the stored object back to Bible; a bad index throws
            ' ArgumentOutOfRangeException.
            Return CType(List.Item(index), Bible)
        End Get
        Set(value As Bible)
            List.Item(index) = value
        End Set
    End Property

    Public Function IndexOf(value As Bible) As Integer
        ' Matches by reference, since Bible does not override Equals; -1 means not found.
        Return List.IndexOf(value)
    End Function

    Public Function Add(value As Bible) As Integer
        ' Returns the new entry's zero-based index.
        Return (List.Add(value))
    End Function

    Public Function Remove(value As Bible) As Integer
        ' CollectionBase throws ArgumentException when the entry is not in the list.
        List.Remove(value)
    End Function

End Class
