' Translates the program's English annotation messages into French or German for the current user.
' getAnnotMessage takes the exact English text as its lookup key, finds the matching Case, and
' then picks a translation by comparing CurrentUser.UserLanguage against "French" and "German".
' The English text passed in is also the fallback result, so the call always yields something
' displayable. This happens when the key is unknown, or when the language has no entry for that
' key. Because the module is declared Partial, its members may be spread over several source files
' that all form one LanguageStrings module.
Partial Module LanguageStrings

    ''' <summary>
    ''' The result comes from two nested Select Case statements: the outer one on the message text,
    ''' the inner one on the user's language. The key has to match a Case label exactly, including
    ''' wording, punctuation and surrounding spaces; any other text reaches Case Else and comes back
    ''' unchanged. For example, "Save annotations" gives "Enregistrer les annotations" for a French
    ''' user. For a user whose language is "English", no inner Case matches, so control leaves both
    ''' Select blocks and the last line returns "Save annotations".
    ''' </summary>
    Public Function getAnnotMessage(ByVal strText As String) As String

        Select Case strText

            Case "Save annotations"

                ' None of the inner Select blocks has a Case Else, so a language other than the
                ' two listed does not return here. It drops through to the final Return strText
                ' after the outer Select.
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Enregistrer les annotations"
                    Case "German"
                        Return "Anmerkungen sichern"
                End Select

            ' The full two-sentence warning is a single key, so callers must pass the whole
            ' sentence pair verbatim to get a translation. Passing only the first sentence falls
            ' through to Case Else and returns it untranslated.
            Case "You have no annotations. If you continue to save then all previous annotations for this page will be permanently deleted."

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous n'avez pas d'annotations. Si vous continuez d'enregistrer toutes les précédentes annotations de cette page seront effacées définitivement."
                    Case "German"
                        Return "Sie haben keine Anmerkungen. Wenn sie mit dem Speichern fortfahren werden alle vorher gemachten Anmerkungen für immer gelöscht sein."
                End Select

            Case "Confirm save"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer l'enregistrement"
                    Case "German"
                        Return "Speichern bestätigen"
                End Select

            Case "Remove all annotations from this page?"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Effacer toutes les annotations de cette page?"
                    Case "German"
                        Return "Alle Anmerkungen von dieser Seite löschen?"
                End Select

            Case "Nothing to delete"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Rien à supprimer"
                    Case "German"
                        Return "Nichts zum Löschen vorhanden"
                End Select

            Case "Confirm delete"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer suppression"
                    Case "German"
                        Return "Löschen bestätigen"
                End Select

            Case "No annotations"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'annotations"
                    Case "German"
                        Return "Keine Anmerkungen"
                End Select

            ' The key ends with "!", while the similar key further down has no punctuation. Each
            ' has its own entry, so a caller must use the exact form it wants translated.
            Case "Cannot burn annotations to chord sheets!"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas graver les annotations aux tablatures !"
                    Case "German"
                        Return "Kann auf Akkord-Seiten keine Anmerkungen fix integrieren!"
                End Select

            Case "You can only burn to 'Sheet Music'"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous ne pouvez graver que vers 'Partition'"
                    Case "German"
                        Return "Sie können das nur bei Musiknoten fix integrieren"
                End Select

            Case "Create your chords as sheet music images if you wish to burn annotations, or use Performance Notes"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Créer vos accords en tant que images de partition si vous souhaitez graver les annotations, ou utiliser Commentaires sur la partition"
                    Case "German"
                        Return "Wenn Sie Anmerkungen integrieren wollen dann kreieren Sie ihre Akkord-Seiten als Musiknoten-Image oder verwenden Sie die Aufführungs-Notizen"
                End Select

            Case "Cannot burn to chords"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas graver aux tablatures"
                    Case "German"
                        Return "Kann auf Akkord-Seiten keine Anmerkungen fix integrieren"
                End Select

            Case "No annotations on this page!"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'annotations sur cette page !"
                    Case "German"
                        Return "Keine Anmerkungen auf dieser Seite!"
                End Select

            Case "No annotations to burn"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'annotations à graver"
                    Case "German"
                        Return "Keine Anmerkungen zum integrieren"
                End Select

            Case "Are you sure you want to burn the annotations to this page?"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr de vouloir graver les annotations sur cette page?"
                    Case "German"
                        Return "Sind sie sicher, dass Sie diese Anmerkungen auf der Seite fix integrieren wollen?"
                End Select

            Case "This cannot be undone, and you will be unable to edit these annotations."

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas être défait, et vous serez incapable d'éditer ces annotations."
                    Case "German"
                        Return "Das kann nicht rückgängig gemacht werden und sie können diese Anmerkungen auch nicht mehr bearbeiten."
                End Select

            ' The trailing comma is part of the key, and both translations keep it. The comma must
            ' appear in the argument for this Case to match.
            Case "NOTE: It is not advisable to burn annotations if the colour settings in sheet music are changed,"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "REMARQUE: Il est déconseillé de graver les annotations si les réglages de couleur de la partition sont modifiés,"
                    Case "German"
                        Return "Achtung: Es ist nicht ratsam Anmerkungen anzubringen wenn die Farbeinstellungen der Musiknoten geändert wurden,"
                End Select

            Case "You may get unexpected results!"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Il est possible que vous obtenez des résultats inattendu !"
                    Case "German"
                        Return "Sie können unerwartete Resultate erhalten!"
                End Select

            ' Only a French entry exists for this key. A German user gets the English text back
            ' through the final Return, not a German translation.
            Case "Confirm burn annotations"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer graver les annotations"
                End Select

            Case "The burned image has not been saved"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "L'image gravée n'a pas été enregistré"
                    Case "German"
                        Return "Das Image mit den Anmerkungen wurde nicht gespeichert"
                End Select

            ' Two keys share one pair of translations; either one gives "Enregistrement échoué"
            ' for French. For a user with neither language, the input is returned unchanged. So
            ' "CannotSave" comes back as the literal "CannotSave", while "Save failed" comes back
            ' as readable English.
            Case "Save failed", "CannotSave"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Enregistrement échoué"
                    Case "German"
                        Return "Speichern fehlgeschlagen"
                End Select

            Case "Failed to burn annotation"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Échouer de graver l'annotation"
                    Case "German"
                        Return "Die Integration der Anmerkungen ist fehlgeschlagen"
                End Select

            Case "Annotations deleted"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Annotations effacer"
                    Case "German"
                        Return "Anmerkungen löschen"
                End Select

            ' As with the burn confirmation title, only French is handled here. German and every
            ' other language receive "Saved".
            Case "Saved"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Sauvegardées"
                End Select

            Case "Could not save annotations"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Incapable d'enregistrer les annotations"
                    Case "German"
                        Return "Konnte Anmerkungen nicht speichern"
                End Select

            ' Both translations keep the message free of trailing punctuation, in line with the
            ' English key.
            Case "Annotations not saved"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Annotations pas enregistré"
                    Case "German"
                        Return "Anmerkungen nicht gespeichert"
                End Select
            Case "Nothing to save!"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Rien à enregistrer !"
                    Case "German"
                        Return "Nichts zum Speichern vorhanden!"
                End Select

            Case "No annotations to save"

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'annotations à enregistrer"
                    Case "German"
                        Return "Keine Anmerkungen zum abspeichern"
                End Select

            ' The trailing space is part of both the key and each translation, so the pieces can
            ' be concatenated around a value without extra spacing. For example, "Page " & "3" & "
            ' has failed to display. Check that the file exists." becomes "Die Seite 3 kann nicht
            ' angezeigt werden. Überprüfen Sie ob die Datei existiert." when each piece is
            ' translated for a German user.
            Case "Page "

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "La page "
                    Case "German"
                        Return "Die Seite "
                End Select

            ' The leading space is kept in every translation so this fragment joins cleanly after
            ' a preceding value. Trimming the key here or at the call site would stop the match
            ' and return the English text.
            Case " has failed to display. Check that the file exists."

                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return " a échoué de s'afficher. Vérifiez que le fichier existe."
                    Case "German"
                        Return " kann nicht angezeigt werden. Überprüfen Sie ob die Datei existiert."
                End Select

            ' Any text not listed, including an empty string, is returned exactly as passed.
            ' Callers can therefore route every message through this function without checking
            ' whether a translation exists.
            Case Else
                Return strText

        End Select

        ' Reached only when a key matched but its inner Select found no language entry. Returning
        ' the original English keeps the result non-empty for untranslated languages.
        Return strText

    End Function

End Module
