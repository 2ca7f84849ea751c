' Turns fixed English interface messages into French or German text for the current user, and
' gives the English back in every other case. The function takes the exact English wording a
' caller would otherwise show and finds it in one outer Select Case. It then reads the user's
' language setting in an inner Select Case and returns a translated literal. A key with no entry
' for the current language, and any text that matches no key, comes back unchanged, so callers can
' pass every message through here and join the results. Many keys are fragments with leading or
' trailing spaces that callers join with their own values, so the spacing in each key and each
' translation matters.
Partial Module LanguageStrings

    ''' <summary>
    ''' Translates one English interface message by exact match on its full text, including
    ''' punctuation, capitals and any leading or trailing spaces. The language is read from
    ''' AFmodule.CurrentUser.UserLanguage on every call, so a change of language applies to the next
    ''' call with no cache to reset. Only the values "French" and "German" select a translation; any
    ''' other value gives back the English text.
    ''' </summary>
    Public Function getLangMessage(ByVal strText As String) As String
        ' VB runs only the first Case that matches, so if an English key is listed twice, the
        ' later entry is never reached. A new message needs its own Case holding an inner Select
        ' for each language it supports.
        Select Case strText
            ' The key ends with a full stop, so a caller that passes the same sentence without it
            ' matches no Case, reaches Case Else, and gets English for every language. Each key is
            ' compared with the whole argument. A key never matches the start or any other part of
            ' a longer message, so every sentence a caller shows needs its own entry here.
            Case "Once the update is complete you will need to restart VeldaRa."
                ' On a match each inner Select returns straight out of the function. There is no
                ' Case Else inside, so a language without an entry falls through to the final
                ' Return, which gives the English text.
                Select Case AFmodule.CurrentUser.UserLanguage
                    ' UserLanguage is compared with these exact words. A stored value spelled any
                    ' other way selects neither branch, and the final Return after the outer
                    ' Select gives the English text.
                    Case "French"
                        Return "Une fois que la mise à jour est achevée, vous devez redémarrer VeldaRa."
                    Case "German"
                        ' Each branch returns a fixed string literal, so a given key and language
                        ' always give the same text. Nothing is formatted, trimmed or stored
                        ' between calls.
                        Return "Nach Fertigstellung des Updates muss VeldaRa neu gestartet werden."
                End Select
            ' Only French is listed, so German falls back to the English text.
            Case "Update PM Pro"
                ' The language property is read here only after the outer Case has matched. An
                ' unknown key returns through Case Else without touching the user's language. The
                ' inner test expression is evaluated once, however many branches follow it.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "La mise à jour de PM Pro"
                End Select
            ' Like the entry above, this one has only a French branch. To support German, add a
            ' Case "German" with its Return inside this inner Select. No other part of the
            ' function needs to change, because the final Return already covers languages that are
            ' not listed.
            Case "Update PM Essentials"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "La mise à jour de PM Essentials"
                End Select
            ' This key has no closing full stop, unlike the first entry. The caller's text must
            ' end exactly after the last word, or the message stays in English for every user.
            Case "This feature is coming soon, watch for free updates"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Cette caractéristique sera bientôt disponible, veillez sur les mises à jour gratuites"
                    Case "German"
                        Return "Diese Funktion kommt demnächst, schauen Sie nach, ob freie Updates verfügbar sine"
                End Select
            ' This short label is a separate key from the longer sentence above. Matching is on
            ' the whole string, so the sentence never returns this translation and this label
            ' never returns the sentence's translation.
            Case "Coming soon"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Prochainement"
                    Case "German"
                        Return "Kommt demnächst"
                End Select
            ' This key and the next one both describe PDF import. They differ from the fourth word
            ' onward, so a caller passing one cannot be given the other's translation. Both have
            ' French and German branches.
            Case "This section is for adding many songs from a folder of PDF files."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Cette partie est pour ajouter plusieurs chants à partir d'un dossier contenant des fichiers PDF."
                    Case "German"
                        Return "In diesem Bereich können viele Songs aus einem PDF Folder hinzugefügt werden"
                End Select
            ' The key contains "pdf" in lower case while the entry above writes "PDF". Each key
            ' must be passed with its own spelling. The translations here write PDF in capitals.
            Case "This section is for adding more than one song from a pdf file which contains many songs."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Cette partie est pour ajouter plus d'un chant à partir d'un fichier PDF contenant plusieurs chants."
                    Case "German"
                        Return "In diesem Bereich können Sie mehr als einen Song aus einem PDF, das viele Songs beinhaltet, importieren"
                End Select
            ' Two English messages share one translation, so the French and German wording has to
            ' suit both prompts. Changing it here changes both.
            Case "Are you sure you want to do this?", "Are you sure you want to cancel the import?"
                ' Both English prompts reach this one inner Select. For example, a French user
                ' passing either confirmation text gets the identical French question, so the
                ' caller cannot tell from the result which prompt was asked.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effectuer cette action?"
                    Case "German"
                        Return "Sind sie sicher, dass Sie das tun möchten?"
                End Select
            ' The button names in the key sit in single quotes. These need no escaping in a VB
            ' literal, so the key is written as it will appear. The French text keeps single
            ' quotes around its own button names.
            Case "If you just want to import one song then press 'No', go to 'New Song' and import chord sheet or sheet music"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Si vous voulez tout juste importer un chant appuyant 'Non', allez à 'Nouveau Chant' et importez la tablature ou les partitions"
                    Case "German"
                        ' A doubled quote inside a VB string literal produces one quotation mark,
                        ' so the German text shows NEIN and the button name in double quotes.
                        Return "Wenn sie nur einen Song importieren möchten, pressen Sie ""NEIN"". Gehen Sie zu ""Neuer Song"" und importieren Sie Noten oder Akkordnoten"
                End Select
            ' Only French is listed, so a German user sees the English word.
            Case "Confirm"
                ' There is no German branch here, so for a German user this inner Select ends
                ' without returning. Control then reaches the final Return, which gives back
                ' "Confirm".
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer"
                End Select
            ' The key carries a supplier name in the middle of the sentence, and both translations
            ' keep that name word for word. If the wording changes in the caller, the key must
            ' change with it, or the message falls back to English.
            Case "Error loading songs, contact Evsator Software or close down and try again."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur pendant le chargement des chants, contacter Evsator Software ou fermer et réessayer."
                    Case "German"
                        Return "Fehler beim Laden des Songs, kontaktieren Sie Evsator Software oder schließen Sie das Fenster und versuchen es erneut"
                End Select
            ' "Error" is a key of its own. It does not match "Error loading", "Error: " or "Error
            ' opening ", which are separate entries further down, because the whole argument must
            ' equal the key. For example, passing "Error: " skips this Case and lands on its own
            ' entry with the colon and space.
            Case "Error"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur"
                    Case "German"
                        Return "Fehler"
                End Select
            ' Both English wordings map to the same French text, and both fall back to English for
            ' German.
            Case "Error loading picture", "Error loading image"
                ' Either English wording reaches this inner Select. For a French user both give
                ' the same text, and for German both fall back to whichever English wording the
                ' caller passed.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur pendant le chargement de l'image"
                End Select
            ' This caption has only a French branch. A German user calling with it gets the
            ' English caption unchanged through the final Return.
            Case "Close VeldaRa"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Fermer VeldaRa"
                End Select
            ' This is a full question that ends with a question mark. It is a separate key from
            ' the caption above, so a dialog showing both translates each one with its own call.
            Case "Are you sure you want to close VeldaRa?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez fermer VeldaRa?"
                    Case "German"
                        Return "Sind Sie sicher, dass Sie VeldaRa schließen wollen?"
                End Select
            ' The slash in the key is an ordinary character, and both translations keep a slash
            ' between their two verbs. The full stop at the end is part of the key.
            Case "You will lose unsaved changes in Add/Edit song."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous allez perdre les modifications pas encore sauvegardées dans Ajouter/Éditer un chant."
                    Case "German"
                        Return "Sie werden ungesicherte Änderungen in Song hinzufügen/ändern verlieren"
                End Select
            ' Only French is listed. German users see the English caption through the final
            ' Return.
            Case "Confirm close"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer fermer"
                End Select
            ' The French result is a single verb with no noun, while German keeps both words. The
            ' returned text can therefore be shorter or longer than the English, and a caller that
            ' sizes a control to the English label gets a different width.
            Case "Select Song"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Sélectionner"
                    Case "German"
                        Return "Song Auswählen"
                End Select
            ' This sentence and the next are separate keys. A caller that shows them together has
            ' to translate each one and join the two results itself.
            Case "The Select Song window will be closed before performing this operation."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "La fenêtre Sélectionner un Chant se fermera avant d'effectuer cette opération."
                    Case "German"
                        Return "Das Song Auswählen Fenster wird geschlossen bevor Sie diese Operation ausführen können"
                End Select
            ' The key and the French keep the final full stop, while the German text ends without
            ' one.
            Case "Press OK to let VeldaRa close the window."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Appuyer sur OK pour laisser VeldaRa fermer la fenêtre."
                    Case "German"
                        Return "OK drücken um VeldaRa das Fenster schließen zu lassen"
                End Select
            ' The French translation ends with a full stop that the key does not have, and the
            ' German has none. So the punctuation of the result depends on the language.
            Case "Close Active windows"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Fermer les fenêtres actives."
                    Case "German"
                        Return "Aktive Fenster schließen"
                End Select
            ' The key has no closing punctuation. A caller that adds a full stop no longer matches
            ' and gets English.
            Case "The current display does not allow this action"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "L'affichage actuel ne permet pas cette action"
                    Case "German"
                        Return "In der aktuellen Anzeige ist diese Aktion nicht gestattet"
                End Select
            ' "Error loading" on its own lands here. The longer "Error loading songs...", "Error
            ' loading picture" and "Error loading image" keys above each match only their full
            ' text. Passing any of them never returns this shorter translation.
            Case "Error loading"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur de chargement"
                    Case "German"
                        Return "Fehler beim Laden"
                End Select
            ' This is a two-word key with both languages. It matches only when the caller passes
            ' exactly these words and nothing else.
            Case "Cannot import"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas importer"
                    Case "German"
                        Return "Importieren nicht möglich"
                End Select
            ' The space before the three dots is part of the key. "Please wait..." with no space
            ' matches nothing and comes back in English. All three versions keep the space and the
            ' dots.
            Case "Please wait ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Attendez svp ..."
                    Case "German"
                        Return "Bitte warten ..."
                End Select
            ' The key ends with a colon so that error details can follow. The translations keep
            ' the colon at the end.
            Case "Registration has failed with an error:"
                ' The French keeps the final colon, while the German text ends with a colon too. A
                ' detail appended by the caller therefore follows a colon in both languages.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "L'inscription a échoué à cause d'une erreur:"
                    Case "German"
                        Return "Die Registrierung konnte wegen eines Fehlers nicht durchgeführt werden:"
                End Select
            ' This key is distinct from the colon form above: it ends with a full stop and takes
            ' no appended detail. Only French is listed, so German falls back to English.
            Case "Registration has failed."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "L'inscription a échoué."
                End Select
            ' This is a short heading-style key, separate from the two sentences above. It is
            ' matched only when passed exactly as written.
            Case "Registration failure"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Échec de l'inscription"
                    Case "German"
                        Return "Registrierung fehlgeschlagen"
                End Select
            ' The key is the first part of a sentence that ends in "or", and the rest comes from
            ' the caller. The translations keep that open ending so the sentence can continue.
            Case "Please make sure you use a valid email address or"
                ' Both translations end on their word for "or" with no trailing space. The
                ' caller's continuation must supply its own leading space, exactly as it does with
                ' the English key.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vérifiez bien d'utiliser une adresse email valide ou"
                    Case "German"
                        Return "Bitte vergewissern Sie sich dass Sie eine gültige eMail Adresse verwenden oder"
                End Select
            ' The key has no closing full stop, so the caller's text must end right after the last
            ' word. The German translation ends with an extra word and a full stop, so its result
            ' carries punctuation that the English and French do not.
            Case "MibeVel has been successfully registered and activated. Please keep a note of your Product Key"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "MibeVel a été inscrit et activé avec succès. Veuillez prendre note de votre clé de produit"
                    Case "German"
                        Return "MibeVel wurde erfogreich registriert und aktiviert. Bitte verwahren Sie Ihren Produkt-Schlüssel sicher."
                End Select
            ' This short caption has both languages. It is a separate key from the longer
            ' registration sentence above it.
            Case "Successful activation"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Activation avec succès"
                    Case "German"
                        Return "Erfolgreiche Aktivierung"
                End Select
            ' "Successful Registration" here and "Registration successful" further down are
            ' different keys with their words in a different order. Both give the same French
            ' text, while each has its own German wording.
            Case "Successful Registration"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Inscription avec succès"
                    Case "German"
                        Return "Erfolgreiche Registrierung"
                End Select
            ' The key ends with a full stop, and both translations keep it. A caller passing the
            ' sentence without the stop gets English.
            Case "Thank you for registering VeldaRa Essentials."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Merci de vous enregistrer VeldaRa Essentials."
                    Case "German"
                        Return "Danke für die Registrierung VeldaRa Essentials."
                End Select
            ' Both languages are present. The French and the German each keep the closing full
            ' stop of the key.
            Case "If an update is available please download and install."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Si une mise à jour est disponible s'il vous plaît télécharger et installer."
                    Case "German"
                        Return "Wenn ein Update verfügbar ist downloaden und installieren."
                End Select
            ' Only French is listed, so for German the inner Select ends without a Return and the
            ' final line gives back the English sentence.
            Case "There has been a problem activating your Product Key. Please try again later."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Il avait un problème pendant l'activation de votre clé de produit. Essayer encore plus tard, svp."
                End Select
            ' Both languages are listed. This short caption is a separate key from the longer
            ' activation sentences around it.
            Case "Activation not successful"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Activation échoué"
                    Case "German"
                        Return "Aktivierung nicht erfolgreich"
                End Select
            ' The key has spaces around its hyphen, and both translations copy that spacing. The
            ' hyphen here is a plain one, unlike the dash in the longer licence message below.
            Case "Incorrect Product Key - please re-enter"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Clé de produit incorrecte - réessayer svp"
                    Case "German"
                        Return "Produkt-Schlüssel nicht korrekt - Bitte erneut eingeben"
                End Select
            ' "Invalid product key" writes the last two words in lower case, while nearby keys
            ' capitalise them. This is a separate key and is matched only in this exact form.
            Case "Invalid product key"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Clé de produit invalide"
                    Case "German"
                        Return "Ungültiger Produkt-Schlüssel"
                End Select
            ' The key contains a typographic dash, not a hyphen. The caller's text must use the
            ' same character, otherwise the English text comes back untranslated.
            Case "This Product Key has been used more times than is permitted by the Licence terms and conditions – contact activation@evsatorsoftware.co.uk or phone (+44) 1355 246832 with your Product Key and personal details for further information."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Cette clé de produit a été utilisé plus de fois que ce que permet les conditions de la License - contactez activation@support.example ou appelez le (+44) 1000000000 avec votre clé de produit et vos coordonnées personnels pour plus d'informations."
                    Case "German"
                        Return "Dieser Produkt-Schlüssel wurde öfters verwendet als es in den Lizenzbedingungen gestattet ist. Kontaktieren Sie activation@support.example oder rufen Sie uns unter (+44) 1000000000 an. Halten Sie den Produkt-Schlüssel und die persönlichen Details bereit um weitere Informationen zu erhalten"
                End Select
            ' The key ends with an exclamation mark, while the French translation ends with a full
            ' stop. The caller must still send the exclamation mark, because the match is made on
            ' the key, not on the result.
            Case "Please enter your Product Key!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "S'il vous plaît, entrez votre clé de produit."
                End Select
            ' Only French is listed, and it ends with a full stop rather than the key's
            ' exclamation mark. For German the English text comes back unchanged.
            Case "Please enter your full name or organisation!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "S'il vous plaît, entrez votre nom et/ou l'organisation."

                End Select
            ' The French text puts a space before the final exclamation mark, which the key does
            ' not have. The returned string is one character longer than a literal rendering would
            ' suggest.
            Case "Invalid email address!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Email invalide !"
                End Select

            ' Only French is listed. As in the entry above, the French keeps a space before its
            ' exclamation mark.
            Case "Email addresses do not match!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Adresses e-mail ne correspondent pas !"
                End Select

            ' Only French is listed. The French again has a space before the exclamation mark
            ' while the key has none.
            Case "You have successfully logged in to your VeldaRa Box account!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous êtes connecté avec succès à votre compte VeldaRa Box !"
                End Select

            ' This is a long sentence with both languages. A caller whose wording differs by any
            ' character, such as a missing comma after "validated", falls to Case Else and shows
            ' English.
            Case "When your Voucher Code is successfully validated, all the songs in the songbook will be placed in your VeldaRa Box account, ready for download to VeldaRa."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Dès que votre coupon sera validé, toutes les chants dans le songbook seront disponibles dans votre compte VeldaRa Box, prêtes à être téléchargé sur VeldaRa."
                    Case "German"
                        Return "Sobald ihr Gutschein-Code erfolgreich validiert ist werden alle Songs aus dem Songbook in Ihrer VeldaRa Box plaziert und stehen zum Download in VeldaRa bereit."
                End Select
            ' The key is two sentences in one string. Both translations are also two sentences, so
            ' the caller shows them as one block rather than splitting them.
            Case "Registration is successful. Please log in now to use your voucher code."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "L'inscription a marché. Veuillez vous connecter maintenant en utilisant le code de votre coupon."
                    Case "German"
                        Return "Registrierung erfolgreich. Bitte loggen Sie sich jetzt ein und verwenden Sie Ihren Gutschein-Code."
                End Select
            ' This key shares its French text with "Successful Registration" above. A French user
            ' cannot tell from the result which of the two English keys was passed.
            Case "Registration successful"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Inscription avec succès"
                    Case "German"
                        Return "Registrierung erfolgreich"
                End Select
            ' The key ends with a full stop, and both translations keep one. This completes the
            ' voucher success wording from the entries above.
            Case "All the songs in the songbook are now in your VeldaRa Box account, ready for download to VeldaRa."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Tous les chants dans le songbook sont maintenant disponibles dans votre compte VeldaRa Box, prêtes à être téléchargé sur VeldaRa."
                    Case "German"
                        Return "Alle Songs aus dem Songbook befinden sich jetzt auf Ihrem VeldaRa Box Konto. Sie können über VeldaRa heruntergeladen werden."
                End Select
            ' The key has no space before the exclamation mark. The French has one and the German
            ' has none, so the spacing of the result depends on the language.
            Case "Success! Your voucher code has been accepted."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Succès ! Votre coupon a été accepté."
                    Case "German"
                        Return "Erfolgreich! Ihr Gutschein Code wurde akzeptiert."
                End Select
            Case "Error applying voucher"
                ' Both languages are listed for this short caption. It is separate from the longer
                ' validation sentence after it.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur d'application coupon"
                    Case "German"
                        Return "Fehler bei der Anfrage des Gutscheins"
                End Select
            ' The key ends with a colon so that error details can follow.
            Case "Voucher validation has failed with an error:"
                ' The French result ends with a colon like the key, while the German text ends
                ' without one. Any detail appended after the German therefore follows straight
                ' after the last word.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "La validation du coupon a échoué à cause d'une erreur:"
                    Case "German"
                        Return "Die Gutschein-Validierung ist fehlgeschlagen"
                End Select
            ' Only French is listed. A German user gets the English caption.
            Case "Validation failure"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "La validation a échoué"
                End Select
            ' The key has two dots, not three, with a space on each side. Both translations keep
            ' that exact pattern, and a caller that passes three dots or drops a space matches
            ' nothing.
            Case "Cancellation pending .. please wait"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Annulation en attendant .. attendez svp"
                    Case "German"
                        Return "Stornierung noch nicht erledigt .. bitte warten"
                End Select
            ' "Stopped" is a one-word key, separate from "Import was stopped" and "Download
            ' stopped". Each needs its own exact match, and this one has only a French branch.
            Case "Stopped"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Arrêté"
                End Select
            ' A cancelled operation and a stopped import show the same translated message.
            Case "Operation was cancelled", "Import was stopped"
                ' Either English wording ends here. The two cases look the same in the
                ' translations, while English keeps them apart.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "L'opération a été annulé"
                    Case "German"
                        Return "Die Operation wurde abgebrochen"
                End Select
            ' The trailing space is part of both the key and the translation because text is
            ' appended right after it.
            Case "Checking for duplicates: "
                ' The French keeps the trailing space, so a count or name appended after it is
                ' spaced the same way in both languages.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vérification des copies: "
                End Select
            ' The trailing space lets a file or item name follow. The French keeps that space, and
            ' German falls back to the English words with the space intact.
            Case "Could not download "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible de télécharger "
                End Select
            ' "Cancelled ..." and "Cancelled" further down differ only by the space and dots. They
            ' are separate keys, each with its own French entry.
            Case "Cancelled ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Annulé ..."
                End Select
            ' The plain word without dots lands here. Passing "Cancelled ..." stops at the entry
            ' above instead, because the Cases are compared one by one in order.
            Case "Cancelled"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Annulé"
                End Select
            ' Only French is listed, and the French word chosen is the same as the one used for
            ' "Cancelled". German users see the English phrase.
            Case "Download stopped"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Téléchargement annulé"
                End Select
            ' The translation keeps both the leading and the trailing space so the phrase can sit
            ' between two values. For example, a title, this text and 3 read "Title -
            ' téléchargement Page 3" in French.
            Case " - downloading Page "
                ' Only French is listed. For German the phrase comes back in English with both its
                ' leading and trailing spaces.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return " - téléchargement Page "
                End Select
            ' A backslash in a VB string is a literal character, not an escape, so the key and
            ' both translations end in exactly one backslash. That lets a file name follow
            ' directly.
            Case "Error downloading: Annotations\"
                ' Only French is listed. A German user gets the English prefix, which still ends
                ' in the backslash, so the appended file name reads the same way.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur téléchargement: Annotations\"
                End Select
            ' The trailing space separates the colon from the song title that follows. For
            ' example, "Song added: " & title becomes "Chant ajouté: " & title.
            Case "Song added: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        ' Only French is listed. German falls back to the English prefix, with its
                        ' trailing space kept.
                        Return "Chant ajouté: "
                End Select
            ' The trailing space is kept for the same reason as the entry above.
            Case "Song updated: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        ' Only French is listed. For German the English prefix comes back with its
                        ' trailing space.
                        Return "Chant est mis à jour: "
                End Select
            ' The leading space lets this be appended straight after a name and still read as a
            ' separate clause.
            Case " - duplicate image not replaced"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        ' Only French is listed. For German the English fragment comes back with
                        ' its leading space, so the appended clause still reads apart from the
                        ' name.
                        Return " - image dupliquée pas remplacé"
                End Select
            ' The key ends with an exclamation mark, while the French ends with a full stop. Only
            ' French is listed.
            Case "Please select country!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "S'il vous plaît choisissez un pays."
                End Select
            ' The key has no closing punctuation, so the caller must pass it that way. Only French
            ' is listed.
            Case "Please acknowledge that you agree to the Terms and Conditions"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "S'il vous plaît reconnaissez que vous acceptez les conditions d'inscription"
                End Select
            ' The trailing space lets a file name be appended directly.
            Case "VeldaRa cannot find the file "
                ' The German text ends with its verb. A file name appended after it therefore
                ' comes after the verb, while in English and French the name follows the noun. The
                ' caller joins the parts in the same order for every language.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "VeldaRa ne localise pas le fichier "
                    Case "German"
                        Return "VeldaRa kann die Datei nicht finden "
                End Select
            ' This key is separate from the sentence above even when the two are shown together.
            ' Each is translated by its own call, and here both languages are present.
            Case "The file may have been moved or deleted"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Le fichier a été déplacé ou effacé"
                    Case "German"
                        Return "Die Datei wurde verschoben oder gelöscht"
                End Select
            ' The French result is a single word, while the key has two. Only French is listed.
            Case "Deletion completed"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Effacé"
                End Select
            ' The key includes its leading space, so the caller's literal must include that space
            ' to match.
            Case " files deleted."
                ' Only French is listed. For German the caller gets the English fragment, with its
                ' leading space kept.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Fichiers effacé"
                End Select
            ' This is a short caption with both languages. It is separate from the longer "cannot
            ' find the file" sentence above.
            Case "File not found"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Fichier pas trouvé"
                    Case "German"
                        Return "Datei nicht gefunden"
                End Select
            ' The key ends with a question mark, and both translations keep it. This lets the
            ' result be used as a yes/no prompt in every language.
            Case "Select alternative location?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Sélectionner un emplacement alternatif?"
                    Case "German"
                        Return "Wählen Sie einen anderen Ort?"
                End Select
            ' This key is distinct from "Browse for folder" further down. The trailing words and
            ' full stop make it a different string, so each must be passed whole.
            Case "Browse for folder which contains captured sheet music."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Trouver des fichiers qui contiennent des partitions saisies."
                    Case "German"
                        Return "Nach einem Ordner suchen der Musiknoten beinhalten."
                End Select
            ' The key ends with an exclamation mark. The French keeps a space before it, while the
            ' German does not.
            Case "Surname cannot be empty!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Le champs Nom ne peut pas être vide !"
                    Case "German"
                        Return "Vorname muss ausgefüllt sein!"
                End Select
            ' This is a short caption paired with the sentence above. Both languages are listed.
            Case "Surname missing"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Nom manquant"
                    Case "German"
                        Return "Vorname fehlt"
                End Select
            ' Several icon messages come in pairs, a sentence ending in "!" and a short phrase,
            ' such as this key and "No image selected". Each one is looked up on its own, so
            ' changing the wording of one pair member in the caller leaves the other still
            ' matching.
            Case "You must select an image for the icon!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous devez sélectionner une image comme icône !"
                    Case "German"
                        Return "Sie müssen für das Icon ein Bild auswählen!"
                End Select
            ' The German result names a different control label from the English and French. It
            ' matches the German translation of "Browse" near the end of this function, so the two
            ' must be kept in step if either changes.
            Case "Press the Browse button"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Appuyer le bouton Naviguer"
                    Case "German"
                        Return "Auf Datei klicken"
                End Select
            ' This short phrase pairs with the sentence above. Both languages are listed.
            Case "No image selected"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'image sélectionnée"
                    Case "German"
                        Return "Kein Bild ausgewählt"
                End Select
            ' The French keeps a space before the exclamation mark, while German does not.
            Case "You must give the icon a name!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous devez nommer l'icône !"
                    Case "German"
                        Return "Sie müssen dem Icon einen Namen geben!"
                End Select
            ' This is a short caption with both languages. It pairs with the sentence above.
            Case "No name"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de nom"
                    Case "German"
                        Return "Kein Name"
                End Select
            ' "URL" stays in capitals in every version. The German drops the key's exclamation
            ' mark, while the French keeps it with a space before it.
            Case "You must enter a URL!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous devez saisir un URL !"
                    Case "German"
                        Return "Sie müssen eine URL eingeben"
                End Select
            ' This short caption pairs with the sentence above. Both languages are listed.
            Case "No URL"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de URL"
                    Case "German"
                        Return "Keine URL"
                End Select
            ' The key has no closing punctuation, and neither translation adds any.
            Case "Unable to add this Link Icon"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible d'ajouter cette icône de lien"
                    Case "German"
                        Return "Link Icon kann nicht hinzugefügt werden"
                End Select
            ' Both languages are listed. This caption is separate from the prefix "Error: " that
            ' follows.
            Case "Error saving image"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur pendant l'enregistrement de l'image"
                    Case "German"
                        Return "Fehler beim Speichern des Bildes"
                End Select
            ' The trailing space lets an error text be appended directly. For example, "Error: " &
            ' detail becomes "Fehler: " & detail.
            Case "Error: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur: "
                    Case "German"
                        Return "Fehler: "
                End Select
            ' The key has no closing full stop, and neither translation adds one.
            Case "Please select the item you wish to delete"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Veuillez choisir l'article que vous souhaitez effacer"
                    Case "German"
                        Return "Bitte wählen Sie das Element, das Sie löschen wollen"
                End Select
            ' This short caption pairs with the sentence above. Both languages are listed.
            Case "No selection"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de sélection"
                    Case "German"
                        Return "Keine Auswahl"
                End Select
            ' The key has no closing punctuation. Both translations are phrased as instructions
            ' without a full stop.
            Case "Select which songs you want to import"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Sélectionner les chants que vous voulez importer"
                    Case "German"
                        Return "Auswahl, welche Songs Sie importieren wollen"
                End Select
            ' The French translation has no closing question mark, while the key and the German
            ' do. The punctuation of the result therefore differs by language.
            Case "Are you sure you want to delete this Link Icon?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer cette icône de lien"
                    Case "German"
                        Return "Sind sie sicher dass das Link Icon gelöscht werden soll?"
                End Select
            ' The key writes "NOT" in capitals, and the French keeps the emphasis with "PAS". The
            ' German does not use capitals for it.
            Case "If it is in use by any songs it will NOT be deleted."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Si il est en usage par un chant il ne sera PAS effacé."
                    Case "German"
                        Return "Wenn es von irgend einem Song verwendet wird kann es nicht gelöscht werden."
                End Select
            ' This caption is separate from "Confirm", "Confirm close", "Confirm cancel" and the
            ' other "Confirm ..." keys. Each is matched only in full.
            Case "Confirm delete"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer l'effacement"
                    Case "German"
                        Return "Löschen bestätigen"
                End Select
            ' The key writes "LinkIcon" as one word, while other keys write "Link Icon". The
            ' caller must pass this exact spelling. The French keeps a space before the
            ' exclamation mark.
            Case "Cannot delete - LinkIcon is in use!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas effacer - L'icône du lien est en usage !"
                    Case "German"
                        Return "Kann nicht gelöscht werden - Link Icon ist in Verwendung!"
                End Select
            ' This is one of three "Cannot delete - ..." sentences. Each names what is in use, and
            ' each is a separate key.
            Case "Cannot delete - this author is in use!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas effacer - cet auteur est en usage !"
                    Case "German"
                        Return "Kann nicht gelöscht werden - Autor ist in Verwendung!"
                End Select
            ' The third "in use" sentence. Its wording differs from the two above only in the
            ' noun, so a single changed word in the caller sends it to Case Else.
            Case "Cannot delete - this category is in use!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas effacer - cette catégorie est en usage !"
                    Case "German"
                        Return "Kann nicht gelöscht werden - Kategorien ist in Verwendung!"
                End Select
            ' "Cannot delete" on its own is a separate key from the three longer messages above. A
            ' caller that passes only the short form gets just these words translated.
            Case "Cannot delete"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas effacer"
                    Case "German"
                        Return "Kann nicht gelöscht werden"
                End Select
            ' "Browse for folder" is distinct from the longer sheet-music sentence above and from
            ' "Browse" near the end. Each string must be passed whole to reach its own entry.
            Case "Browse for folder"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Trouver des fichiers"
                    Case "German"
                        Return "Nach einem Ordner suchen"
                End Select
            ' The key has no closing full stop, and neither translation adds one. The caller can
            ' append its own punctuation or figures after the result.
            Case "There is insufficient available space on this drive for a backup"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Il n'y a pas assez d'espace sur ce disque pour une copie sauvegarde"
                    Case "German"
                        Return "Der verfügbare Speicherplatz auf diesem Laufwerk reicht nicht für ein Backup"
                End Select
            ' Copying images and copying sheet music share one translation, so a French or German
            ' user sees the same progress text for both steps.
            Case "Copying image files ...", "Copying sheet music ..."
                ' The French result names only sheet music, so it is also what a French user sees
                ' for the image-copying step. German likewise uses one phrase for both and drops
                ' the key's trailing dots.
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Copie de la partition en cours ..."
                    Case "German"
                        Return "Musiknoten kopieren"
                End Select
            ' The German keeps the space and three dots from the key, unlike the German for the
            ' copying step above.
            Case "Copying database ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Copie de la base de donnée en cours ..."
                    Case "German"
                        Return "Datenbank kopieren ..."
                End Select
            ' The French result is a much shorter sentence than the key. Callers that lay out
            ' space for the English text get a shorter line in French.
            Case "VeldaRa has encountered a problem with copying files. The operation will be cancelled."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "La copie de fichiers d'erreur."
                    Case "German"
                        Return "VeldaRa hat beim Kopieren der Dateien einen Fehler festgestellt. Dieser Vorgang wird storniert."
                End Select
            ' Both languages are listed. This is a short caption shown at the end of the backup
            ' steps.
            Case "Backup completed"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Copie sauvegarde achevée"
                    Case "German"
                        Return "Backup fertiggestellt"
                End Select
            ' The trailing space leaves room for the size value written after the equals sign.
            Case "Space required for backup = "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Espace nécessaire pour copie sauvegarde = "
                    Case "German"
                        Return "Speicherplatz für das Backup erforderlich = "
                End Select
            ' The trailing space lets a path be appended directly after the colon.
            Case "Current data path: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Chemin d'accès au fichier actuel: "
                    Case "German"
                        Return "Aktueller Pfad: "
                End Select
            ' The space and three dots are part of the key, and both translations keep them.
            Case "Retrieving space required ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Récupération espace requis ..."
                    Case "German"
                        Return "Benötigter Speicherplatz wird ermittelt ..."
                End Select
            ' The key is three sentences in one string and ends with its own question. A caller
            ' can therefore show the result alone as a yes/no prompt, and both translations keep
            ' that form.
            Case "Warning: all current connections will be released. Make sure all other users are aware of this. Continue?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Attention: toutes les connections en cours seront interrompues. Assurez-vous que tout autre utilisateur est au courant. Continuez?"
                    Case "German"
                        Return "Warnung: alle aktuellen Verbindungen werden aufgelöst. Vergewissern Sie sich, dass sich alle anderen Benutzer dessen bewusst sind. Fortsetzen?"
                End Select
            ' This is another "Confirm ..." caption with both languages, matched only in this full
            ' form.
            Case "Confirm proceed"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer la procédure"
                    Case "German"
                        Return "Fortfahren bestätigen"
                End Select
            ' The key, the French and the German all end with a space and three dots.
            Case "Please wait while the database is being packed ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Attendez pendant le package de la base de donnée ..."
                    Case "German"
                        Return "Bitte warten bis die Datenbank komprimiert ist ..."
                End Select
            ' The key contains a plain hyphen with spaces around it, and both translations keep
            ' that layout.
            Case "An attempt to pack the database failed - this may be due to other connections open."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Une tentative de package de la base de donnée à échouée - ceci peut-être à cause d'autres connections en cours."
                    Case "German"
                        Return "Der Versuch die Datenbank zu komprimieren ist fehlgeschlagen - es könnte sein, dass noch andere Verbindungen geöffnet sind."
                End Select
            ' The key has no closing full stop. It is a separate key from the failure sentence
            ' above even when the two are shown together.
            Case "Please try again later when all other connections are closed"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Essayez encore plus tard lorsque toutes les connections sont fermées"
                    Case "German"
                        Return "Bitte versuchen Sie es später nochmal wenn alle anderen Verbindungen geschlossen wurden"
                End Select
            ' The French result is a general "operation complete" phrase rather than a word for
            ' packing, so it would read the same for any finished task. German names the packing
            ' step.
            Case "Packing completed"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Opération achevée"
                    Case "German"
                        Return "Komprimierung fertiggestellt"
                End Select
            ' The key is two sentences with an exclamation mark and a question mark. The French
            ' puts a space before its exclamation mark, while German does not.
            Case "Editing notes! Do you want to save changes?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "En train d'éditer les remarques ! Voulez-vous enregistrer les modifications?"
                    Case "German"
                        Return "Notizen bearbeiten! Wollen sie die Änderungen speichern?"
                End Select
            ' This shorter question is a separate key from the note-editing sentence above. Only
            ' French is listed.
            Case "Do you want to save your changes?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Voulez-vous enregistrer les modifications?"
                End Select
            ' The key begins with a product name and a spaced hyphen. Only French is listed, so
            ' German users see the English title.
            Case "VeldaRa - Add/Edit song"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "VeldaRa - Ajouter/Éditer un chant"
                End Select
            ' The parentheses are part of the key. Passing the text without them matches nothing
            ' and returns it unchanged.
            Case "(Playlist notes only)"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "(Remarques de la liste de lecture seulement)"
                    Case "German"
                        Return "(Nur Notizen der Playlist)"
                End Select
            ' Both languages are listed. This caption is separate from the questions above that
            ' ask whether to save.
            Case "Save changes"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Enregistrer les modifications"
                    Case "German"
                        Return "Änderungen zu speichern"
                End Select
            ' The key ends with a question mark, and both translations keep it.
            Case "Save Playlist?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Enregistrer la liste de lecture?"
                    Case "German"
                        Return "Playlist speichern?"
                End Select
            ' The French result has no closing full stop, while the key and German do. In German
            ' the result has no stop either, so the punctuation after the result depends on the
            ' language.
            Case "The song file to import is not in this folder."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Le fichier à importer n'est pas dans ce dossier"
                    Case "German"
                        Return "Die zu importierende Song-Datei befindet sich nicht in diesem Ordner"
                End Select
            ' The trailing space lets a name be appended directly. For example, "Cannot find " &
            ' name becomes "Nicht gefunden " & name in German.
            Case "Cannot find "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne localise pas "
                    Case "German"
                        Return "Nicht gefunden "
                End Select
            ' The short and the full-sentence form of this message give the same translation.
            Case "Invalid backup folder", "This is not a valid backup folder."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Dossier de copie sauvegarde invalide"
                    Case "German"
                        Return "Ungültiger Backup Ordner"
                End Select
            ' The key has no space before its dots, while the French has one and the German has no
            ' dots at all. The caller must send the key with no space before the dots.
            Case "Please wait while VeldaRa prepares the import data..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Svp, patientez pendant que VeldaRa prépare les données à importer ..."
                    Case "German"
                        Return "Bitte warten während VeldaRa den Datenimport vorbereitet"
                End Select
            ' The key is two sentences, and both translations keep that form with an exclamation
            ' mark in the middle.
            Case "This is the current database in use! Please browse to another one for import."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ceci est la base de donnée en usage ! Trouver une autre à importer."
                    Case "German"
                        Return "Das ist die aktuell verwendete Datenbank! Bitte suchen Sie nach einer Weiteren für den Import."
                End Select
            ' This is a short caption pairing with the sentence above. Both languages are listed.
            Case "In use"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "En usage"
                    Case "German"
                        Return "In Verwendung"
                End Select
            ' Both languages are listed. The key has no closing punctuation.
            Case "Could not convert previous database for import"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible de convertir la précédente base de donnée pour l'import"
                    Case "German"
                        Return "Vorhergehende Datenbank konnte für den Import nicht konvertiert werden"
                End Select
            ' This French text is the same as the previous entry's, so the two messages read alike
            ' in French. German keeps them apart.
            Case "Unable to convert database"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible de convertir la précédente base de donnée pour l'import"
                    Case "German"
                        Return "Konvertieren der Datenbank nicht möglich"
                End Select
            ' The key is two sentences in one string. Both translations keep the two-sentence
            ' form.
            Case "Web Links in songs are not imported. To transfer songs complete with web links use VeldaRa box."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Les liens internet des chants ne sont pas importés. Veuillez utiliser VeldaRa Box pour transférer des chants ayant des liens internet."
                    Case "German"
                        Return "Weblinks in Songs wurden nicht importiert. Um Songs vollständig mit den Weblinks zu transferieren verwenden Sie die VeldaRa Box."
                End Select
            ' This sentence and the music sentence below differ only at the end. Each is a
            ' separate key, so they are paired with the short "No chords" and "No music" captions
            ' that follow.
            Case "There is nothing to display, you must insert text/chords first"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Il n'y a rien à afficher, vous devez d'abord insérer un texte/des accords"
                    Case "German"
                        Return "Es kann nichts angezeigt werden, Sie müssen zuerst Text/Akkorde hinzufügen"
                End Select
            ' The key differs from the one above only after "you must". Both languages are listed.
            Case "There is nothing to display, you must add music first"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Il n'y a rien à afficher, vous devez d'abord ajouter de la musique"
                    Case "German"
                        Return "Es kann nichts angezeigt werden, Sie müssen zuerst Noten hinzufügen"
                End Select
            ' This short caption pairs with the text/chords sentence above.
            Case "No chords"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'accords"
                    Case "German"
                        Return "Keine Akkorde"
                End Select
            ' This short caption pairs with the music sentence above.
            Case "No music"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de musique"
                    Case "German"
                        Return "Keine Noten"
                End Select
            ' This key and the one below are two halves of one sentence with a number between
            ' them. For example, with 40 lines in German the result is "Sie haben " & 40 & "
            ' Zeilen eingegeben aber keine Seitenumbrüche...". The German verb sits in the second
            ' half, so these two entries must be changed together.
            Case "You have entered "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous avez insérer "
                    Case "German"
                        Return "Sie haben "
                End Select
            ' The leading space keeps the number apart from the following word, and every
            ' translation keeps that space.
            Case " lines but no page breaks, so your text may appear small on the screen."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return " lignes mais aucun saut de page, ainsi votre texte pourra apparaitre petit sur l'écran."
                    Case "German"
                        Return " Zeilen eingegeben aber keine Seitenumbrüche. Ihr Text kann eventuell sehr klein angezeigt werden."
                End Select
            ' The key ends with a full stop, and both translations keep one. The German wraps a
            ' control name in single quotes, which the English does not.
            Case "Use Page breaks and Pages per screen to improve the appearance of your chord sheet."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Utiliser les sauts de pages et Pages par écran pour améliorer l'apparence de votre tablature."
                    Case "German"
                        Return "Verwende Seitenumbrüche und 'Seiten per Bildfläche' um die Darstellung der Akkordnoten zu verbessern."
                End Select
            ' The key ends with an exclamation mark, which neither translation keeps.
            Case "The selected icon is not allowed to be assigned to a song!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "L'icône sélection n'est pas autorisée d'être attribué à un chant"
                    Case "German"
                        Return "Das gewählte Icon darf keinem Song zugeteilt werden"
                End Select
            ' This is one of two short captions about assigning icons. It is separate from "Unable
            ' to assign icon" below.
            Case "Cannot assign this icon"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas attribuer cette icône"
                    Case "German"
                        Return "Kann dieses Icon nicht zuteilen"
                End Select
            ' The wording differs from "Cannot assign this icon" above, so each caller must pass
            ' its own exact phrase.
            Case "Unable to assign icon"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Impossible d'attribuer l'icône"
                    Case "German"
                        Return "Icon nicht zuteilbar"
                End Select
            ' The French ends with a space and an exclamation mark, and the German with an
            ' exclamation mark and no space.
            Case "Please select an icon to assign to the song!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Sélectionner une icône à assigner au chant, svp !"
                    Case "German"
                        Return "Bitte wählen Sie ein Icon um es einem Song zuzuteilen!"
                End Select
            ' This short caption pairs with the sentence above. Both languages are listed.
            Case "No icon to assign"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas d'icône à assigner"
                    Case "German"
                        Return "Kein Icon zum Zuteilen"
                End Select
            ' Both languages are listed for this caption.
            Case "Error setting properties"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur pendant le réglage des propriétés"
                    Case "German"
                        Return "Fehler beim Setzen der Eigenschaften"
                End Select
            ' The trailing space lets a name follow the comma. There is a French entry only, so
            ' German shows the English greeting.
            Case "Welcome, "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Bienvenu, "
                End Select
            ' The trailing space lets a count follow. For example, 250 gives "Anzahl der Songs:
            ' 250" in German.
            Case "No. of songs: "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Nb de chants: "
                    Case "German"
                        Return "Anzahl der Songs: "
                End Select
            ' Only French is listed. German users see the English word.
            Case "Subscribe"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Souscrire"
                End Select
            ' The German entry returns the same word as the key. Removing it would give the same
            ' result through the fallback.
            Case "Upgrade"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Améliorer"
                    Case "German"
                        Return "Upgrade"
                End Select
            ' The key, the French and the German all end with a space and three dots.
            Case "Loading song list from VeldaRa Box ..."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Chargement liste de chants de VeldaRa Box ..."
                    Case "German"
                        Return "Song Liste von VeldaRa Box herunterladen ..."
                End Select
            ' The spaced hyphen splits the message into a reason and a detail, and both
            ' translations keep that layout.
            Case "Cannot extract - error loading file"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas extraire - erreur pendant le chargement du fichier"
                    Case "German"
                        Return "Kann nicht extrahieren - Fehler beim Laden der Datei"
                End Select
            ' The key spells the format with a lower-case last letter. A caller must pass that
            ' exact spelling to reach this Case, while both translations write it in capitals.
            Case "Cannot extract - PDf file not loaded"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas extraire - le fichier PDF n'est pas chargé"
                    Case "German"
                        Return "Kann nicht extrahieren - PDF nicht geladen"
                End Select
            ' A caller's text must carry the identical spelling and two full stops to reach this
            ' sentence. The shorter "No area selected" key below never matches it, because the
            ' whole string is compared.
            Case "No area selected. Hold the left mouse button and drage to select an area."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de sélection. Appuyer le bouton gauche et glisser pour sélectionner une zone."
                    Case "German"
                        Return "Kein Bereich ausgewählt. Halten Sie die linke Maustaste und ziehen Sie den Zeiger über einen Bereich."
                End Select
            ' Both keys give the same short translation. The longer message with mouse
            ' instructions has its own entry above.
            Case "No area selected", "Select a crop area"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de sélection"
                    Case "German"
                        Return "Kein Bereich ausgewählt"
                End Select
            ' The key ends with a question mark, and both translations keep it.
            Case "Do you want to save this text?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Voulez-vous enregistrer ce texte?"
                    Case "German"
                        Return "Wollen Sie diesen Text speichern?"
                End Select
            ' This is another "Confirm ..." caption with both languages. It is separate from
            ' "Confirm" and "Confirm close".
            Case "Confirm cancel"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer annuler"
                    Case "German"
                        Return "Abbrechen bestätigen"
                End Select
            ' The trailing space lets the name of whatever failed to open follow directly.
            Case "Error opening "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur pendant l'ouverture "
                    Case "German"
                        Return "Fehler beim Öffnen "
                End Select
            ' This caption is separate from the "Error opening " prefix above. Both languages are
            ' listed.
            Case "Cannot open file"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas ouvrir le fichier"
                    Case "German"
                        Return "Kann Datei nicht öffnen"
                End Select
            ' The auto-process variant shares the plain message's translation, so in French and
            ' German the two cases read the same.
            Case "Cannot add - error loading file", "Cannot add - error loading file to auto-process"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas ajouter - erreur pendant le chargement du fichier"
                    Case "German"
                        Return "Kann nichts hinzufügen - Fehler beim Laden der Datei"
                End Select
            ' Both languages are listed. The key has no closing punctuation.
            Case "Please extract text to import"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Veuillez importer le texte pour importer"
                    Case "German"
                        Return "Bitte extrahieren Sie den Text für den Import"
                End Select
            ' The key ends with a question mark, and both translations keep it, so the result can
            ' close a longer prompt.
            Case "Do you want to continue?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Voulez-vous continuer?"
                    Case "German"
                        Return "Wollen Sie fortfahren?"
                End Select
            ' The key has no question mark, so the caller's text must also omit it to match.
            Case "Are you sure you want to delete the selected song(s)"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer le chant(s) sélectionné"
                End Select
            ' This is a single lowercase word, so it only matches a caller that passes it in
            ' exactly this form.
            Case "selected"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "sélectionné"
                End Select
            ' The trailing space lets the song title follow directly. Both translations keep it.
            Case "Are you sure you want to delete the song "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer le chant "
                    Case "German"
                        Return "Sind Sie sicher, dass Sie diesen Song löschen wollen "
                End Select
            ' The key ends with an exclamation mark. The French keeps a space before it, and there
            ' is no German entry.
            Case "All titles for this song will be deleted!"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Tous les titres de cet chant seront effacé !"
                End Select
            ' Only French is listed. German users see the English question.
            Case "Are you sure you want to remove the selected page?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer la page sélectionnée?"
                End Select
            ' The key ends with an opening quote so the caller can add the name and the closing
            ' quote. Both translations keep that quote as their last character.
            Case "Are you sure you want to delete the author '"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer l'auteur '"
                    Case "German"
                        Return "Sind Sie sicher, dass Sie diesen Autor löschen wollen '"
                End Select
            ' The key ends with an opening quote for the same reason as the author entry above.
            Case "Are you sure you want to delete the category '"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer la catégorie '"
                    Case "German"
                        Return "Sind Sie sicher, dass Sie diesen Kategorie löschen wollen '"
                End Select
            ' Only French is listed. It keeps the key's final question mark.
            Case "Are you sure you want to delete the selected files?"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Êtes-vous sûr que vous voulez effacer les fichiers sélectionnée?"
                End Select
            ' This sentence and the two after it, with the caption that follows, are separate
            ' keys. A caller building one dialog from them translates each piece and joins the
            ' results.
            Case "You have selected a file format which is not normally compatible with Windows Media Player."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous avez sélectionné un format qui n'est pas normalement compatible avec Windows Media Player."
                    Case "German"
                        Return "Sie haben ein Dateiformat gewählt, das normalerweise mit dem Windows Media Player nicht kompatibel ist."
                End Select
            ' The key has no closing full stop, and neither translation adds one.
            Case "Please make sure this file will play in Windows Media Player before attaching to a song in VeldaRa"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Veuillez-vous assurer que ce fichier jouera sur Windows Media Player avant de le relier à un chant dans VeldaRa"
                    Case "German"
                        Return "Bitte vergewissern Sie sich noch bevor eine Datei zu einem Song in VeldaRa hinzugefügt wird, dass sich diese im Windows Media Player abspielen lässt"
                End Select
            ' The key has no closing punctuation. The German puts the instruction at the end of
            ' the sentence, so the result reads in a different order from the English.
            Case "Press OK if you have already installed a codec to allow this to play in WMP"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Appuyer OK si vous avez déjà installé un codec pour permettre que ça joue sur WMP"
                    Case "German"
                        Return "Falls Sie bereits einen Codec installiert haben, mit dem Sie diese Datei auf WMP abspielen können, klicken Sie auf OK"
                End Select
            ' This is another "Confirm ..." caption with both languages, matched only in this full
            ' form.
            Case "Confirm file selection"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Confirmer le fichier sélectionné"
                    Case "German"
                        Return "Datei-Auswahl bestätigen"
                End Select
            ' The French entry returns the same text as the key. Removing it would give the same
            ' result through the fallback.
            Case "PDF Page "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "PDF Page "
                    Case "German"
                        Return "PDF Seite "
                End Select
            ' The trailing space lets a page number follow. For example, 2 gives "Seite 2" in
            ' German.
            Case "Page "
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Page "
                    Case "German"
                        Return "Seite "
                End Select
            ' The German entry returns a different word from a literal rendering of the key.
            ' Changing it affects every control that uses this key for its label.
            Case "Browse"
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "French"
                        Return "Trouver"
                    Case "German"
                        Return "Datei"
                End Select
            ' Only German is listed, so a French user gets the English text.
            Case "This folder does not contain a VeldaRa 5 database."
                Select Case AFmodule.CurrentUser.UserLanguage
                    Case "German"
                        Return "Dieser Ordner enthält keine VeldaRa 5 Datenbank."
                End Select
            ' An unknown key is returned exactly as passed, so any text can be routed through this
            ' function. A key that differs from its Case by a single character or space shows the
            ' English text rather than raising an error.
            Case Else
                ' An argument of Nothing equals none of the keys listed, so it arrives here and
                ' Nothing is returned. The user's language is never read on this path.
                Return strText
        End Select
        ' This line is reached when the key matched but its inner Select has no entry for the
        ' current language. For example, a German user asking for "Confirm" gets here because that
        ' key only has a French entry. The caller then receives its own English text unchanged, so
        ' a missing translation never produces an empty result.
        Return strText
    End Function

End Module
