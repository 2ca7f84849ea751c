' Holds one playlist entry: a Song in Details, plus settings that apply only to this entry, such
' as font size, display text, transpose value, capo key, notes, default display and position.
' Playlist.PLSave reads these properties to write one PlaylistDetails row per entry, and it sets
' PlaylistPosn first. PLSongs.ReOrderList builds fresh copies of entries when it shifts them.
' Apart from PLCapoKey, every property is a plain field accessor.
Imports VistaDB
Imports VistaDB.Provider

Public Class PLSong
    Private pDetails As Song
    ''' <summary>
    ''' One-based position in the playlist. PLSave renumbers every entry 1, 2, 3 and so on in list
    ''' order before writing it as posn, so any value set earlier is overwritten on save.
    ''' </summary>
    Private pPlaylistPosn As Integer
    ''' <summary>
    ''' Saved to the FSize column through a parameter declared as Int.
    ''' </summary>
    Private pPLFsize As Single
    Private pPLDisplayText As String
    Private pPLTransVal As Short
    Private pTitle As String
    Private pPLDisplayMusic As Boolean
    Private pPLDisplayBoth As Boolean
    Private pPLCapoKey As SongKey
    Private pPLDisplayCapoChords As Boolean
    Private pPLCapoDisplayText As String
    Private pEurokey As Integer
    Private pPLTransKeyFlat As Boolean
    ''' <summary>
    ''' PLSave takes songGUID, PublisherID and PMBoxID from Details, not from these three fields.
    ''' </summary>
    Private pGUID As String
    Private pPublisherID As Integer
    Private pPMBoxID As Integer
    ''' <summary>
    ''' Saved as DefaultDisplay. It also decides UseImage and, through ArchivePaging.archImgTopage,
    ''' ImgtoPage when PLSave writes the entry.
    ''' </summary>
    Private pPLDefaultDisplay As Integer

    Private pPLNotes As String
    Private pPLcurDisplay As Integer

    Public Property PLcurDisplay() As Integer
        Get
            Return pPLcurDisplay
        End Get
        Set(ByVal Value As Integer)
            pPLcurDisplay = Value
        End Set
    End Property

    Public Property PLNotes() As String
        Get
            Return pPLNotes
        End Get
        Set(ByVal Value As String)
            pPLNotes = Value
        End Set
    End Property

    Public Property PLdefaultDisplay() As Integer
        Get
            Return pPLDefaultDisplay
        End Get
        Set(ByVal Value As Integer)
            pPLDefaultDisplay = Value
        End Set
    End Property

    Public Property songGUID() As String
        Get
            Return pGUID
        End Get
        Set(ByVal Value As String)
            pGUID = Value
        End Set
    End Property

    Public Property PublisherID() As Integer
        Get
            Return pPublisherID
        End Get
        Set(ByVal Value As Integer)
            pPublisherID = Value
        End Set
    End Property

    Public Property PMBoxID() As Integer
        Get
            Return pPMBoxID
        End Get
        Set(ByVal Value As Integer)
            pPMBoxID = Value
        End Set
    End Property
    Public Property PLTransKeyFlat() As Boolean
        Get
            Return pPLTransKeyFlat
        End Get
        Set(ByVal Value As Boolean)
            pPLTransKeyFlat = Value
        End Set
    End Property

    'Call the language index value
    'Used in determining the language of the capo chord
    Public Property Eurokey() As Integer
        Get
            Return pEurokey
        End Get
        Set(ByVal Value As Integer)
            pEurokey = Value
        End Set
    End Property

    Public Property PLCapoDisplayText() As String
        Get
            Return pPLCapoDisplayText
        End Get
        Set(ByVal Value As String)
            pPLCapoDisplayText = Value
        End Set
    End Property

    Public Property PLDisplayCapoChords() As Boolean
        Get
            Return pPLDisplayCapoChords
        End Get
        Set(ByVal Value As Boolean)
            pPLDisplayCapoChords = Value
        End Set
    End Property

    Public Property PLCapoKey() As SongKey
        Get
            ' The capo key is created on first read, so Eurokey must be set before PLCapoKey is
            ' first read for it to take effect. Changing Eurokey afterwards does not alter a key
            ' already built. PLSave reads TransposeKey through this getter, so every saved entry
            ' gets a key even when none was assigned.
            If pPLCapoKey Is Nothing Then
                If pEurokey = 0 Then
                    pEurokey = 0
                End If
                pPLCapoKey = New SongKey(pEurokey)
            End If
            Return pPLCapoKey
        End Get

        Set(ByVal Value As SongKey)
            pPLCapoKey = Value
        End Set
    End Property

    Public Property PLDisplayBoth() As Boolean
        Get
            Return pPLDisplayBoth
        End Get
        Set(ByVal Value As Boolean)
            pPLDisplayBoth = Value
        End Set
    End Property

    Public Property PLDisplayMusic() As Boolean
        Get
            Return pPLDisplayMusic
        End Get
        Set(ByVal Value As Boolean)
            pPLDisplayMusic = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return pTitle
        End Get
        Set(ByVal Value As String)
            pTitle = Value
        End Set
    End Property

    Public Property Details() As Song
        Get
            Return pDetails
        End Get
        Set(ByVal Value As Song)
            pDetails = Value
        End Set
    End Property

    Public Property PLTransVal() As Short
        Get
            Return pPLTransVal
        End Get
        Set(ByVal Value As Short)
            pPLTransVal = Value
        End Set
    End Property

    Public Property PLDisplayText() As String
        Get
            Return pPLDisplayText
        End Get
        Set(ByVal Value As String)
            pPLDisplayText = Value
        End Set
    End Property

    Public Property PLFsize() As Single
        Get
            Return pPLFsize
        End Get
        Set(ByVal Value As Single)
            pPLFsize = Value
        End Set
    End Property


    Public Property PlaylistPosn() As Integer
        Get
            Return pPlaylistPosn
        End Get
        Set(ByVal value As Integer)
            pPlaylistPosn = value
        End Set
    End Property
End Class
