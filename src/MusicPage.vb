''' <summary>
''' Holds the data for one page as plain get/set properties: an image path, an annotation path,
''' separate page numbers for the image, the annotation and the part, a part ID, a jump mark with an
''' integer type, and a key string. No setter checks or changes its value, and no property depends
''' on another, so they can be set in any order. Integers start at 0 and strings at Nothing until
''' set. The same file holds rtfColour, a similar holder for chord and text colours, a background
''' colour and a font size.
''' </summary>
Public Class MusicPage
    Private pImgPath As String
    ''' <summary>
    ''' Three page numbers are kept side by side (annotation, image, part), and nothing here keeps
    ''' them in step, so a page can hold different values in each.
    ''' </summary>
    Private pPageNoAnnot As Integer
    Private pPagenoImg As Integer
    Private pAnnotPath As String
    ''' <summary>
    ''' The jump mark text and its JumpMarkType number are separate fields, and setting one leaves
    ''' the other unchanged.
    ''' </summary>
    Private pJumpMark As String
    Private pJumpMarkType As Integer
    Private pmusicKey As String
    ''' <summary>
    ''' PartId is only a stored value. Nothing here ties it to the PartID of the PMPart collection
    ''' the page is placed in.
    ''' </summary>
    Private pPartID As Integer
    Private pPageNoPart As Integer

    Public Property PageNoPart() As Integer
        Get
            Return pPageNoPart
        End Get
        Set(ByVal value As Integer)
            pPageNoPart = value
        End Set
    End Property

    Public Property PartId() As Integer
        Get
            Return pPartID
        End Get
        Set(ByVal value As Integer)
            pPartID = value
        End Set
    End Property

    Public Property pageMusicKey() As String
        Get
            Return pmusicKey
        End Get
        Set(ByVal value As String)
            pmusicKey = value
        End Set
    End Property

    Public Property JumpMarkType() As Integer
        Get
            Return pJumpMarkType
        End Get
        Set(ByVal value As Integer)
            pJumpMarkType = value
        End Set
    End Property

    Public Property pageJumpMark() As String
        Get
            Return pJumpMark
        End Get
        Set(ByVal value As String)
            pJumpMark = value
        End Set
    End Property

    Public Property pageAnnotPath() As String
        Get
            Return pAnnotPath
        End Get
        Set(ByVal value As String)
            pAnnotPath = value
        End Set
    End Property

    Public Property thisImagePath() As String
        Get
            Return pImgPath
        End Get
        Set(ByVal value As String)
            pImgPath = value
        End Set
    End Property

    Public Property PageNoAnnot() As Integer
        Get
            Return pPageNoAnnot
        End Get
        Set(ByVal value As Integer)
            pPageNoAnnot = value
        End Set
    End Property

    Public Property PageNoImg() As Integer
        Get
            Return pPagenoImg
        End Get
        Set(ByVal value As Integer)
            pPagenoImg = value
        End Set
    End Property

End Class

''' <summary>
''' Groups colour settings for rendered text. The chord colour and the text colour are each stored
''' three ways (a string, separate red/green/blue bytes and a Color), with a background Color and a
''' font size beside them.
''' </summary>
Public Class rtfColour
    Private pChordColour As String
    ''' <summary>
    ''' Changing ChordR, ChordG or ChordB does not update ChordCol or ChordColour, because the three
    ''' forms are independent fields. Whoever sets one form must also set the others if those are
    ''' read later. Each Byte channel holds only 0-255.
    ''' </summary>
    Private pChordR, pChordG, pChordB As Byte
    Private pChordCol As Color
    Private pTextColour As String
    Private pTextR, pTextG, pTextB As Byte
    Private pTextCol As Color
    Private pBackColour As Color
    ''' <summary>
    ''' Font size as an integer, stored without range checks and 0 until set.
    ''' </summary>
    Private pfsize As Integer


    Public Property fSize() As Integer
        Get
            Return pfsize
        End Get
        Set(ByVal value As Integer)
            pfsize = value
        End Set
    End Property

    Public Property BackColour() As Color
        Get
            Return pBackColour
        End Get
        Set(ByVal value As Color)
            pBackColour = value
        End Set
    End Property

    Public Property ChordCol() As Color
        Get
            Return pChordCol
        End Get
        Set(ByVal value As Color)
            pChordCol = value
        End Set
    End Property

    Public Property Textcol() As Color
        Get
            Return pTextCol
        End Get
        Set(ByVal value As Color)
            pTextCol = value
        End Set
    End Property


    Public Property ChordColour() As String
        Get
            Return pChordColour
        End Get
        Set(ByVal value As String)
            pChordColour = value
        End Set
    End Property

    Public Property ChordR() As Byte
        Get
            Return pChordR
        End Get
        Set(ByVal value As Byte)
            pChordR = value
        End Set
    End Property
    Public Property ChordG() As Byte
        Get
            Return pChordG
        End Get
        Set(ByVal value As Byte)
            pChordG = value
        End Set
    End Property
    Public Property ChordB() As Byte
        Get
            Return pChordB
        End Get
        Set(ByVal value As Byte)
            pChordB = value
        End Set
    End Property
    Public Property textColour() As String
        Get
            Return pTextColour
        End Get
        Set(ByVal value As String)
            pTextColour = value
        End Set
    End Property
    Public Property TextR() As Byte
        Get
            Return pTextR
        End Get
        Set(ByVal value As Byte)
            pTextR = value
        End Set
    End Property
    Public Property TextG() As Byte
        Get
            Return pTextG
        End Get
        Set(ByVal value As Byte)
            pTextG = value
        End Set
    End Property
    Public Property TextB() As Byte
        Get
            Return pTextB
        End Get
        Set(ByVal value As Byte)
            pTextB = value
        End Set
    End Property

End Class
