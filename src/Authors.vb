''' <summary>
''' Stores one author's ID and name parts as plain values, while Authors is a typed list of them
''' built on CollectionBase, so callers add, find and remove Author objects by reference through its
''' members.
''' </summary>
Public Class Author
    Public Property AuthorName() As String
        Get
            Return pAuthorName
        End Get
        Set(value As String)
            pAuthorName = value
        End Set
    End Property
    Private pAuthorName As String

    Public Property AuthorID() As Integer
        Get
            Return pAuthorID
        End Get
        Set(value As Integer)
            pAuthorID = value
        End Set
    End Property
    Private pAuthorID As Integer

    Public Property Surname() As String
        Get
            Return pSurname
        End Get
        Set(value As String)
            pSurname = value
        End Set
    End Property
    Private pSurname As String

    Public Property Forename() As String
        Get
            Return pForename
        End Get
        Set(value As String)
            pForename = value
        End Set
    End Property
    Private pForename As String
End Class

Public Class Authors
    Inherits CollectionBase

    Default Public Property Item(index As Integer) As Author
        Get
            ' Casts the stored object back to Author; an out-of-range index throws
            ' ArgumentOutOfRangeException.
            Return CType(List.Item(index), Author)
        End Get
        Set(value As Author)
            List.Item(index) = value
        End Set
    End Property

    Public Function IndexOf(value As Author) As Integer
        ' Returns -1 when absent; Author does not override Equals, so matching is by reference.
        Return List.IndexOf(value)
    End Function

    Public Function Add(value As Author) As Integer
        ' Returns the zero-based position the new author took.
        Return (List.Add(value))
    End Function

    Public Function Remove(value As Author) As Integer
        List.Remove(value)
    End Function
End Class
