' Translates fixed English interface messages about playlists and clipboard commands into the
' current user's language. Each of the two functions takes the English message itself as the
' lookup key, matches it against an outer Case label, then reads AFmodule.CurrentUser.UserLanguage
' in a nested Select and returns the French or German wording for that key. When either the key or
' the language has no match, the English key comes back unchanged, so a caller can always display
' whatever is returned. The language is read again on every call, so a change to the user's
' language takes effect on the next lookup with no refresh step.
Partial Module LanguageStrings
    ''' <summary>
    ''' Returns the translated playlist message for strText, or strText itself. For example, with
    ''' UserLanguage "French", getLangPLMsg("Select playlist") returns "Sélectionner la liste de
    ''' lecture"; with UserLanguage "Spanish" the same call returns "Select playlist".
    ''' </summary>
    Public Function getLangPLMsg(strText As String) As String
        ' The whole string is the key, so the caller must pass text identical to a Case label,
        ' including spaces, trailing dots and final punctuation; a reworded message at the call
        ' site misses every label and is shown in English.
        Select Case strText
            Case "There are no saved playlists."
                ' if 0 playlists saved
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Il n'y a pas de listes de lecture sauvegardées.")
                    Case "German"
                        Return ("Es existieren keine gespeicherten Playlists")
                    ' Case Else covers English users as well as any language without a branch,
                    ' which keeps the English key as the default wording.
                    Case Else
                        Return (strText)
                End Select
            Case "Use Import playlist to open an exported playlist"
                ' when importing playlists
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Utiliser importer la liste de lecture pour ouvrir une liste de lecture exportée")
                    Case "German"
                        Return ("Verwenden Sie Playlist importieren um eine exportierte Playlist zu verwenden")
                    Case Else
                        Return (strText)
                End Select
            Case "No playlists"
                ' when adding a song to playlists 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Pas de liste de lecture")
                    Case "German"
                        Return ("Keine Playlists")
                    Case Else
                        Return (strText)
                End Select
            Case "Browse to Playlist"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Trouver la liste de lecture")
                    Case "German"
                        Return ("Nach Playlists durchsuchen")
                    Case Else
                        Return (strText)
                End Select
            ' The key includes the space and trailing " ..." and must be passed that way; the
            ' translated strings returned here carry no trailing dots.
            Case "Opening playlist ..." ' opening a playlist 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Ouvrir la liste de lecture")
                    Case "German"
                        Return ("Playlist öffnen")
                    Case Else
                        Return (strText)
                End Select
            ' This whole sentence is the lookup key, so any change to the message text where it is
            ' raised must be copied here exactly, or the message will no longer be translated.
            Case "The playlist has been deleted from the data store - the songs are still displayed as the current playlist."
                ' deleting a playlist that is open
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("La liste de lecture a été effacé de la réserve de données - les chants sont toujours affichés dans la liste de lecture actuelle.")
                    Case "German"
                        Return ("Die Playlist wurde aus der Datenbank entfernt - die Songs werden in der aktuellen Playlist weiterhin angezeigt")
                    Case Else
                        Return (strText)
                End Select
            Case "Are you sure you want to clear the current Playlist?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Êtes-vous sûr de vouloir effacer l'actuelle liste de lecture?")
                    Case "German"
                        Return ("Sind sie sicher, dass Sie die aktuelle Playlist leeren wollen?")
                    Case Else
                        Return (strText)
                End Select
            Case "Confirm clear playlist"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Confirmer suppression de liste de lecture")
                    Case "German"
                        Return ("Playlist-leeren bestätigen")
                    Case Else
                        Return (strText)
                End Select
            Case "Are you sure you want to open a new playlist?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Êtes-vous sûr de vouloir ouvrir une nouvelle liste de lecture?")
                    Case "German"
                        Return ("Sind Sie sicher, dass Sie eine neue Playlist öffnen wollen?")
                    Case Else
                        Return (strText)
                End Select
            Case "This will clear the current list" ' save change playlist popup 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Ce qui effacer l'actuelle liste de lecture")
                    Case "German"
                        Return ("Das wird die aktuelle Liste leeren")
                    Case Else
                        Return (strText)
                End Select
            ' Only a French branch exists here, so a German user receives this English text
            ' unchanged. The key has no question mark, which sets it apart from the
            ' single-playlist key below.
            Case "Are you sure you want to delete the selected Playlist(s)"   ' deleting multi playlists 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Êtes-vous sûr que vous voulez effacer la liste(s) de lecture sélectionné")
                    Case Else
                        Return (strText)
                End Select
            ' Like the multi-delete case above, only French is translated; "German" reaches Case
            ' Else and returns the English question.
            Case "Are you sure you want to delete this Playlist?" ' deleting a single playlist
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Êtes-vous sûr que vous voulez effacer cette liste de lecture?")
                    Case Else
                        Return (strText)
                End Select
            ' This key and "Name of Playlist" below serve the same naming step as two separate
            ' strings, so each needs its own Case to be translated.
            Case "Enter a name for this Playlist"
                ' adding a playlist name 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Insérer un nom de liste de lecture")
                    Case "German"
                        Return ("Geben Sie einen Namen für diese Playlist ein")
                    Case Else
                        Return (strText)
                End Select
            Case "Name of Playlist"
                ' adding a playlist name 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Nom de liste de lecture")
                    Case "German"
                        Return ("Name der Playlist")
                    Case Else
                        Return (strText)
                End Select
            Case "Playlist has not been saved"
                ' save change playlist popup 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Liste de lecture n'a pas été enregistré")
                    Case "German"
                        Return ("Playlist wurde nicht gespeichert")
                    Case Else
                        Return (strText)
                End Select
            Case "No name entered"
                ' adding a playlist no name 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Pas de nom inséré")
                    Case "German"
                        Return ("Kein Name eingegeben")
                    Case Else
                        Return (strText)
                End Select
            Case "No playlist song selected"
                ' when trying to play an unselected song 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Pas de chant de la liste de lecture sélectionné")
                    Case "German"
                        Return ("Kein Playlist-Song gewählt")
                    Case Else
                        Return (strText)
                End Select
            ' This key and "No chord sheets in playlist" below are two different strings with
            ' different translations, so a caller must pass the exact variant it means.
            Case "There are no chord sheets in the playlist to print"
                ' saved playlists tab
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Il n'y a pas de tablature dans la liste de lecture à imprimer")
                    Case "German"
                        Return ("Es gibt keine Akkord-Seiten in der Playlist zum Drucken")
                    Case Else
                        Return (strText)
                End Select
            Case "No chord sheets in playlist"
                ' when trying to play chord sheets
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Pas de tablature dans la liste de lecture")
                    Case "German"
                        Return ("Keine Akkord-Noten in der Playlist")
                    Case Else
                        Return (strText)
                End Select
            Case "Cannot open Playlist"
                ' saved playlist tab 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Ne peut pas ouvrir la liste de lecture")
                    Case "German"
                        Return ("Kann die Playlist nicht öffnen")
                    Case Else
                        Return (strText)
                End Select
            Case "Please select which playlist to preview"
                ' multi preview playlists
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Veuillez sélectionner la liste de lecture à visionner")
                    Case "German"
                        Return ("Bitte wählen, welche Playlist angezeigt werden soll")
                    Case Else
                        Return (strText)
                End Select
            Case "Select playlist"
                ' multi preview playlists
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Sélectionner la liste de lecture")
                    Case "German"
                        Return ("Playlist auswählen")
                    Case Else
                        Return (strText)
                End Select
            ' This case has a German branch but no French one, so a French user gets the English
            ' prompt back.
            Case "Type the title of the songsheet"
                ' archive search 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "German"
                        Return ("Geben Sie den Titel der Noten ein")
                    Case Else
                        Return (strText)
                End Select


            ' Keys with no Case label fall through here and are returned as given. To translate a
            ' new message, add a Case for its exact English text above this line; without one, the
            ' message still displays, but only in English.
            Case Else
                Return (strText)

        End Select

    End Function
    ''' <summary>
    ''' Applies the same key-then-language lookup to clipboard commands. Each command has a pair of
    ''' keys: an "Unable to …" message and a short caption such as "Copy". For example, with
    ''' UserLanguage "German", "Cut" returns "Ausschneiden", while "Unable to cut." returns the
    ''' English text because that case has no German branch.
    ''' </summary>
    Public Function getLangCopyPaste(strText As String) As String
        Select Case strText
            ' The trailing period is part of this key, so "Unable to select all" without it
            ' matches nothing and comes back as passed.
            Case "Unable to select all."
                ' presing contol A when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Impossible de tout sélectionner")
                    Case "German"
                        Return ("Alles Markieren nicht möglich")
                    Case Else
                        Return (strText)
                End Select
            ' The existing note matches the one on the failure message above. This key is the
            ' short caption that goes with it, not a failure message.
            Case "Select all"
                ' presing contol A when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Tout sélectionner")
                    Case "German"
                        Return ("Alles Markieren")
                    Case Else
                        Return (strText)
                End Select
            ' As with the other "Unable to …" keys, the period must be included for the lookup to
            ' match; the translations returned also end in a period, apart from the select-all
            ' one.
            Case "Unable to copy."
                ' presing contol C when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Impossible de copier.")
                    Case "German"
                        Return ("Kopieren nicht möglich.")
                    Case Else
                        Return (strText)
                End Select
            Case "Copy"
                ' presing contol C when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Copier")
                    Case "German"
                        Return ("Kopieren")
                    Case Else
                        Return (strText)
                End Select
            ' The French result is returned exactly as written in the Case below, so whatever text
            ' it holds is what a French user sees.
            Case "Unable to paste."
                ' presing contol V when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Impossible de paste.")
                    Case "German"
                        Return ("Einfügen nicht möglich.")
                    Case Else
                        Return (strText)
                End Select
            Case "Paste"
                ' presing contol V when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Coller")
                    Case "German"
                        Return ("Einfügen")
                    Case Else
                        Return (strText)
                End Select
            ' Only a French branch exists for this message, so UserLanguage "German" returns
            ' "Unable to cut." even though the "Cut" caption below has a German translation.
            Case "Unable to cut."
                ' presing contol X when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Impossible de couper.")
                    Case Else
                        Return (strText)
                End Select
            Case "Cut"
                ' presing contol X when unable to 
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return ("Couper")
                    Case "German"
                        Return ("Ausschneiden")
                    Case Else
                        Return (strText)
                End Select
            ' Any text that is not one of the eight clipboard keys is returned unchanged, so
            ' passing a playlist message here gives back English even if getLangPLMsg has a
            ' translation for it.
            Case Else
                Return (strText)

        End Select
    End Function
End Module
