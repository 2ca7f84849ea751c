''' <summary>
''' Carries a batch of backup images in a Visual Basic Collection, with a total size and count that
''' the class only stores and never computes from the collection.
''' </summary>
Public Class BackupImagesClass

    'Define the Member Variables
    Private pimages As New Microsoft.VisualBasic.Collection

    'Define Property for pimages
    Public Property allImages() As Collection

        Get
            Return pimages
        End Get
        Set(ByVal Value As Collection)
            ' Replaces the whole collection reference rather than copying items into it.
            pimages = Value
        End Set
    End Property

    'Define the Member Variables
    Private ptotSize As Double
    Public Property totSize() As Double
        Get
            Return ptotSize
        End Get
        Set(ByVal Value As Double)
            ptotSize = Value
        End Set
    End Property
    Private ptotNumber As Integer
    Public Property totNumber() As Integer
        Get
            Return ptotNumber
        End Get
        Set(ByVal Value As Integer)
            ptotNumber = Value
        End Set
    End Property

End Class
