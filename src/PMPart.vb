' A part is a named, observable list of MusicPage objects. As an ObservableCollection it raises
' change notifications when pages are added, removed or replaced. The part ID, name, starting
' page, image key and a VB Collection of image annotations are carried as extra properties. The
' annotation Collection is created empty with each part and can be replaced wholesale through
' imageAnnots.
Imports System.Collections.ObjectModel

Public Class PMPart
    Inherits ObservableCollection(Of MusicPage)
    Dim pimgAnnots As New Collection
    Private pPartID As Integer
    Private pPMPartName As String
    Private pPageStart As Integer
    Dim pImageKey As String
    Property ImageKey As String
        Get
            Return pImageKey
        End Get
        Set(value As String)
            pImageKey = value
        End Set
    End Property
    Property imageAnnots As Collection
        Get
            Return pimgAnnots
        End Get
        Set(value As Collection)
            pimgAnnots = value
        End Set
    End Property
    Public Property PartID() As Integer
        Get
            Return pPartID
        End Get
        Set(ByVal pt As Integer)
            pPartID = pt
        End Set
    End Property
    Public Property PMPartName() As String
        Get
            Return pPMPartName
        End Get
        Set(ByVal pt As String)
            pPMPartName = pt
        End Set
    End Property
    Public Property pageStart() As Integer
        Get
            Return pPageStart
        End Get
        Set(ByVal value As Integer)
            pPageStart = value
        End Set
    End Property

End Class
