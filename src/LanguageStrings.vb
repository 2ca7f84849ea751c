' Translates fixed English interface phrases into French or German for the current user, and hands
' the English back whenever no translation applies. One lookup function first matches the exact
' English phrase, and only then reads the language setting held on AFmodule.CurrentUser. Callers
' pass the same literal they would otherwise display and show whatever comes back. Phrases with no
' entry, and languages other than "French" or "German", both pass through unchanged, so any string
' can be wrapped without checking first. The Partial keyword lets other declarations of
' LanguageStrings add members to this same module.
Partial Module LanguageStrings

    ''' <summary>
    ''' Returns the translation of strtext, or strtext itself. The outer Select picks the phrase and
    ''' the inner Select picks the language. To add a phrase, add a new outer Case with its own
    ''' French, German and Else branches. To add a language, add an inner Case to every block that
    ''' should support it. For example, getLangString("Cancel") gives "Abbrechen" when UserLanguage
    ''' is "German" and "Cancel" when it is "English".
    ''' </summary>
    Public Function getLangString(strtext As String) As String
        ' Every path below assigns retstring, because each inner Select ends in Case Else and so
        ' does the outer one. The Return therefore never sees an unassigned value.
        Dim retstring As String

        ' Keys are compared as whole strings, including leading and trailing spaces and
        ' punctuation, so the caller's literal must match a Case text exactly. "Page No:" without
        ' the space before the colon would fall to the final Case Else and come back untranslated.
        ' A Nothing argument matches no Case here and is returned as it came.
        Select Case strtext
            ' The language is read only after a phrase has matched, so an unknown phrase returns
            ' without touching AFmodule.CurrentUser at all. A matched phrase reads UserLanguage
            ' afresh on every call, so a change of language shows on the next lookup with no cache
            ' to clear.
            Case "Author"
                ' The inner comparison uses the exact names "French" and "German". Any other
                ' value, such as "English", takes Case Else and returns the English key unchanged.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Auteur"
                    Case "German"
                        retstring = "Autor"
                    Case Else
                        retstring = strtext
                End Select
            ' The leading space is kept in every language, so the result can be appended straight
            ' onto a title. For example, "Song" & getLangString(" (DEFAULT TITLE)") gives "Song
            ' (Standardtitel)" for a German user.
            Case " (DEFAULT TITLE)"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = " (Titre par défaut)"
                    Case "German"
                        retstring = " (Standardtitel)"
                    Case Else
                        retstring = strtext
                End Select
            ' None of the three results ends in a space, so any spacing before the text that
            ' follows is up to the caller.
            Case "Start using"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Usage de"
                    Case "German"
                        retstring = "Starten Sie mit"
                    Case Else
                        retstring = strtext
                End Select
            ' The French wording "Tous les chants" is repeated inside the "Cannot remove from All
            ' Songs" entry below. If one of them is changed, the other should be checked so the
            ' two labels still match on screen.
            Case "All Songs"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Tous les chants"
                    Case "German"
                        retstring = "Alle Songs"
                    Case Else
                        retstring = strtext
                End Select
            Case "Open all Songs"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ouvrir tous les titres"
                    Case "German"
                        retstring = "Öffnen Sie alle Songs"
                    Case Else
                        retstring = strtext
                End Select
            ' This message names the "All Songs" list by the same French and German words that the
            ' "All Songs" entry returns, so the message and the list label read alike.
            Case "Cannot remove from All Songs"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ne peut pas supprimer de Tous les chants"
                    Case "German"
                        retstring = "Kann nicht von allen Songs entfernen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Welcome to"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Bienvenue à"
                    Case "German"
                        retstring = "Willkommen bei"
                    Case Else
                        retstring = strtext
                End Select
            ' Both keys share one set of results: either one gives "Fini" in French and "Fertig"
            ' in German. With any other language, each key returns its own English text, so
            ' "Packing completed" stays "Packing completed".
            Case "Finished", "Packing completed"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Fini"
                    Case "German"
                        retstring = "Fertig"
                    Case Else
                        retstring = strtext
                End Select
            Case "Add title"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ajouter un titre"
                    Case "German"
                        retstring = "Titel hinzufügen"
                    Case Else
                        retstring = strtext
                End Select
            Case "New Playlist"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Nouvelle liste de lecture"
                    Case "German"
                        retstring = "Neue Playlist"
                    Case Else
                        retstring = strtext
                End Select
            ' The whole key, parentheses included, must be passed exactly. The translations keep
            ' the parenthesised hint, so they will be about as long as the English on whatever
            ' control shows them.
            Case "Edit Titles (select to make Default)"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Éditer des titres (sélectionner pour standardiser)"
                    Case "German"
                        retstring = "Titel bearbeiten (den Standardtitel wählen)"
                    Case Else
                        retstring = strtext
                End Select
            Case "Delete title"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Effacer le titre"
                    Case "German"
                        retstring = "Titel löschen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Edit authors/composers"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Éditer les auteurs/compositeurs"
                    Case "German"
                        retstring = "Autor/Komponist bearbeiten"
                    Case Else
                        retstring = strtext
                End Select
            Case "Add author"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ajouter un auteur"
                    Case "German"
                        retstring = "Autor hinzufügen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Delete author"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Effacer un auteur"
                    Case "German"
                        retstring = "Autor löschen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Edit categories"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Éditer les catégories"
                    Case "German"
                        retstring = "Kategorien bearbeiten"
                    Case Else
                        retstring = strtext
                End Select
            Case "Add category"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ajouter une catégorie"
                    Case "German"
                        retstring = "Kategorie hinzufügen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Delete category"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Effacer une catégorie"
                    Case "German"
                        retstring = "Kategorie löschen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Edit Libraries"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Éditer les bibliothèques"
                    Case "German"
                        retstring = "Bibliotheken bearbeiten"
                    Case Else
                        retstring = strtext
                End Select
            Case "Add to Library"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ajouter à la bibliothèque"
                    Case "German"
                        retstring = "Zur Bibliothek hinzufügen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Remove from Library"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Effacer de la bibliothèque"
                    Case "German"
                        retstring = "Aus Bibliothek entfernen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Edit Bible references"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Éditer les références bibliques"
                    Case "German"
                        retstring = "Bibel Referenzen bearbeiten"
                    Case Else
                        retstring = strtext
                End Select
            Case "Add reference"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ajouter une référence"
                    Case "German"
                        retstring = "Referenz hinzufügen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Delete reference"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Effacer une référence"
                    Case "German"
                        retstring = "Referenz löschen"
                    Case Else
                        retstring = strtext
                End Select
            ' Only a French branch exists here. With UserLanguage "German", this key reaches Case
            ' Else and returns "Link name: " unchanged, just as for an unknown language. The
            ' French result keeps the trailing space after the colon, so a value can follow
            ' directly.
            Case "Link name: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Nom du lien: "
                    Case Else
                        retstring = strtext
                End Select
            ' As with the link name, German gets no translation and falls through to the English
            ' key. The French result keeps the trailing ": " for an appended value.
            Case "Link URL: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "URL du lien: "
                    Case Else
                        retstring = strtext
                End Select
            Case "Edit web links"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Éditer un lien internet"
                    Case "German"
                        retstring = "Weblinks bearbeiten"
                    Case Else
                        retstring = strtext
                End Select
            Case "Add link"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ajouter un lien"
                    Case "German"
                        retstring = "Link hinzufügen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Remove link"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Effacer un lien"
                    Case "German"
                        retstring = "Link entfernen"
                    Case Else
                        retstring = strtext
                End Select
            ' French is the only language translated here. German and every other language return
            ' "Advanced Filter" as given.
            Case "Advanced Filter"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Filtre détaillé"
                    Case Else
                        retstring = strtext
                End Select
            ' Like the entry above, this one has no German branch, so German users see the English
            ' "Hide Filter".
            Case "Hide Filter"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Cacher le filtre"
                    Case Else
                        retstring = strtext
                End Select
            ' The key has a space before the colon, and the caller must match it exactly. The
            ' French and German results drop that space but keep the trailing one. For example,
            ' the German result & 3 gives "Seite Nr: 3".
            Case "Page No : "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "No. de page: "
                    Case "German"
                        retstring = "Seite Nr: "
                    Case Else
                        retstring = strtext
                End Select
            ' This label and the three that follow each end in ": " in every language, so a size
            ' or count can be concatenated straight after the returned text.
            Case "Total used storage: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Mémoire totale utilisée: "
                    Case "German"
                        retstring = "Benutzter Speicher total: "
                    Case Else
                        retstring = strtext
                End Select
            Case "No.of used files: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "No.de fichiers utilisés: "
                    Case "German"
                        retstring = "Anzahl verwendeter Dateien: "
                    Case Else
                        retstring = strtext
                End Select
            Case "Total unused file size: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Taille totale des fichiers inutilisés: "
                    Case "German"
                        retstring = "nicht verwendete Dateigröße total: "
                    Case Else
                        retstring = strtext
                End Select
            Case "No.of unused files: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "No.de fichiers inutilisés: "
                    Case "German"
                        retstring = "Anzahl nicht verwendeter Dateien: "
                    Case Else
                        retstring = strtext
                End Select
            ' This long sentence is looked up character for character. Any change to the English
            ' wording at the call site needs the same change to this Case, or the lookup misses
            ' and the English text is shown.
            Case "These files are currently not used by VeldaRa, possibly due to deleting songs. You may recover disc space by deleting unused files."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ces fichiers ne sont pas actuellement utilisés par VeldaRa, probablement dû à l'effacement de chants. Vous pouvez regagner de l'espace de mémoire en effaçant les fichiers inutilisés."
                    Case "German"
                        retstring = "Diese Dateien werden aktuell von VeldaRa nicht verwendet, möglicherweise wurden die Songs gelöscht. Wenn nicht verwendete Dateien gelöscht werden wird Speicherplatz freigestellt."
                    Case Else
                        retstring = strtext
                End Select
            Case "Cancel"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Annuler"
                    Case "German"
                        retstring = "Abbrechen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Download cancelled"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Téléchargement annulé"
                    Case "German"
                        retstring = "Download abgebrochen"
                    Case Else
                        retstring = strtext
                End Select
            ' The German result is identical to the key. "Downloading" below also gives "Download"
            ' in German, so German shows the same word for both keys, while French separates
            ' "Télécharger" from "Téléchargement".
            Case "Download"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Télécharger"
                    Case "German"
                        retstring = "Download"
                    Case Else
                        retstring = strtext
                End Select
            Case "Download Complete"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Téléchargement achevé"
                    Case "German"
                        retstring = "Download vollständig"
                    Case Else
                        retstring = strtext
                End Select
            Case "Close"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Fermer"
                    Case "German"
                        retstring = "Schließen"
                    Case Else
                        retstring = strtext
                End Select
            Case "Install update"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Installer la mise à jour"
                    Case "German"
                        retstring = "Update Installieren"
                    Case Else
                        retstring = strtext
                End Select
            ' This key and the next one differ only in the application name they mention. Each has
            ' its own translations, which repeat that name, so the caller's choice of key decides
            ' which name appears in every language.
            Case "If you click 'Install update' MibeVel will close and the installation will begin."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Si vous appuyer sur 'Installer la mise à jour' MibeVel fermera et l'installation commencera."
                    Case "German"
                        retstring = "Wenn Sie 'Update Installieren' anklicken wird MibeVel geschlossen und die Installation beginnt"
                    Case Else
                        retstring = strtext
                End Select
            Case "If you click 'Install update' VeldaRa Essentials will close and the installation will begin."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Si vous appuyer sur 'Installer la mise à jour' VeldaRa Essentials fermera et l'installation commencera."
                    Case "German"
                        retstring = "Wenn Sie 'Update Installieren' anklicken wird VeldaRa Essentials geschlossen und die Installation beginnt"
                    Case Else
                        retstring = strtext
                End Select
            ' The results keep their own capitalisation rather than the key's: French gives "Ou"
            ' in mixed case and German gives "ODER" in capitals.
            Case "OR"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Ou"
                    Case "German"
                        retstring = "ODER"
                    Case Else
                        retstring = strtext
                End Select
            Case "You can install the update later."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Vous pouvez installer la mise à jour plus tard."
                    Case "German"
                        retstring = "Sie können das Update später installieren."
                    Case Else
                        retstring = strtext
                End Select
            Case "Location of update:"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Emplacement de la mise à jour:"
                    Case "German"
                        retstring = "Speicherort des Updates:"
                    Case Else
                        retstring = strtext
                End Select
            ' Every result begins with ".msi", so whatever the caller puts in front joins it
            ' directly with no space between.
            Case ".msi is already downloaded"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = ".msi est déjà téléchargé"
                    Case "German"
                        retstring = ".msi ist bereits heruntergeladen"
                    Case Else
                        retstring = strtext
                End Select
            ' The spacing before the ellipsis is not uniform: the English and French texts put a
            ' space before "...", while the German "Download, Bitte warten..." has none.
            Case "Downloading, please wait ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Le téléchargement, attendez svp ..."
                    Case "German"
                        retstring = "Download, Bitte warten..."
                    Case Else
                        retstring = strtext
                End Select
            ' For German this returns the same text as the "Download" key, so the two cannot be
            ' told apart from the result alone.
            Case "Downloading"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Téléchargement"
                    Case "German"
                        retstring = "Download"
                    Case Else
                        retstring = strtext
                End Select
            Case "Loading, please wait ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Chargement, attendez svp ..."
                    Case "German"
                        retstring = "Laden, bitte warten ..."
                    Case Else
                        retstring = strtext
                End Select
            Case "Select alternative location"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Sélectionner un emplacement alternatif"
                    Case "German"
                        retstring = "Wählen Sie einen anderen Ort"
                    Case Else
                        retstring = strtext
                End Select
            Case "Select location"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Sélectionner l'emplacement"
                    Case "German"
                        retstring = "Wählen Sie einen Ort"
                    Case Else
                        retstring = strtext
                End Select
            ' The results of "Yes" and "No" are display text only. Code that compares the returned
            ' text with "Yes" or "No" would fail for French and German users, so decisions should
            ' be made on the key or on the control, not on the translated string.
            Case "Yes"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Oui"
                    Case "German"
                        retstring = "Ja"
                    Case Else
                        retstring = strtext
                End Select
            ' Like "Yes" above, the French and German results here differ from the key, so the
            ' returned value is not fit for string comparison.
            Case "No"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Non"
                    Case "German"
                        retstring = "Nein"
                    Case Else
                        retstring = strtext
                End Select
            Case "Use PDF embedded title"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Utiliser le titre PDF incorporé"
                    Case "German"
                        retstring = "Verwende eingebetteten PDF Titel"
                    Case Else
                        retstring = strtext
                End Select
            ' Both capitalisations are listed in one Case, so either spelling gives "Mineur" or
            ' "Moll". Under Case Else, though, each comes back in its own capitalisation, so
            ' "minor" stays lower case for other languages.
            Case "Minor", "minor"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Mineur"
                    Case "German"
                        retstring = "Moll"
                    Case Else
                        retstring = strtext
                End Select
            ' "Next" follows the same pattern: French "Après", German "Nächstes", anything else
            ' the English key.
            Case "Next"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        retstring = "Après"
                    Case "German"
                        retstring = "Nächstes"
                    Case Else
                        retstring = strtext
                End Select
            ' An unmatched phrase is returned unchanged whatever the user's language. For example,
            ' "Save" comes back as "Save" even for a French user, because no Case lists it.
            Case Else
                retstring = strtext
        End Select
        ' This single exit returns either the translation chosen above or the original strtext.
        Return retstring
    End Function

End Module
