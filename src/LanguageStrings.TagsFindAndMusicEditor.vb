' Translates fixed English interface text into French or German for song tags, the song search
' panel and the sheet music editor, and defines two collections: Libraries, which holds Library
' entries (library name, song number, book name), and linkArray, which turns LinkIcon data into
' clickable picture boxes. Each translation function reads CurrentUser.UserLanguage on every call,
' so a language change takes effect on the next lookup without any caching. Any text or language
' without a match comes back unchanged. linkArray keeps its own list and its host panel's controls
' in step: adding puts a picture box in both, and Remove takes the last one out of both.
Imports System.IO

Partial Module LanguageStrings

    ''' <summary>
    ''' Matches the exact English text first, then the language. If the language is neither "French"
    ''' nor "German", the inner Select matches nothing, control leaves the outer Select and reaches
    ''' the final Return. For example, "Libraries" with "Spanish" returns "Libraries". To add a
    ''' label, add a Case here and use the same English text at the call site.
    ''' </summary>
    Public Function getTagstring(ByVal strtext As String) As String
        'converts the english strings to the users own language
        '
        Select Case strtext
            Case "First line"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Première ligne"
                    Case "German"
                        Return "Erste Zeile"
                End Select
            Case "Current Title"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Titre"
                    Case "German"
                        Return "Aktueller Titel"
                End Select
            Case "All Titles"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Tous les Titres"
                    Case "German"
                        Return "Alle Titel"
                End Select
            Case "Libraries"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Bibliothèques"
                    Case "German"
                        Return "Bibliotheken"
                End Select
            Case "None"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Aucun"
                    Case "German"
                        Return "Keiner"
                End Select
            Case "Melody"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Mélodie"
                    Case "German"
                        Return "Melodie"
                End Select
            Case "Copyright Information"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Information sur les droits d'auteur"
                    Case "German"
                        Return "Copyright Information"
                End Select
            ' "Tempo" returns the same word for every language, without checking the language.
            Case "Tempo"
                Return "Tempo"
            Case "Author"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Auteur"
                    Case "German"
                        Return "Autor"
                End Select
            Case "Categories"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Catégories"
                    Case "German"
                        Return "Kategorien"
                End Select
            Case "Bible references"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Références bibliques"
                    Case "German"
                        Return "Bibel-Referenzen"
                End Select
            Case "Audio path"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Lien audio"
                    Case "German"
                        Return "Audio Pfad"
                End Select
            Case "Performance notes"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Commentaires sur la prestation"
                    Case "German"
                        Return "Ausführungs Notizen"
                End Select
            Case "Missing information"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Information manquante"
                    Case "German"
                        Return "Fehlende Information"
                End Select
            Case "Press Edit to add this information."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Appuyer sur ""Éditer"" pour ajouter ces informations."
                    Case "German"
                        Return "Drücke Bearbeiten um diese Information hinzuzufügen."
                End Select
            Case "Playlist song Notes"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Remarques de la liste de lecture"
                    Case "German"
                        Return "Notizen der Playlist"
                End Select
            ' Both the long and short English forms map to one translation, so French and German
            ' users see the full label "Numéro d'archive" or "Archivnummer" even where the short
            ' form was passed in.
            Case "Archive number", "Archive No."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Numéro d'archive"
                    Case "German"
                        Return "Archivnummer"
                End Select

            Case Else
                Return strtext
        End Select
        ' Only reached when a label matched but there was no branch for the current language. The
        ' Case Else above handles unknown labels.
        Return strtext
    End Function

    ''' <summary>
    ''' Uses the same two-level lookup as getTagstring, for the labels of the find-songs panel. The
    ''' German texts do not follow the English line breaks one to one: "Find songs matching any text
    ''' in:" already lists Titel and Liedtext in German, and the following labels carry on from
    ''' there. Change consecutive labels together so the combined German sentence still reads
    ''' correctly.
    ''' </summary>
    Public Function findsongstr(ByVal strtext As String) As String
        'converts the english strings to the users own language
        '
        Select Case strtext
            Case "Select from the list to view song details"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Choisissez de la liste pour voir des détails de chanson"
                    Case "German"
                        Return "Um Details zu sehen wähle einen Song aus der Liste "
                End Select
            Case "Find songs matching any text in:"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Trouvez des chansons correspondant à n'importe quel texte dans:"
                    Case "German"
                        ' This German text already covers the first field names of the next label,
                        ' so that label's German version starts at Kommentaren.
                        Return "Suche Song nach Titel, Liedtext,"
                End Select
            Case "Title, Lyrics, Notes, Author, Category,"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Titres, Parole, Commentaires, Auteur, Catégories,"
                    Case "German"
                        Return "Kommentaren, Autor, Kategorie,"
                End Select
            Case "Bible reference, CCLI Number, Archive Number"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Références bibliques, CCLI Nombre, Numéro d'archives"
                    Case "German"
                        Return "Bibel-Referenzen, CCLI Nummer, Archiv-Nummer"
                End Select
            Case "Title, Lyrics, Notes,"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Titres, Parole, Commentaires,"
                    Case "German"
                        ' The German text here already lists the fields that the next label,
                        ' "Author, Category, Archive Number", shows in English. The German branch
                        ' of that label returns an empty string so nothing is repeated.
                        Return "Kommentaren, Autor, Kategorie, Archiv-Nummer"
                End Select
            Case "Author, Category, Archive Number"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Auteur, Catégories, Numéro d'archives"
                    Case "German"
                        Return ""
                End Select
            Case Else
                Return strtext
        End Select
        Return strtext
    End Function

    ''' <summary>
    ''' Translates sheet music editor messages and the scanner device errors shown alongside them.
    ''' Many French branches return strtext on purpose, so French users see the English text. That
    ''' gives the same result as falling through, but it marks the label as known.
    ''' </summary>
    Public Function langMusicEditor(ByVal strtext As String) As String
        'converts the string to the users own language.
        Select Case strtext
            Case "Sheet Music Editor"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "L'éditeur partition"
                    Case "German"
                        Return "Noten-Editor"
                End Select
            Case "Cannot update song with sheet music changes"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Die gewünschten Änderungen im Song können nicht übernommen werden"
                End Select
            Case "Cannot display or save sheet music because the sheet music library cannot be found"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Die Noten können nicht angezeigt oder gesichert werden da die Bibliothek nicht gefunden wurde"
                End Select
            Case "Missing sheet music library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Bibliothek fehlt"
                End Select
            Case "Save selected area only?"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Speichere nur den gewählten Bereich?"
                End Select
            Case "Choose area to save"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Wähle Bereich zum Speichern"
                End Select
            Case "Please check the boxes of the page/s you want to import"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Bitte überprüfe die Kästchen jener Seite/n die importiert werden sollen"
                End Select
            Case "No pages selected"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Keine Seiten ausgewählt"
                End Select
            ' Two similar device messages have their own entries, and the French wording of this
            ' one names a scanner specifically. Pass the exact English text, or the lookup falls
            ' through to English.
            Case "Can't open device"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible d'ouvrir le scanner"
                    Case "German"
                        Return "Gerät kann nicht geöffnet werden"
                End Select
            Case "Can't open selected device"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible d'ouvrir le périphérique sélectionné"
                    Case "German"
                        Return "Das ausgewählte Gerät kann nicht geöffnet werden"
                End Select
            Case "Please, select a device first!"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Bitte wählen Sie zunächst ein Gerät aus!"
                End Select
            Case "No Device available!"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Aucun appareil disponible"
                    Case "German"
                        Return "Kein Gerät verfügbar!"
                End Select
            ' The 1MB figure is part of the English key, so a change to that limit needs the text
            ' changed both here and at the caller, or the translation stops matching.
            Case "The following images are over 1MB. This may result in slow page loading."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Die folgenden Bilder sind größer als 1 MB. Dies kann dazu führen, dass die Seiten langsamer geladen werden"
                End Select
            Case "Large file size"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Große Datei"
                End Select
            Case "Are you sure you want to remove this part?"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return strtext
                    Case "German"
                        Return "Wollen Sie diese Stimme wirklich entfernen?"
                End Select
            Case Else
                Return strtext
        End Select
        Return strtext
    End Function


