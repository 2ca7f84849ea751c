''' <summary>
''' Holds the parts of one chord: a start position, a chord number, a numeric add value, a bass
''' number and a suffix string. Of these, only SubChord changes its input, trimming leading and
''' trailing spaces so that stored suffixes don't depend on padding.
''' </summary>
Public Class SongChord

    Private pChordNo As Short
    Private pSubChord As String
    Private pnumAdd As Short
    Private pBass As Short
    Private pStartPos As Integer

    Public Property StartPos() As Integer
        Get
            Return pStartPos
        End Get
        Set(ByVal Value As Integer)
            pStartPos = Value
        End Set
    End Property

    Public Property SubChord() As String
        Get
            Return pSubChord
        End Get
        Set(ByVal Value As String)
            pSubChord = Trim(Value)
        End Set
    End Property

    Public Property ChordNo() As Short
        Get
            Return pChordNo
        End Get
        Set(ByVal Value As Short)
            pChordNo = Value
        End Set
    End Property

    Public Property NumAdd() As Short
        Get
            Return pnumAdd
        End Get
        Set(ByVal Value As Short)
            pnumAdd = Value
        End Set
    End Property

    Public Property BassNote() As Short
        Get
            Return pBass
        End Get
        Set(ByVal Value As Short)
            pBass = Value
        End Set
    End Property

End Class
