''' <summary>
''' Names and transposes musical keys and chord roots in one of three note-naming systems chosen by
''' pEuro: 0 for letter names with # and b, 1 for the style using H, B, Es and Ais, and 2 for
''' syllable names such as Do and Sib. Every note name maps through getPosn to a position 1..12,
''' running from Ab/G# at 1 to G at 12. The root helpers build lists holding matching spellings at
''' those same indexes, so indexing pRootKeys or pAllKeys turns a position back into a name.
''' setKeyCol fills pRootKeys with flat or sharp spellings suited to a key and the Minor flag, while
''' the keyFlat setter, setAllKeys and setAllKeysSharp fill pAllKeys. Transpose shifts a position
''' and wraps it, after which setTransposeChord or setTransposeKey read the new name, and
''' getTransVal computes the shortest shift between CurrentKey and TransposeKey. Set keyEuro and
''' Minor before rebuilding the lists, because changing either of them alone rebuilds nothing.
''' </summary>
Public Class SongKey


    ''' <summary>
    ''' Position 1..12 (1 = Ab/G#, 12 = G) of the last name passed to getKeyPos; Transpose and
    ''' chgFlat start from it.
    ''' </summary>
    Private pCurKeyPos As Short
    Private pCurrentKey As String


    ''' <summary>
    ''' Position reached by Transpose after adding the shift and wrapping into 1..12;
    ''' setTransposeChord and setTransposeKey index their lists with it.
    ''' </summary>
    Private pTransKeyPos As Short
    Private pTransposeKey As String
    Private pTransChord As String


    ''' <summary>
    ''' After setAllKeys or setAllKeysSharp this holds 12 key names aligned with getPosn, but
    ''' setMusicKeys fills it with 17 names that list both spellings of each accidental.
    ''' </summary>
    Private pAllKeys As New Collection
    ''' <summary>
    ''' Twelve root names for the current key, indexed 1..12 like getPosn; each setKeyCol or
    ''' setCapoKeyCol call replaces it with a new collection, and it stays empty until then.
    ''' </summary>
    Private pRootKeys As New Collection

    Private pMinor As Boolean = False

    ''' <summary>
    ''' Signed semitone shift; getTransVal stores its -6..6 result here.
    ''' </summary>
    Private pTransValue As Short

    Private pAllKeysMinor As New Collection
    ''' <summary>
    ''' True picks flat spellings such as Bb and Db wherever a key allows either spelling; it starts
    ''' True.
    ''' </summary>
    Private pkeyFlat As Boolean = True
    Private pOriginalKey As String
    Private pOrigEnharm As String
    ''' <summary>
    ''' Note-naming system: 0 uses letters with # and b, 1 the H/B/Es style, 2 syllables such as Do
    ''' and Sib. Values outside 0..2 fall to Case Else in some methods and match no case in others.
    ''' </summary>
    Private pEuro As Integer

    Private pOrigFlat As Boolean = True

    Public Property originalkeyFlat() As Boolean
        Get
            originalkeyFlat = pOrigFlat
        End Get
        Set(ByVal value As Boolean)
            pOrigFlat = value
        End Set
    End Property

    Public Property OriginalKey() As String
        Get
            OriginalKey = pOriginalKey
        End Get
        Set(ByVal value As String)
            pOriginalKey = value
        End Set
    End Property

    Public Property OriginalEnharmonic() As String
        Get
            OriginalEnharmonic = pOrigEnharm
        End Get
        Set(ByVal value As String)
            pOrigEnharm = value
        End Set
    End Property

    ''' <summary>
    ''' Changing the naming system does not rebuild AllKeys or RootKeys, so set it before keyFlat,
    ''' setKeyCol or setMusicKeys if those lists should use the new names.
    ''' </summary>
    Public Property keyEuro() As Integer
        Get
            keyEuro = pEuro
        End Get
        Set(ByVal value As Integer)
            pEuro = value
        End Set
    End Property

    Public Property keyFlat() As Boolean
        Get
            keyFlat = pkeyFlat
        End Get
        Set(ByVal value As Boolean)
            pkeyFlat = value
            ' Setting keyFlat rebuilds pAllKeys at once in the current pEuro spelling, unlike
            ' setflat, which changes only the flag.
            If value Then
                setAllKeys()

            Else
                setAllKeysSharp()
            End If
        End Set
    End Property

    Public Property TransValue() As Short
        Get
            TransValue = pTransValue
        End Get
        Set(ByVal value As Short)
            pTransValue = value
        End Set
    End Property

    ''' <summary>
    ''' Minor only changes how setKeyCol chooses flat or sharp roots, so it takes effect at the next
    ''' setKeyCol call.
    ''' </summary>
    Public Property Minor() As Boolean
        Get
            Minor = pMinor
        End Get
        Set(ByVal value As Boolean)
            pMinor = value
        End Set
    End Property


    Public Property CurrentKey() As String
        Get
            CurrentKey = pCurrentKey
        End Get
        Set(ByVal value As String)
            pCurrentKey = value
        End Set
    End Property

    Public Property TransposeKey() As String
        Get
            TransposeKey = pTransposeKey
        End Get
        Set(ByVal value As String)
            pTransposeKey = value
        End Set
    End Property

    Public Property CurKeyPos() As Short
        Get
            CurKeyPos = pCurKeyPos
        End Get
        Set(ByVal value As Short)
            pCurKeyPos = value
        End Set
    End Property

    Public Property TransKeyPos() As Short
        Get
            TransKeyPos = pTransKeyPos
        End Get
        Set(ByVal value As Short)
            pTransKeyPos = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live collection, so callers that add or clear entries change this object's list.
    ''' </summary>
    Public Property AllKeys() As Collection
        Get
            AllKeys = pAllKeys
        End Get
        Set(ByVal value As Collection)
            pAllKeys = value
        End Set
    End Property

    Public Property RootKeys() As Collection
        Get
            RootKeys = pRootKeys
        End Get
        Set(ByVal value As Collection)
            pRootKeys = value
        End Set
    End Property

    Public Property TransposeChord() As String
        Get
            TransposeChord = pTransChord
        End Get
        Set(ByVal value As String)
            pTransChord = value
        End Set
    End Property
    ''' <summary>
    ''' Converts Chord to a position (unknown names count as C, 5), adds the shift and wraps once by
    ''' 12, so shifts from -12 to 12 land in 1..12. For example, F# (11) + 3 = 14 wraps to 2, which
    ''' is A. Only the positions change; no name is looked up here.
    ''' </summary>
    Public Sub Transpose(ByVal Chord As String, ByVal TransposeValue As Short)
        getKeyPos(Chord)
        pTransKeyPos = pCurKeyPos + TransposeValue

        Select Case pTransKeyPos
            Case Is < 1
                pTransKeyPos += 12
            Case Is > 12
                pTransKeyPos -= 12
        End Select

    End Sub

    ''' <summary>
    ''' Needs pRootKeys filled first by setKeyCol or setCapoKeyCol, because indexing an empty
    ''' collection throws instead of returning a name. For example, with D major roots (sharps), Bb
    ''' shifted by 2 goes 3 + 2 = 5 and gives C.
    ''' </summary>
    Public Sub setTransposeChord(ByVal Chord As String, ByVal TransposeValue As Short)
        Transpose(Chord, TransposeValue)
        pTransChord = pRootKeys(pTransKeyPos).ToString
    End Sub

    ''' <summary>
    ''' Shifts CurrentKey, reads the new key name from pAllKeys at the wrapped position, then
    ''' rebuilds pRootKeys for that key so later chords are spelled to match it. pAllKeys must hold
    ''' a 12-entry list from setAllKeys or setAllKeysSharp for its index to match getPosn.
    ''' </summary>
    Public Sub setTransposeKey(ByVal TransposeValue As Short)
        Transpose(CurrentKey, TransposeValue)
        pTransposeKey = pAllKeys(pTransKeyPos).ToString
        setKeyCol(pTransposeKey)
    End Sub

    ''' <summary>
    ''' Natural note names come back unchanged before pEuro is checked. An accidental is swapped to
    ''' its other spelling in the current system, so with pEuro 0 C# gives Db and Db gives C#. B is
    ''' natural in the letter system and is returned as is, but with pEuro 1 it means B flat and
    ''' becomes Ais. Unlisted names, including names from another system, are returned unchanged.
    ''' </summary>
    Public Function enharmonicEquivalent(ByVal strchord As String) As String

        ' Risolve le enarmonie. In sostanza una nota semplice può avere un solo nome.

        Select Case strchord
            'in inglese
            Case "A", "H", "C", "D", "E", "F", "G"
                Return strchord
                ' In italiano
            Case "La", "Si", "Do", "Ré", "Re", "Mi", "Fa", "Sol"
                Return strchord
        End Select
        Select Case pEuro
            'tedesco
            Case 1
                Select Case strchord
                    Case "Ais" ' "A#"
                        Return "B"
                    Case "Cis" '"C#"
                        Return "Des"
                    Case "Dis" '"D#"
                        Return "Es"
                    Case "Fis" '"F#"
                        Return "Ges"
                    Case "Gis" '"G#"
                        Return "As"
                    Case "As" '"Ab"
                        Return "Gis" '"G#"
                    Case "B" '"Bb"
                        Return "Ais" '"A#"
                    Case "Des" '"Db"
                        Return "Cis" '"C#"
                    Case "Es" '"Eb"
                        Return "Dis" '"D#"
                    Case "Ges" '"Gb"
                        Return "Fis" '"F#"
                End Select
            Case 2 'italiano
                Select Case strchord
                    Case "La#" '"A#"
                        Return "Sib"
                    Case "Do#" '"C#"
                        Return "Réb"
                    Case "Ré#", "Re#" '"D#"
                        Return "Mib"
                    Case "Fa#" '"F#"
                        Return "Solb"
                    Case "Sol#" '"G#"
                        Return "Lab"
                    Case "Lab" '"Ab"
                        Return "Sol#" '"G#"
                    Case "Sib" '"Bb"
                        Return "La#" '"A#"
                    Case "Réb", "Reb" '"Db"
                        Return "Do#" '"C#"
                    Case "Mib" '"Eb"
                        Return "Ré#" '"D#"
                    Case "Solb" '"Gb"
                        Return "Fa#" '"F#"
                End Select
            Case Else
                Select Case strchord
                    'inglese
                    Case "A#"
                        Return "Bb"
                    Case "B"
                        Return "B"
                    Case "C#"
                        Return "Db"
                    Case "D#"
                        Return "Eb"
                    Case "F#"
                        Return "Gb"
                    Case "G#"
                        Return "Ab"
                    Case "Ab"
                        Return "G#"
                    Case "Bb"
                        Return "A#"
                    Case "Db"
                        Return "C#"
                    Case "Eb"
                        Return "D#"
                    Case "Gb"
                        Return "F#"
                End Select

        End Select

        Return strchord

    End Function

    ''' <summary>
    ''' Rebuilds pRootKeys for CurrentKey using the current Minor and keyFlat settings.
    ''' </summary>
    Public Sub setcurKeycol()
        setKeyCol(CurrentKey)
    End Sub
    ''' <summary>
    ''' Looks up a root name by position 1..12; any failure, such as position 0 or 13 or an empty
    ''' pRootKeys, yields an empty string instead of an exception.
    ''' </summary>
    Public Function Chordstr(ByVal chordPos As Short) As String


        Try
            Chordstr = pRootKeys(chordPos).ToString
        Catch
            Chordstr = ""
        End Try

    End Function

    ''' <summary>
    ''' Builds the chord text as the root, then SubChord, then NumAdd when it is nonzero, then /bass
    ''' when BassNote is nonzero. For example, with flat roots, ChordNo 5, SubChord m, NumAdd 7 and
    ''' BassNote 12 give Cm7/G. Unlike Chordstr, an out-of-range ChordNo or BassNote is not caught.
    ''' </summary>
    Public Function ChordExpression(ByVal chord As SongChord) As String

        Dim strAdd As String = ""
        Dim strBass As String = ""

        If chord.NumAdd <> 0 Then
            strAdd = chord.NumAdd.ToString
        End If

        If chord.BassNote <> 0 Then
            strBass = "/" & pRootKeys(chord.BassNote).ToString

        End If
        ChordExpression = pRootKeys(chord.ChordNo).ToString & chord.SubChord & strAdd & strBass

    End Function

    ''' <summary>
    ''' Fills pAllKeys with 17 names: the naturals plus both spellings of each accidental, in
    ''' getPosn order. A pEuro outside 0..2 leaves the collection empty.
    ''' </summary>
    Public Sub setMusicKeys()

        ' col refers to the same Collection object as pAllKeys, so Clear and Add change pAllKeys;
        ' setting col to Nothing at the end only drops the local reference.
        Dim col As Collection = pAllKeys
        col.Clear()

        Select Case pEuro
            Case 0
                col.Add("Ab")
                col.Add("A")
                col.Add("A#")
                col.Add("Bb")
                col.Add("B")
                col.Add("C")
                col.Add("C#")
                col.Add("Db")
                col.Add("D")
                col.Add("D#")
                col.Add("Eb")
                col.Add("E")
                col.Add("F")
                col.Add("F#")
                col.Add("Gb")
                col.Add("G")
                col.Add("G#")
            Case 1
                col.Add("As")
                col.Add("A")
                col.Add("Ais")
                col.Add("B")
                col.Add("H")
                col.Add("C")
                col.Add("Cis")
                col.Add("Des")
                col.Add("D")
                col.Add("Dis")
                col.Add("Es")
                col.Add("E")
                col.Add("F")
                col.Add("Fis")
                col.Add("Ges")
                col.Add("G")
                col.Add("Gis")
            Case 2
                col.Add("Lab")
                col.Add("La")
                col.Add("La#")
                col.Add("Sib")
                col.Add("Si")
                col.Add("Do")
                col.Add("Do#")
                col.Add("Réb")
                col.Add("Ré")
                col.Add("Ré#")
                col.Add("Mib")
                col.Add("Mi")
                col.Add("Fa")
                col.Add("Fa#")
                col.Add("Solb")
                col.Add("Sol")
                col.Add("Sol#")
        End Select

        col = Nothing

    End Sub

    ''' <summary>
    ''' Each root helper appends 12 names in getPosn order (1 = Ab/G#, 5 = C, 12 = G) without
    ''' clearing first, so callers pass a new or cleared collection to keep indexes starting at 1.
    ''' </summary>
    Private Sub rootFlats(ByVal col As Collection)
        col.Add("Ab")
        col.Add("A")
        col.Add("Bb")
        col.Add("B")
        col.Add("C")
        col.Add("Db")
        col.Add("D")
        col.Add("Eb")
        col.Add("E")
        col.Add("F")
        col.Add("Gb")
        col.Add("G")
    End Sub
    Private Sub rootSharps(ByVal col As Collection)
        col.Add("G#")
        col.Add("A")
        col.Add("A#")
        col.Add("B")
        col.Add("C")
        col.Add("C#")
        col.Add("D")
        col.Add("D#")
        col.Add("E")
        col.Add("F")
        col.Add("F#")
        col.Add("G")
    End Sub
    ''' <summary>
    ''' Letter-style names at the same positions, with H at position 4 and, in the flat list only, B
    ''' at position 3.
    ''' </summary>
    Private Sub rootFlatsEuro(ByVal col As Collection)
        col.Add("As")
        col.Add("A")
        col.Add("B")
        col.Add("H")
        col.Add("C")
        col.Add("Des")
        col.Add("D")
        col.Add("Es")
        col.Add("E")
        col.Add("F")
        col.Add("Ges")
        col.Add("G")
    End Sub
    Private Sub rootSharpsEuro(ByVal col As Collection)
        col.Add("Gis")
        col.Add("A")
        col.Add("Ais")
        col.Add("H")
        col.Add("C")
        col.Add("Cis")
        col.Add("D")
        col.Add("Dis")
        col.Add("E")
        col.Add("F")
        col.Add("Fis")
        col.Add("G")
    End Sub
    ''' <summary>
    ''' Syllable names at the same positions, using the accented Ré forms.
    ''' </summary>
    Private Sub rootFlatsFr(ByVal col As Collection)
        col.Add("Lab")
        col.Add("La")
        col.Add("Sib")
        col.Add("Si")
        col.Add("Do")
        col.Add("Réb")
        col.Add("Ré")
        col.Add("Mib")
        col.Add("Mi")
        col.Add("Fa")
        col.Add("Solb")
        col.Add("Sol")
    End Sub

    Private Sub rootSharpsFr(ByVal col As Collection)

        col.Add("Sol#")
        col.Add("La")
        col.Add("La#")
        col.Add("Si")
        col.Add("Do")
        col.Add("Do#")
        col.Add("Ré")
        col.Add("Ré#")
        col.Add("Mi")
        col.Add("Fa")
        col.Add("Fa#")
        col.Add("Sol")
    End Sub

    ''' <summary>
    ''' Always replaces pRootKeys with a new collection, then fills it with flat or sharp spellings
    ''' for the key. A name not listed for the current pEuro, such as H with pEuro 0, leaves the
    ''' collection empty, and Chordstr then returns empty strings. pkeyFlat is read here but never
    ''' changed.
    ''' </summary>
    Public Sub setKeyCol(ByVal Chord As String)
        pRootKeys = New Collection

        ' Minor keys: A, C, F and G minor follow keyFlat; the listed flat names and D minor always
        ' get flats; B, E and the sharp names get sharps. For example, D minor gets flats, so
        ' position 3 reads Bb.
        If pMinor Then
            ''''''''''''''''FA MINORE TUTTE LE TONALITA'
            Select Case pEuro
                Case 0
                    Select Case Chord
                        Case "A", "C", "F", "G"
                            If pkeyFlat Then
                                rootFlats(pRootKeys)
                            Else
                                rootSharps(pRootKeys)
                            End If

                        Case "Ab",
                             "Bb",
                             "D",
                             "Db",
                             "Eb",
                             "Gb"
                            rootFlats(pRootKeys)

                        Case "B",
                             "C#",
                             "D#",
                             "E",
                             "F#",
                             "G#",
                             "A#"
                            rootSharps(pRootKeys)
                    End Select

                Case 1
                    Select Case Chord
                        Case "A", "C", "F", "G"
                            If pkeyFlat Then
                                rootFlatsEuro(pRootKeys)
                            Else
                                rootSharpsEuro(pRootKeys)
                            End If

                        Case "As",
                             "B",
                             "D",
                             "Des",
                             "Es",
                             "Ges"
                            rootFlatsEuro(pRootKeys)

                        Case "H",
                             "Cis",
                             "Dis",
                             "E",
                             "Fis",
                             "Gis",
                             "Ais"
                            rootSharpsEuro(pRootKeys)
                    End Select

                Case 2
                    Select Case Chord
                        Case "La", "Do", "Fa", "Sol"
                            If pkeyFlat Then
                                rootFlatsFr(pRootKeys)
                            Else
                                rootSharpsFr(pRootKeys)
                            End If

                        Case "Lab",
                             "Sib",
                             "Ré",
                             "Re",
                             "Réb",
                             "Reb",
                             "Mib",
                             "Solb"
                            rootFlatsFr(pRootKeys)

                        Case "Si",
                             "Do#",
                             "Ré#",
                             "Re#",
                             "Mi",
                             "Fa#",
                             "Sol#",
                             "La#"
                            rootSharpsFr(pRootKeys)
                    End Select

            End Select


        Else
            ' Major keys: only C follows keyFlat. F and the flat names get flats, and every other
            ' listed key gets sharps, so D major gives C# at position 6 while Bb major gives Db
            ' there.
            Select Case pEuro
                Case 0
                    Select Case Chord
                        Case "C"
                            If pkeyFlat Then
                                rootFlats(pRootKeys)
                            Else
                                rootSharps(pRootKeys)
                            End If

                        Case "Ab", "Bb", "Db", "Eb", "F", "Gb"
                            rootFlats(pRootKeys)

                        Case "A", "A#", "B", "C#", "D", "D#", "E", "F#", "G", "G#"
                            rootSharps(pRootKeys)
                    End Select

                Case 1
                    Select Case Chord
                        Case "C"
                            If pkeyFlat Then
                                rootFlatsEuro(pRootKeys)
                            Else
                                rootSharpsEuro(pRootKeys)
                            End If

                        Case "As", "B", "Des", "Es", "F", "Ges"
                            rootFlatsEuro(pRootKeys)

                        Case "A", "Ais", "H", "Cis", "D", "Dis", "E", "Fis", "G", "Gis"
                            rootSharpsEuro(pRootKeys)
                    End Select


                Case 2
                    Select Case Chord
                        Case "Do"
                            If pkeyFlat Then
                                rootFlatsFr(pRootKeys)
                            Else
                                rootSharpsFr(pRootKeys)
                            End If
                        Case "Lab", "Sib", "Réb", "Reb", "Mib", "Fa", "Solb"
                            rootFlatsFr(pRootKeys)

                        Case "La", "La#", "Si", "Do#", "Ré", "Re", "Ré#", "Re#", "Mi", "Fa#", "Sol", "Sol#"
                            rootSharpsFr(pRootKeys)
                    End Select
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Ignores Chord and always fills a new pRootKeys with sharp spellings for the current pEuro;
    ''' other pEuro values leave it empty.
    ''' </summary>
    Public Sub setCapoKeyCol(ByVal Chord As String)
        pRootKeys = New Collection

        Select Case pEuro
            Case 0
                rootSharps(pRootKeys)
            Case 1
                rootSharpsEuro(pRootKeys)
            Case 2
                rootSharpsFr(pRootKeys)
        End Select

    End Sub
    ''' <summary>
    ''' Computes the shift from CurrentKey to TransposeKey the shorter way round, within -6..6, and
    ''' stores it in pTransValue. For example, C (5) to A (2) gives -3, Ab (1) to G (12) gives 11,
    ''' which becomes -1, and G (12) to A (2) gives -10, which becomes 2. Unknown names count as C.
    ''' </summary>
    Public Function getTransVal() As Short

        Dim pos1 As Integer
        Dim pos2 As Integer

        pos1 = getPosn(pCurrentKey)
        pos2 = getPosn(pTransposeKey)

        ' Raw differences run from -11 to 11. This step folds 7..11 down by 12, then the Select
        ' lifts -11..-7 up by 12, so a distance of exactly 6 keeps its sign.
        If pos2 - pos1 > 6 Then
            pTransValue = pos2 - 12 - pos1
        Else
            pTransValue = pos2 - pos1
        End If

        Select Case pTransValue
            Case Is < -6
                pTransValue += 12
            Case Is > 6
                pTransValue -= 12
        End Select
        Return pTransValue
    End Function

    ''' <summary>
    ''' Maps a note name from any of the three systems, including rarer spellings such as Cb, B# and
    ''' E#, to 1..12 starting at Ab/G#. B means B flat (3) with pEuro 1 and B natural (4) otherwise.
    ''' Unrecognised names, including empty strings or names carrying chord suffixes, return 5, the
    ''' position of C.
    ''' </summary>
    Private Function getPosn(ByVal Chord As String) As Integer

        Select Case Chord
            Case "G#", "Ab", "Gis", "As", "Sol#", "Lab"
                Return 1
            Case "A", "La"
                Return 2
            Case "A#", "Bb", "Ais", "La#", "Sib"
                Return 3
            Case "B"
                If pEuro = 1 Then
                    Return 3
                Else
                    Return 4
                End If
            Case "H", "Si", "Cb", "Dob", "Ces"
                Return 4
            Case "C", "B#", "His", "Do", "Si#"
                Return 5
            Case "C#", "Db", "Cis", "Des", "Do#", "Réb", "Reb"
                Return 6
            Case "D", "Ré", "Re"
                Return 7
            Case "D#", "Eb", "Dis", "Es", "Ré#", "Re#", "Mib"
                Return 8
            Case "E", "Mi", "Fb", "Fab", "Fes"
                Return 9
            Case "F", "Fa", "E#", "Eis"
                Return 10
            Case "F#", "Gb", "Fis", "Ges", "Fa#", "Solb"
                Return 11
            Case "G", "Sol"
                Return 12

            Case Else
                Return 5
        End Select


    End Function
    ''' <summary>
    ''' Stores the position rather than returning it, so Transpose and chgFlat read pCurKeyPos
    ''' afterwards.
    ''' </summary>
    Public Sub getKeyPos(ByVal Chord As String)
        pCurKeyPos = getPosn(Chord)
    End Sub

    ''' <summary>
    ''' Rebuilds pAllKeys as the 12 flat spellings in getPosn order; any pEuro other than 1 or 2
    ''' uses letter names.
    ''' </summary>
    Private Sub setAllKeys()
        Select Case pEuro
            Case 1
                pAllKeys.Clear()
                rootFlatsEuro(pAllKeys)
            Case 2
                pAllKeys.Clear()
                rootFlatsFr(pAllKeys)
            Case Else
                pAllKeys.Clear()
                rootFlats(pAllKeys)
        End Select
    End Sub
    ''' <summary>
    ''' Same as setAllKeys but with the 12 sharp spellings.
    ''' </summary>
    Private Sub setAllKeysSharp()
        Select Case pEuro
            Case 1
                pAllKeys.Clear()
                rootSharpsEuro(pAllKeys)
            Case 2
                pAllKeys.Clear()
                rootSharpsFr(pAllKeys)
            Case Else
                pAllKeys.Clear()
                rootSharps(pAllKeys)
        End Select
    End Sub

    ''' <summary>
    ''' Sets the flat preference from a key name without rebuilding any list, counting C and F as
    ''' flat keys. With pEuro 1 or 2 an unlisted name leaves pkeyFlat unchanged, while with any
    ''' other pEuro an unlisted name sets it False.
    ''' </summary>
    Public Sub setflat(ByVal strchord As String)
        Select Case pEuro
            Case 1
                Select Case strchord
                    Case "As", "B", "C", "Des", "Es", "F", "Ges"
                        pkeyFlat = True
                    Case "A", "Ais", "H", "Cis", "D", "Dis", "E", "Fis", "G", "Gis"
                        pkeyFlat = False
                End Select
            Case 2
                Select Case strchord
                    Case "Lab", "Sib", "Do", "Réb", "Reb", "Mib", "Fa", "Solb"
                        pkeyFlat = True
                    Case "La", "La#", "Si", "Do#", "Ré", "Re", "Ré#", "Re#", "Mi", "Fa#", "Sol", "Sol#"
                        pkeyFlat = False
                End Select
            Case Else

                Select Case strchord
                    Case "Ab", "Bb", "C", "Db", "Eb", "F", "Gb"
                        pkeyFlat = True
                    Case "A", "A#", "B", "C#", "D", "D#", "E", "F#", "G", "G#"
                        pkeyFlat = False
                    Case Else
                        pkeyFlat = False
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Classifies a key name like setflat but without side effects; any name outside the flat list
    ''' returns False, in every system.
    ''' </summary>
    Public Function getflat(ByVal strchord As String) As Boolean
        Select Case pEuro
            Case 1
                Select Case strchord
                    Case "As", "B", "C", "Des", "Es", "F", "Ges"
                        getflat = True
                    Case Else
                        getflat = False
                End Select
            Case 2
                Select Case strchord
                    Case "Lab", "Sib", "Do", "Réb", "Reb", "Mib", "Fa", "Solb"
                        getflat = True
                    ' Fa has already matched the first case, so it returns True; names in neither
                    ' list fall through and the function returns its default, False.
                    Case "Fa", "Sol", "La", "Si", "Do#", "Fa#", "Sol#", "La#"
                        getflat = False
                End Select
            Case Else

                Select Case strchord
                    Case "Ab", "Bb", "C", "Db", "Eb", "F", "Gb"
                        getflat = True
                    Case Else
                        getflat = False
                End Select

        End Select
    End Function
    ''' <summary>
    ''' Rebuilds pAllKeys for the current keyFlat, records the key's position, rebuilds pRootKeys
    ''' for that key and returns the root at that position, so the result is the key as setKeyCol
    ''' spells it. For example, C# major with pEuro 0 gets sharps and returns C#. An unlisted name
    ''' leaves pRootKeys empty and returns an empty string.
    ''' </summary>
    Public Function chgFlat(ByVal strchord As String) As String
        If pkeyFlat Then
            setAllKeys()
        Else
            setAllKeysSharp()
        End If
        getKeyPos(strchord)
        setKeyCol(strchord)
        Return Chordstr(CurKeyPos)
    End Function
    ''' <summary>
    ''' True for natural note names in any system. B counts as natural except with pEuro 1, where it
    ''' means B flat, and H is always natural; accidentals and unknown names give False.
    ''' </summary>
    Public Function isWhite(ByVal strchord As String) As Boolean
        Select Case strchord
            Case "A", "La", "H", "Si", "C", "Do", "D", "Ré", "Re", "E", "Mi", "F", "Fa", "G", "Sol"
                Return True
            Case "B"
                If pEuro = 1 Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' True only for flat-spelled accidentals in the current system, so naturals, sharps and names
    ''' from another system give False; with pEuro 1, B counts as flat.
    ''' </summary>
    Public Function isFlat(ByVal strchord As String) As Boolean
        Select Case pEuro
            Case 1
                Select Case strchord
                    Case "As", "B", "Des", "Es", "Ges"
                        Return True
                    Case Else
                        Return False
                End Select
            Case 2
                Select Case strchord
                    Case "Lab", "Sib", "Réb", "Reb", "Mib", "Solb"
                        Return True
                    Case Else
                        Return False
                End Select
            Case Else

                Select Case strchord
                    Case "Ab", "Bb", "Db", "Eb", "Gb"
                        Return True
                    Case Else
                        Return False
                End Select

        End Select
    End Function
    ''' <summary>
    ''' Rewrites a note name from any of the three systems into the current pEuro spelling, keeping
    ''' its sharp or flat form. Names already valid come back unchanged, as do unknown names and any
    ''' name when pEuro is outside 0..2.
    ''' </summary>
    Public Function validKey(ByVal strch As String) As String
        Select Case pEuro
            Case 0
                Select Case strch
                    ' With pEuro 0, B is already valid and stays B natural, so a B written in the
                    ' H/B/Es style is not turned into Bb; H maps to B.
                    Case "A", "Ab", "A#", "B", "Bb", "C", "C#", "D", "Db", "D#", "E", "Eb", "F", "F#", "G", "Gb", "G#"
                        Return strch
                    Case "La"
                        Return "A"
                    Case "Lab", "As"
                        Return "Ab"
                    Case "La#", "Ais"
                        Return "A#"
                    Case "Si", "H"
                        Return "B"
                    Case "Sib"
                        Return "Bb"
                    Case "Do"
                        Return "C"
                    Case "Do#", "Cis"
                        Return "C#"
                    Case "Ré", "Re"
                        Return "D"
                    Case "Réb", "Reb", "Des"
                        Return "Db"
                    Case "Ré#", "Re#", "Dis"
                        Return "D#"
                    Case "Mi"
                        Return "E"
                    Case "Mib", "Es"
                        Return "Eb"
                    Case "Fa"
                        Return "F"
                    Case "Fa#", "Fis"
                        Return "F#"
                    Case "Sol"
                        Return "G"
                    Case "Solb", "Ges"
                        Return "Gb"
                    Case "Sol#", "Gis"
                        Return "G#"
                End Select


            Case 1
                Select Case strch
                    ' Here B stays B, meaning B flat, while Si maps to H.
                    Case "A", "As", "Ais", "B", "H", "C", "Cis", "D", "Des", "Dis", "E", "Es", "F", "Fis", "G", "Ges", "Gis"
                        Return strch
                    Case "La"
                        Return "A"
                    Case "Lab", "Ab"
                        Return "As"
                    Case "La#", "A#"
                        Return "Ais"
                    Case "Si"
                        Return "H"
                    Case "Bb", "Sib"
                        Return "B"
                    Case "Do"
                        Return "C"
                    Case "Do#", "C#"
                        Return "Cis"
                    Case "Ré", "Re"
                        Return "D"
                    Case "Réb", "Reb", "Db"
                        Return "Des"
                    Case "Ré#", "Re#", "D#"
                        Return "Dis"
                    Case "Mi"
                        Return "E"
                    Case "Mib", "Eb"
                        Return "Es"
                    Case "Fa"
                        Return "F"
                    Case "Fa#", "F#"
                        Return "Fis"
                    Case "Sol"
                        Return "G"
                    Case "Solb", "Gb"
                        Return "Ges"
                    Case "Sol#", "G#"
                        Return "Gis"
                End Select


            Case 2
                Select Case strch
                    ' The valid list has only the accented Ré forms, so Re, Reb and Re# are
                    ' rewritten to them below; B and H both become Si.
                    Case "La", "Lab", "La#", "Si", "Sib", "Do", "Do#", "Ré", "Réb", "Ré#", "Mi", "Mib", "Fa", "Fa#", "Sol", "Solb", "Sol#"
                        Return strch
                    Case "A"
                        Return "La"
                    Case "Ab", "As"
                        Return "Lab"
                    Case "A#", "Ais"
                        Return "La#"
                    Case "B", "H"
                        Return "Si"
                    Case "Bb"
                        Return "Sib"
                    Case "C"
                        Return "Do"
                    Case "C#", "Cis"
                        Return "Do#"
                    Case "D", "Re"
                        Return "Ré"
                    Case "Db", "Des", "Reb"
                        Return "Réb"
                    Case "D#", "Dis", "Re#"
                        Return "Ré#"
                    Case "E"
                        Return "Mi"
                    Case "Eb", "Es"
                        Return "Mib"
                    Case "F"
                        Return "Fa"
                    Case "F#", "Fis"
                        Return "Fa#"
                    Case "G"
                        Return "Sol"
                    Case "Gb", "Ges"
                        Return "Solb"
                    Case "G#", "Gis"
                        Return "Sol#"
                End Select


        End Select


        Return strch
    End Function

    ''' <summary>
    ''' Defaults to letter names. keyFlat starts True, but pAllKeys and pRootKeys stay empty until
    ''' keyFlat, chgFlat, setMusicKeys or setKeyCol fill them.
    ''' </summary>
    Sub New()

        pEuro = 0

    End Sub
    ''' <summary>
    ''' bEuro is stored as given, with no check that it is 0, 1 or 2.
    ''' </summary>
    Sub New(ByVal bEuro As Integer)

        pEuro = bEuro

    End Sub


End Class
