' Translates fixed English messages about web pages, internet connection, storage limits and login
' into the current user's language. The one function uses the English text itself as the lookup
' key. An outer Select Case finds the phrase, and an inner Select Case on CurrentUser.UserLanguage
' picks the French or German wording. Any text or language not listed comes back unchanged, so
' callers can pass every message through this function without first checking whether a
' translation exists.
Partial Module LanguageStrings
    ''' <summary>
    ''' Callers must pass the English phrase exactly as written in a Case below, because one changed
    ''' word or a missing full stop makes it a different key. For example, "Cannot open web page"
    ''' with UserLanguage "German" returns "Website kann nicht geöffnet werden.", while the same
    ''' call with UserLanguage "Spanish" returns "Cannot open web page" unchanged.
    ''' </summary>
    Public Function getLangWebMsg(ByVal strText As String) As String

        ' The outer Select tests its cases from top to bottom and stops at the first match. Adding
        ' a message therefore means adding one new Case with its own inner Select on the language.
        Select Case strText
            Case "We have a series of video tutorials online plus help on many topics"
                ' The language is read from CurrentUser on every call rather than kept here, so a
                ' change to UserLanguage applies to the next message translated. Only the exact
                ' values "French" and "German" give a translation.
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Nous avons une séries de vidéo d'instructions en ligne et de l'aide sur plusieurs sujets"
                    Case "German"
                        Return "Wir haben eine Serie von Video Tutorials und Hilfen zu vielen Themen online gestellt"
                    ' Returning strText keeps the original English wording for English and for any
                    ' language value not listed, instead of returning an empty string.
                    Case Else
                        Return strText
                End Select

            Case "Visit our support centre"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Visitez notre centre de support"
                    Case "German"
                        Return "Besuchen sie unsere Support Seite"
                    Case Else
                        Return strText
                End Select
            ' This key and the next differ only by the second sentence. A caller must pass the
            ' whole longer text to get the longer translation.
            Case "Cannot open web page. Make sure you are connected to the internet."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas ouvrir la page web. Vérifier que veux êtes bien connecter sur internet."
                    Case "German"
                        Return "Website kann nicht geöffnet werden. Versichern Sie sich, dass Sie mit dem Internet verbunden sind"
                    Case Else
                        Return strText
                End Select
            Case "Cannot open web page"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas ouvrir la page web"
                    Case "German"
                        Return "Website kann nicht geöffnet werden."
                    Case Else
                        Return strText
                End Select
            Case "You must be connected to the internet to activate MibeVel!"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous devez être connecté à internet pour activer MibeVel !"
                    Case "German"
                        Return "Um MibeVel aktivieren zu können ist eine Internet Verbindung erforderlich"
                    Case Else
                        Return strText
                End Select
            Case "An internet connection is required"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Une connexion Internet est nécessaire"
                    Case "German"
                        Return "Eine Internetverbindung ist erforderlich"
                    Case Else
                        Return strText
                End Select
            Case "No connection detected"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Pas de connexion détectée"
                    Case "German"
                        Return "Es konnte keine Verbindung erkannt werden"
                    Case Else
                        Return strText
                End Select
            ' This lower-case key is a separate entry from "Please check your internet connection
            ' and try again later." further down. The two are matched independently, so both must
            ' stay.
            Case "check your internet connection and try again later."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "contrôler votre connexion internet et essayer encore."
                    Case "German"
                        Return "überprüfen Sie Ihre Internet-Verbindung und versuchen es später nochmal"
                    Case Else
                        Return strText
                End Select
            Case "Cannot load page, please check your internet connection"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne pas ouvrir la page, veuillez vérifier votre connexion internet"
                    Case "German"
                        Return "Die Seite kann nicht geladen werden. Bitte überprüfen Sie Ihre Internet Verbindung"
                    Case Else
                        Return strText
                End Select
            Case "Cannot connect, please check your internet connection"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas se connecter à Internet, veuillez vérifier votre connexion internet"
                    Case "German"
                        Return "Verbindung nicht möglich. Bitte überprüfen Sie Ihre Internetverbindung oder probieren Sie es später noch einmal"
                    Case Else
                        Return strText
                End Select
            Case "Please check your internet connection and try again later."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Veuillez vérifier votre connexion internet et essayer encore."
                    Case "German"
                        Return "Bitte überprüfen Sie Ihre Internetverbindung oder probieren Sie es später noch einmal."
                    Case Else
                        Return strText
                End Select
            Case "Error encountered - check your internet connection"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur - vérifier votre connexion internet"
                    Case "German"
                        Return "Fehler entdeckt - überprüfen Sie ihre Internetverbindung"
                    Case Else
                        Return strText
                End Select
            ' The translations keep the contact name from the English key as it is rather than
            ' translating it.
            Case "Error encountered while checking storage details - please check your internet connection or contact PriveRen"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Erreur pendant la vérification des détails de la mémoire - veuillez vérifier votre connexion internet ou contacter Priveren"
                    Case "German"
                        Return "Fehler entdeckt während der Speicher überprüft wurde - bitte überprüfen Sie Ihre Internet-Verbindung oder kontaktieren Sie PriveRen"
                    Case Else
                        Return strText
                End Select
            ' This sentence and the next are separate keys, each translated on its own. Passing
            ' both joined into one string matches neither Case, so the English comes back
            ' unchanged.
            Case "You have reached the storage capacity on your Box."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Vous avez atteint la limite de votre Box"
                    Case "German"
                        Return "Sie haben die Speicherkapazität ihrer Box ausgereizt"
                    Case Else
                        Return strText
                End Select
            Case "Either delete some songs or upgrade your subscription."
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Soit effacer quelques chants soit mettez à jour votre abonnement."
                    Case "German"
                        Return "Entweder löschen Sie in paar Songs oder sie upgraden Ihr Abo."
                    Case Else
                        Return strText
                End Select
            Case "Maximum storage reached"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Mémoire pleine"
                    Case "German"
                        Return "Maximales Speichervolumen erreicht"
                    Case Else
                        Return strText
                End Select
            ' Two English wordings share one Case, so both get the same translation. In the
            ' fallback, the caller's own wording is kept because strText is returned as given.
            Case "Unable to connect", "Cannot connect"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Ne peut pas se connecter"
                    Case "German"
                        Return "Verbindung nicht möglich"
                    Case Else
                        Return strText
                End Select
            ' Only the exact text with its exclamation mark matches this Case. "Invalid login"
            ' without it falls through to Case Else and stays in English.
            Case "Invalid login!"
                Select Case CurrentUser.UserLanguage
                    Case "French"
                        Return "Connexion invalide !"
                    Case "German"
                        Return "Ungültiger Login!"
                    Case Else
                        Return strText
                End Select
            ' Any phrase not listed above ends up here and is returned as passed. New messages
            ' therefore show in English in every language until a Case is added for them.
            Case Else
                Return strText

        End Select
    End Function
End Module
