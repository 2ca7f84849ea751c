' Works out how much text fits in a viewer of a given size by measuring strings of wide "W"
' characters on an off-screen bitmap. It adjusts a font size and two counts: characters per line
' (longestline) and lines per page (longestpg). vwidth and vheight must be set first, because with
' either still 0 the Bitmap cannot be created and the methods leave everything unchanged. A
' changed size recomputes ShortestLine through calcshortest. calcfsize shrinks MaxSize until the
' current counts fit, and calcwidthlength steps the size up or down until a count changes.
Imports System.ComponentModel
Public Class TextToPictureBox2
    Implements INotifyPropertyChanged
    Public UserMaxSize As Single
    Public PixelFormat As System.Drawing.Imaging.PixelFormat = Imaging.PixelFormat.Format24bppRgb
    Public StringFormat As New Drawing.StringFormat()
    Public LayoutSizeF As SizeF
    Public X As Integer = 10
    Public Y As Integer = 10
    Public CentreScreen As Boolean
    Dim ffam As FontFamily
    Dim pbwidth As Integer
    Dim pbheight As Integer
    Dim fstyle As FontStyle = FontStyle.Regular
    ''' <summary>
    ''' These are the current characters per line and lines per page that the layout must fit, and
    ''' calcwidthlength rewrites both.
    ''' </summary>
    Dim plongestline As Integer
    Dim plongestpg As Integer
    Dim strtext As String
    Dim pmaxsize As Single
    Dim pminsize As Single
    ''' <summary>
    ''' These fields hold the starting character count for the trimming loops and the starting line
    ''' count for calcwidthlength, both taken from the constructor.
    ''' </summary>
    Dim intorigln As Integer
    Dim usermaxlines As Integer
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Lower limits checked by the trimming loops. calcshortest resets pshortestline to 3 and then
    ''' overwrites it.
    ''' </summary>
    Dim pshortestline As Integer = 3
    Dim pshortestpage As Integer = 1

    Property ShortestLine() As Integer
        Get
            Return pshortestline
        End Get
        Set(value As Integer)
            pshortestline = value
        End Set
    End Property
    Property ShortestPage() As Integer
        Get
            Return pshortestpage
        End Get
        Set(value As Integer)
            pshortestpage = value
        End Set
    End Property
    Property fminsize() As Single
        Get
            Return pminsize
        End Get
        Set(value As Single)
            pminsize = value
        End Set
    End Property

    Property vwidth() As Integer
        Get
            Return pbwidth
        End Get
        Set(value As Integer)
            ' Values above 20 lose a 20-pixel margin, and smaller values are stored as given, so
            ' the margin cannot drive them negative. Only a real change triggers recalculation.
            If value > 20 Then
                If pbwidth <> value - 20 Then
                    pbwidth = value - 20
                    OnPropertyChanged("vwidth")
                End If
            Else
                If pbwidth <> value Then
                    pbwidth = value
                    OnPropertyChanged("vwidth")
                End If
            End If
        End Set
    End Property
    Property vheight() As Integer
        Get
            Return pbheight
        End Get
        Set(value As Integer)
            If value > 20 Then
                If pbheight <> value - 20 Then
                    pbheight = value - 20
                    OnPropertyChanged("vheight")
                End If
            Else
                If pbheight <> value Then
                    pbheight = value
                    OnPropertyChanged("vheight")
                End If
            End If

        End Set
    End Property
    Property MaxSize() As Single
        Get
            Return pmaxsize
        End Get
        Set(value As Single)
            pmaxsize = value
        End Set
    End Property
    Property longestline() As Integer
        Get
            Return plongestline
        End Get
        Set(value As Integer)
            plongestline = value
        End Set
    End Property
    Property longestpg() As Integer
        Get
            Return plongestpg
        End Get
        Set(value As Integer)
            plongestpg = value
        End Set
    End Property
    Private Sub New()
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.LineAlignment = StringAlignment.Far
    End Sub
    ''' <summary>
    ''' UserMaxSize keeps the caller's font size as a fixed ceiling, while MaxSize moves in
    ''' calcfsize and calcwidthlength.
    ''' </summary>
    Public Sub New(ByVal maxfsize As Single, ByVal fFamily As FontFamily, ByVal intl As Integer,
                   ByVal intp As Integer, ByVal intorig As Integer, ByVal intmaxlines As Integer)
        Me.New()

        LayoutSizeF = New SizeF(3000, 3000)
        MaxSize = maxfsize
        UserMaxSize = maxfsize
        ffam = fFamily
        plongestline = intl
        plongestpg = intp
        intorigln = intorig
        usermaxlines = intmaxlines
    End Sub
    ''' <summary>
    ''' Only the names "vwidth" and "vheight" lead anywhere, both to calcshortest, and other names
    ''' are ignored.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        Select Case propertyName
            Case "vwidth"
                calcshortest()
            Case "vheight"
                calcshortest()
        End Select
    End Sub
    ''' <summary>
    ''' Finds how many characters of the test string fit across pbwidth at UserMaxSize, dropping one
    ''' character at a time from the end, and stores that count in ShortestLine. Example: from 40
    ''' characters that measure wider than pbwidth, it trims to 39, then 38, and so on until the
    ''' width fits.
    ''' </summary>
    Private Sub calcshortest()
        Try
            pshortestline = 3
            Dim intcurrln As Integer = intorigln
            Dim bmp As New Bitmap(pbwidth, pbheight, PixelFormat)
            Dim g As Graphics = Graphics.FromImage(bmp)
            ' "Wy" plus longestline - 2 copies of "W" gives a worst-case line longestline
            ' characters long, made of wide glyphs, with "y" adding a descender.
            Dim dummystring As String = "Wy"
            For i As Integer = 1 To plongestline - 2
                dummystring = dummystring & "W"
            Next i
            Dim sizinf As New System.Drawing.Font(ffam, UserMaxSize, fstyle, GraphicsUnit.World)
            Dim fsize As SizeF = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)

            'now for width
            While fsize.Width > pbwidth Or intcurrln <= pshortestline
                intcurrln -= 1
                dummystring = Mid(dummystring, 1, intcurrln)
                sizinf = New System.Drawing.Font(ffam, UserMaxSize, fstyle, GraphicsUnit.World)
                fsize = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)
            End While
            pshortestline = intcurrln
            g.Dispose()
            bmp.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lowers MaxSize one unit at a time until the longest test line fits pbwidth, and then until
    ''' one line fits its share of the height. Example: pbheight 600 and longestpg 30 give each line
    ''' at most CInt(600 / 30) = 20 units of height.
    ''' </summary>
    Sub calcfsize()
        Try
            Dim bmp As New Bitmap(pbwidth, pbheight, PixelFormat)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim dummystring As String = "Wy"
            For i As Integer = 1 To plongestline - 2
                dummystring = dummystring & "W"
            Next i
            Dim sizinf As New System.Drawing.Font(ffam, pmaxsize, fstyle, GraphicsUnit.World)
            Dim fsize As SizeF = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)

            'now for width
            While fsize.Width > pbwidth
                pmaxsize -= 1
                sizinf = New System.Drawing.Font(ffam, pmaxsize, fstyle, GraphicsUnit.World)
                fsize = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)
            End While
            While fsize.Height > CInt(pbheight / plongestpg)
                pmaxsize -= 1
                sizinf = New System.Drawing.Font(ffam, pmaxsize, fstyle, GraphicsUnit.World)
                fsize = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)
            End While
            g.Dispose()
            bmp.Dispose()


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Steps the font size by one unit: up when bincrease is True (no higher than UserMaxSize), or
    ''' down otherwise (stopping once it is below 4). After each step it recomputes how many
    ''' characters and lines fit. It stops at the first size where either count differs from
    ''' longestline or longestpg, then stores the new counts.
    ''' </summary>
    Sub calcwidthlength(bincrease As Boolean)
        If bincrease And pmaxsize = UserMaxSize Then Exit Sub
        Dim intcurrln As Integer = intorigln
        Dim intcurrpg As Integer = usermaxlines
        Try
            Dim bmp As New Bitmap(pbwidth, pbheight, PixelFormat)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim dummystring As String = "Wy"
            For i As Integer = 1 To intorigln - 2
                dummystring = dummystring & "W"
            Next i
            Try
                Dim lcontrol As Boolean = True
                While lcontrol
                    If bincrease Then
                        If pmaxsize >= UserMaxSize Then
                            lcontrol = False
                        Else
                            pmaxsize += 1
                        End If
                    Else
                        If pmaxsize < 4 Then
                            lcontrol = False
                        Else
                            pmaxsize -= 1
                        End If
                    End If
                    If lcontrol Then
                        Dim sizinf As New System.Drawing.Font(ffam, pmaxsize, fstyle, GraphicsUnit.World)
                        Dim fsize As SizeF = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)

                        'now for width
                        While fsize.Width > pbwidth Or intcurrln = pshortestline
                            ' The count and the test string shrink together, one character per
                            ' pass, until the string fits pbwidth.
                            intcurrln -= 1
                            dummystring = Mid(dummystring, 1, intcurrln)
                            sizinf = New System.Drawing.Font(ffam, pmaxsize, fstyle, GraphicsUnit.World)
                            fsize = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)
                        End While
                        ' Lines per page drop one at a time until a single line fits within
                        ' pbheight divided by that count.
                        While fsize.Height > CInt(pbheight / intcurrpg) Or intcurrpg = pshortestpage
                            intcurrpg -= 1
                            sizinf = New System.Drawing.Font(ffam, pmaxsize, fstyle, GraphicsUnit.World)
                            fsize = g.MeasureString(dummystring, sizinf, LayoutSizeF, StringFormat)
                        End While
                        If plongestline <> intcurrln Or
                           plongestpg <> intcurrpg Then
                            lcontrol = False
                        End If
                    End If
                End While
                plongestline = intcurrln
                plongestpg = intcurrpg

            Catch ex As Exception

            End Try
            ' The inner Try lets the bitmap and graphics still be disposed when a measuring step
            ' throws.
            g.Dispose()
            bmp.Dispose()
        Catch ex As Exception

        End Try
    End Sub
End Class
