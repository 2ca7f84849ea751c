' Translates fixed English interface strings into French or German by returning a replacement for
' the exact English text passed in. Each function groups strings for one part of the interface.
' Each uses the same two-level Select Case: the outer level picks the English key, and the inner
' level reads CurrentUser.UserLanguage. No result is cached, so a change of language shows on the
' next call. Any key a function does not list comes back unchanged, and so does any language other
' than "French" or "German", so callers can pass the English text and use whatever comes back.
Partial Module LanguageStrings


    ''' <summary>
    ''' Returns the tempo-indicator countdown text for the current language. Every branch assigns
    ''' the function name, so the result is never left unset. For a key that is not listed, the
    ''' result is strText itself, Nothing included. CurrentUser is not read at all in that case.
    ''' </summary>
    Public Function getlangT(ByVal strText As String) As String
        Select Case strText
            ' The leading text and the " seconds." text below are two halves of one sentence.
            ' Their surrounding spaces are part of the keys, so the keys only match if those
            ' spaces are kept. If a count such as 5 is placed between the two German halves, the
            ' result is "Die Tempo-Anzeige wird in 5 Sekunden geschlossen.".
            Case "Tempo indicator will close after "
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getlangT = "L’indicateur de tempo disparaîtra dans "
                    Case "German"
                        getlangT = "Die Tempo-Anzeige wird in "
                    Case Else
                        getlangT = strText
                End Select
            ' The German half carries the closing verb "geschlossen" because German puts the verb
            ' at the end of the sentence. The first half therefore only needs to end at "in ".
            Case " seconds."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getlangT = " secondes."
                    Case "German"
                        getlangT = " Sekunden geschlossen."
                    Case Else
                        getlangT = strText
                End Select

            Case Else
                getlangT = strText
        End Select

    End Function

    ''' <summary>
    ''' Returns text used for song titles, song import and author messages. Languages follow the
    ''' same rule as the other functions here: only "French" and "German" are translated, and any
    ''' other value, including an empty one, gives back the English key.
    ''' </summary>
    Public Function getLangTitleMsg(ByVal strText As String) As String

        Select Case strText
            ' " titles, " and " titles" are separate keys because the trailing comma and space are
            ' part of the text. A value that is trimmed or has a different ending will not match
            ' either key and is returned as it is.
            Case " titles, "
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = " titres, "
                    Case "German"
                        getLangTitleMsg = "Titel, "
                    Case Else
                        getLangTitleMsg = strText
                End Select

            Case " titles"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = " titres"
                    Case "German"
                        getLangTitleMsg = " titel"
                    Case Else
                        getLangTitleMsg = strText
                End Select

            ' Both song keys share one branch. French maps both of them to the same " chants", so
            ' the extra words in the second key are dropped in French. Every other language gets
            ' back whichever key was passed in.
            Case " songs", " songs with first line"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = " chants"
                    Case Else
                        getLangTitleMsg = strText
                End Select

            Case "Enter Title"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Insérer le titre"
                    Case "German"
                        getLangTitleMsg = "Titel eingeben"
                    Case Else
                        getLangTitleMsg = strText
                End Select
            Case "This title is added already!"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Ce titre est déjà ajouté !"
                    Case "German"
                        getLangTitleMsg = "Dieser Titel wurde bereits hinzugefügt!"
                    Case Else
                        getLangTitleMsg = strText
                End Select
            Case "Duplicate title"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Copier le titre"
                    Case "German"
                        getLangTitleMsg = "Titel duplizieren"
                    Case Else
                        getLangTitleMsg = strText
                End Select
            ' This key has no German entry, so German users get the English text through the inner
            ' Case Else.
            Case "Title already exists for another song!"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Titre existe déjà pour un autre chant"
                    Case Else
                        getLangTitleMsg = strText
                End Select
            Case "Error updating Authors"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Auteurs erreur de mise à jour"
                    Case "German"
                        getLangTitleMsg = "Fehler beim Updaten der Autoren"
                    Case Else
                        getLangTitleMsg = strText
                End Select
            Case "Songs to be imported"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Chants à importer"
                    Case "German"
                        getLangTitleMsg = "Zu importierende Songs"
                    Case Else
                        getLangTitleMsg = strText
                End Select

            ' This label is translated only for French. German falls through to the English key,
            ' colon included.
            Case "Import to Library:"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangTitleMsg = "Importer à la bibliothèque:"
                    Case Else
                        getLangTitleMsg = strText
                End Select

            Case Else
                getLangTitleMsg = strText
        End Select

    End Function
    ''' <summary>
    ''' Returns library and category management text such as prompts, dialog titles, confirmations
    ''' and errors. It follows the same lookup rule: an unlisted key, or a language other than
    ''' French or German, returns strText unchanged.
    ''' </summary>
    Public Function getLangLibMsg(ByVal strText As String) As String

        Select Case strText
            Case "Create Library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Créer une bibliothèque"
                    Case Else
                        getLangLibMsg = strText
                End Select

            ' The key ends in an opening single quote, and both translations keep that quote at
            ' the end. Whatever text follows this fragment therefore lands inside the quote in
            ' every language.
            Case "Song is already in Library '"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Chant déjà dans la bibliothèque '"
                    Case "German"
                        getLangLibMsg = "Song ist bereits in der Bibliothek vorhanden '"
                    Case Else
                        getLangLibMsg = strText
                End Select

            ' Three keys share one branch because only French needs separate handling. In French
            ' the If chain below tells them apart. Every other language, German included, reaches
            ' the inner Case Else and gets its own key back.
            Case "Select Library", "No library selected to delete!", "No library selected."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        ' The two "No library" keys are tested by exact text first. Only "Select
                        ' Library" can reach the final Else, since the outer Case only lets these
                        ' three keys into this branch.
                        If strText = "No library selected to delete!" Then
                            getLangLibMsg = "Aucune bibliothèque sélectionnée à supprimer !"
                        ElseIf strText = "No library selected." Then
                            getLangLibMsg = "Aucune bibliothèque sélectionnée."
                        Else
                            getLangLibMsg = "Choisir la bibliothèque '"
                        End If
                    ' German has no entry for any of the three shared keys, so all three return in
                    ' English here.
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Are you sure you want to delete this Library?"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Êtes-vous sûr que vous voulez annuler cette bibliothèque?"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "(Songs will not be deleted but will be removed from the library)"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "(Les chants ne seront pas effacer de la bibliothèque)"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Confirm Library Delete"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Confirmer l'effacement"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Song not added to library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Chant n'est pas ajouté à la bibliothèque"
                    Case "German"
                        getLangLibMsg = "Song der Bibliothek nicht hinzugefügt"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Confirm open"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Confirmer ouverte"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Error removing song from library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Erreur pendant la suppression de chant de la bibliothèque"
                    Case "German"
                        getLangLibMsg = "Fehler beim Entfernen des Songs aus der Bibliothek"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Library exists"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "La bibliothèque existe"
                    Case "German"
                        getLangLibMsg = "Bibliothek existiert"
                    Case Else
                        getLangLibMsg = strText
                End Select
            ' The French text replaces the quoted name 'All Songs' with 'Tous les chants'. This
            ' matches the French "None (All Songs)" label further down, which also uses "Tous les
            ' chants", so both messages use the same name for that entry.
            Case "You cannot name a Library 'All Songs'"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Vous ne pouvez pas nommer une bibliothèque 'Tous les chants'"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Invalid name"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Nom non valid"
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "This song is not in the current library and will be removed from the list."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Ce chant n'est pas dans la bibliothèque actuelle et sera effacé de la liste."
                    Case "German"
                        getLangLibMsg = "Dieser Song ist nicht in der aktuellen Bibliothek und wird von der Liste entfernt."
                    Case Else
                        getLangLibMsg = strText
                End Select
            Case "Song in library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Chant dans la bibliothèque"
                    Case "German"
                        getLangLibMsg = "Song in Bibliothek"
                    Case Else
                        getLangLibMsg = strText
                End Select

            ' The library and category rename prompts and titles are the entries in this function
            ' with German text. Many of the keys above are translated for French only.
            Case "Enter new name of library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Insérer un nouveau nom de Bibliothèque"
                    Case "German"
                        getLangLibMsg = "Neuen Bibliothek-Namen eingeben"
                    Case Else
                        getLangLibMsg = strText
                End Select

            Case "Rename Library"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Renommer une bibliothèque"
                    Case "German"
                        getLangLibMsg = "Bibliothek umbenennen"
                    Case Else
                        getLangLibMsg = strText
                End Select

            Case "Enter new name of Category"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Insérer un nouveau nom de Catégorie"
                    Case "German"
                        getLangLibMsg = "Neuen Kategorie-Namen eingeben"
                    Case Else
                        getLangLibMsg = strText
                End Select

            Case "Rename Category"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Renommer une catégorie"
                    Case "German"
                        getLangLibMsg = "Kategorie umbenennen"
                    Case Else
                        getLangLibMsg = strText
                End Select

            ' This label and the 'All Songs' message above both translate the phrase. French uses
            ' "Tous les chants" in both, while German uses "Alle Songs" only here, because the
            ' 'All Songs' message has no German entry.
            Case "None (All Songs)"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Aucun (Tous les chants)"
                    Case "German"
                        getLangLibMsg = "Keiner (Alle Songs)"
                    Case Else
                        getLangLibMsg = strText
                End Select

            Case "Manage Categories"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangLibMsg = "Organiser les catégories"
                    Case "German"
                        getLangLibMsg = "Kategorien verwalten"
                    Case Else
                        getLangLibMsg = strText
                End Select


            ' Any key not listed in this function, including the empty string, is returned
            ' unchanged. This lets new English text be shown before it gets a translation.
            Case Else
                getLangLibMsg = strText
        End Select

    End Function


    ''' <summary>
    ''' Returns labels for playlist counts, date and name columns, the log toggle and import
    ''' completion. It uses the same exact-key lookup and English fallback as the functions above.
    ''' </summary>
    Public Function getLangBox(ByVal strText As String) As String

        Select Case strText
            ' The key ends with ": " so that a number can follow directly. Both translations keep
            ' the colon and the trailing space, so the spacing is the same in every language.
            Case "No. of Playlists: "
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Nb de listes de lecture: "
                    Case "German"
                        getLangBox = "Anzahl der Playlists: "
                    Case Else
                        getLangBox = strText
                End Select

            Case "Create Date"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Date de création"
                    Case "German"
                        getLangBox = "Erstellungsdatum"
                    Case Else
                        getLangBox = strText
                End Select

            Case "Modified"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Modifié"
                    Case "German"
                        getLangBox = "Geändert"
                    Case Else
                        getLangBox = strText
                End Select

            ' Only French has an entry here, so German and any other language return "Name"
            ' unchanged.
            Case "Name"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Nom"
                    Case Else
                        getLangBox = strText
                End Select
            ' "Show Log" and "Hide Log" are separate keys, each with its own French and German
            ' text. The text for the state that is shown depends only on which key is passed in.
            Case "Show Log"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Montrer l'historique"
                    Case "German"
                        getLangBox = "Log anzeigen"
                    Case Else
                        getLangBox = strText
                End Select
            Case "Hide Log"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Cacher l'historique"
                    Case "German"
                        getLangBox = "Log ausblenden"
                    Case Else
                        getLangBox = strText
                End Select
            ' Only French is listed, so German users see the English text "Import completed".
            Case "Import completed"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        getLangBox = "Importation complète"
                    Case Else
                        getLangBox = strText
                End Select
            ' Unknown keys return strText, so a key with a typing mistake shows up as untranslated
            ' English rather than causing an error.
            Case Else
                getLangBox = strText
        End Select

    End Function

End Module