End Module

''' <summary>
''' A typed wrapper over CollectionBase's List. Each member casts to or from Library, so callers
''' work with Library objects instead of Object.
''' </summary>
Public Class Libraries
    Inherits CollectionBase

    ''' <summary>
    ''' The index is passed straight to the underlying list, so an out-of-range index throws instead
    ''' of returning Nothing.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As Library
        Get
            Return CType(List.Item(index), Library)
        End Get
        Set(ByVal Value As Library)
            List.Item(index) = Value
        End Set
    End Property


    ''' <summary>
    ''' Library does not override Equals, so the lookup compares references. A separate Library with
    ''' the same field values is not found and gives -1.
    ''' </summary>
    Public Function IndexOf(ByVal value As Library) As Integer
        Return List.IndexOf(value)
    End Function

    ''' <summary>
    ''' Returns the zero-based position at which the entry was appended.
    ''' </summary>
    Public Function Add(ByVal value As Library) As Integer
        Return List.Add(value)
    End Function

    ''' <summary>
    ''' Removes the first entry that is the same object as value, using the reference comparison
    ''' described for IndexOf.
    ''' </summary>
    Public Function Remove(ByVal value As Library) As Integer
        List.Remove(value)
    End Function

End Class

''' <summary>
''' Holds one library or book listing for a song. librarySongNo is a String, so song numbers that
''' contain letters or leading zeros keep their exact form.
''' </summary>
Public Class Library

    Private pSongID As Integer
    Private pSongNo As String
    Private pBookName As String
    Private pLibName As String


    Property LibName() As String
        Get
            Return pLibName
        End Get
        Set(ByVal Value As String)
            pLibName = Value
        End Set
    End Property

    Property librarySongNo() As String
        Get
            Return pSongNo
        End Get
        Set(ByVal Value As String)
            pSongNo = Value
        End Set
    End Property

    Property BookName() As String
        Get
            Return pBookName
        End Get
        Set(ByVal Value As String)
            pBookName = Value
        End Set
    End Property

