''' <summary>
''' Holds one line of text with two independent flags, whether it is a chord line and whether it is
''' italic. Neither flag is derived from the text, and IsItalic starts False.
''' </summary>
Public Class songlines
    Private _ischordline As Boolean
    Private _linetext As String
    Private _isitalic As Boolean = False

    Public Property IsChordLine() As Boolean
        Get
            Return _ischordline
        End Get
        Set(value As Boolean)
            _ischordline = value
        End Set
    End Property
    Public Property LineText() As String
        Get
            Return _linetext
        End Get
        Set(value As String)
            _linetext = value
        End Set
    End Property
    Public Property IsItalic() As Boolean
        Get
            Return _isitalic
        End Get
        Set(value As Boolean)
            _isitalic = value
        End Set
    End Property

End Class