End Class

''' <summary>
''' Builds 32-pixel link buttons from LinkIcon objects and places them in the FlowLayoutPanel given
''' to the constructor. Clicking a button opens the link stored in its Tag.
''' </summary>
Public Class linkArray
    Inherits CollectionBase
    ''' <summary>
    ''' Set once in the constructor. Every picture box in List is also a child of this panel, and
    ''' Remove depends on that to take each one out of both places.
    ''' </summary>
    Private ReadOnly HostPanel As FlowLayoutPanel

    ''' <summary>
    ''' Creates one picture box from a LinkIcon's image bytes, URL and name, and records it in List
    ''' and on the host panel. It returns the box so the caller can adjust it further.
    ''' </summary>
    Public Function AddNewLinkBtn(ByVal thisIcon As LinkIcon) As PictureBox
        Dim pic As New PictureBox
        ' A new ToolTip component is created for each button, so each button's tooltip text is
        ' held by its own ToolTip.
        Dim tooltip1 As New ToolTip()
        ' Add the new control
        List.Add(pic)
        ' grab the event handler
        AddHandler pic.Paint, AddressOf Me.pictureBox_Paint
        ' grab the image and tag from object as property is readonly.
        With thisIcon
            ' al holds the encoded image bytes. The stream is left open because a Bitmap built
            ' from a stream reads from it for as long as the Bitmap lives.
            Dim ms As New MemoryStream(.al, True)
            ms.Write(.al, 0, .al.Length)

            pic.Image = New Bitmap(ms)
            ' ClickHandler reads the URL back from Tag, since the button keeps no other link to
            ' its LinkIcon.
            pic.Tag = .LinkURL
            tooltip1.SetToolTip(pic, .LinkName)
        End With
        ' set the layout
        pic.Width = 32
        ' Zoom scales the image to fit the 32 by 32 box and keeps its proportions, so icons of any
        ' size line up in the flow panel.
        pic.Height = 32
        pic.SizeMode = PictureBoxSizeMode.Zoom
        ' Left and top margins of 4 and 3 space the buttons evenly as the FlowLayoutPanel wraps
        ' them.
        pic.Margin = New System.Windows.Forms.Padding(4, 3, 0, 1)
        pic.Cursor = System.Windows.Forms.Cursors.Hand
        ' add to control
        HostPanel.Controls.Add(pic)
        ' Add the event
        AddHandler pic.Click, AddressOf Me.ClickHandler
        Return pic
    End Function

    ''' <summary>
    ''' The host panel must be given here, because AddNewLinkBtn and Remove both use it without
    ''' checking.
    ''' </summary>
    Public Sub New(ByVal host As FlowLayoutPanel)
        MyBase.New()
        HostPanel = host
    End Sub

    ' Expose the List as default property the class
    Default Public ReadOnly Property Item(Index As Integer) As PictureBox
        Get
            ' Read-only, so buttons can only be added through AddNewLinkBtn, which also places
            ' them on the panel.
            Return CType(List.Item(Index), PictureBox)
        End Get
    End Property

    ' Special collection methods.
    Public Sub Remove()
        ' called to clean up a control group
        If Count > 0 Then
            ' The control is taken off the panel before RemoveAt, because Item(Count - 1) has to
            ' read the box from List while it is still there. With an empty list nothing happens,
            ' and buttons are removed last-added first.
            HostPanel.Controls.Remove(Me.Item(Count - 1))
            List.RemoveAt(Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Sets anti-aliasing, high-quality compositing and bicubic interpolation on the Graphics
    ''' object the Paint event passes to each link button.
    ''' </summary>
    Public Sub pictureBox_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

    End Sub

    Public Sub ClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Process.Start passes the Tag text to the shell, which opens it with the default handler
        ' for that kind of link. Any failure, such as a malformed or unreachable target, is
        ' caught, and its message is shown in the application's message box instead of being
        ' thrown.
        Try
            Process.Start(CStr(CType(sender, PictureBox).Tag))
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub

End Class
