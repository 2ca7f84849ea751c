' Keeps one user's preferences in memory and persists them as values under the HKEY_CURRENT_USER
' key held in userAppSetting. The constructor loads in two guarded passes, getuserSettings and
' then getdbasesettings. When the settings key is absent, defaults are written, and for colours,
' intro seconds, tempo tick and PLMode the older key in PM4Setting is copied from first.
' Properties only change private fields, so a change survives a restart only if the caller also
' calls the matching save or set method, for example ChordSize then saveChordSize. The control
' colours and control font size are also mirrored into My.Settings.
Imports Microsoft
Imports Microsoft.Win32
Imports GdPicture14

Public Class UserDetails

    ''' <summary>
    ''' pPassword is only reachable through the Password property; nothing in this class reads it
    ''' from or writes it to the registry. pUsername is persisted, but only through Saveusername.
    ''' </summary>
    Dim pUsername, pPassword As String
    ''' <summary>
    ''' Set to 0 by the constructor and never loaded or saved here, so it holds whatever a caller
    ''' assigns after construction.
    ''' </summary>
    Dim pVersion As Integer
    ''' <summary>
    ''' Changed only by the ValidKey property and by ValidateKey; it is not read from or written to
    ''' the registry.
    ''' </summary>
    Dim pValidKey As Boolean
    ''' <summary>
    ''' pdefault1 and pdefault2 hold RTF colour tables with the same two entries in opposite order:
    ''' pdefault1 has the chord colour at index 1 and the text colour at index 2, and pdefault2
    ''' swaps them. Both are rebuilt from the loaded colours in getuserSettings.
    ''' </summary>
    Dim pdefault1 As String
    Dim pdefault2 As String
    ''' <summary>
    ''' Screen colours, built from the ChordR/G/B, TextR/G/B and BackColourR/G/B values in
    ''' getuserSettings and written back field by field in setUserSettings. A fresh instance is
    ''' created on every load.
    ''' </summary>
    Dim prtfColour As rtfColour
    ''' <summary>
    ''' Print colours and print text size, built from the ChordPrint, TextPrint and TextFSize
    ''' values. setUserSettings saves the colours and savePrintFSize saves fSize.
    ''' </summary>
    Dim pPrintColour As rtfColour
    Dim pIntroSecs As Integer
    Dim pTempoTick As Boolean
    Dim pDefaultTempo As Integer
    ''' <summary>
    ''' The path includes the root hive name because the shared Registry.GetValue and
    ''' Registry.SetValue methods take a full key path rather than a key relative to an opened
    ''' RegistryKey.
    ''' </summary>
    Dim userAppSetting As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa 5"
    ''' <summary>
    ''' Only read, and only while seeding values that are missing from userAppSetting; nothing in
    ''' this class writes to this key.
    ''' </summary>
    Dim PM4Setting As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa 4"
    Dim pPageturnUse As Integer
    ''' <summary>
    ''' Loading sets this to 72 whatever the stored Maxfsize value is, so it changes only through
    ''' the maxFsize property.
    ''' </summary>
    Dim pMaxFsize As Single
    Dim pAutoPL As Boolean
    Dim pStartMenu As Integer
    Dim pShowStartMenu As Boolean
    Dim pPlayAudio As Boolean
    Dim pMaxLines As Integer
    Dim pdbasename As String
    Dim pminDelay As Integer
    ''' <summary>
    ''' pEuroInd is reset to 0 on every load. saveLanguage writes it under EuroInt, but
    ''' getuserSettings does not read EuroInt back.
    ''' </summary>
    Dim pTabValue, pFontInd, pEuroInd, pnsize, pCCLI As Integer
    Dim pOrg As String
    Dim pPLMode As Boolean
    Dim pDisplayMode As Integer
    Dim pfstyle As FontStyle
    Dim pVendorID As Integer
    Dim pViewerFit As Boolean
    Dim pMusicColour As Boolean
    Dim pColThreshold As Integer
    Dim pshowPDFtip As Boolean
    Dim pLibrary As String
    Dim pAppVersion As Boolean
    Dim pLanguage As String
    ''' <summary>
    ''' True only on the load where the stored AppVersion differed from the running assembly
    ''' version; that load also overwrites the stored version, so the next start reports False.
    ''' </summary>
    Public Property NewAppVersion As Boolean
        Get
            Return pAppVersion
        End Get
        Set(value As Boolean)
            pAppVersion = value
        End Set
    End Property
    Public Property currentLibrary As String
        Get
            Return pLibrary
        End Get
        Set(value As String)
            pLibrary = value
        End Set
    End Property
    Public Property showPDFtip As Boolean
        Get
            Return pshowPDFtip
        End Get
        Set(value As Boolean)
            pshowPDFtip = value
        End Set
    End Property
    Public Property Password As String
        Get
            Return pPassword
        End Get
        Set(value As String)
            pPassword = value
        End Set
    End Property
    Public Property ColThreshold As Integer
        Get
            Return pColThreshold
        End Get
        Set(value As Integer)
            pColThreshold = value
        End Set
    End Property
    Public Property MusicColour As Boolean
        Get
            Return pMusicColour
        End Get
        Set(value As Boolean)
            pMusicColour = value
        End Set
    End Property
    ''' <summary>
    ''' getuserSettings sets this to True on every load; the value saveFitViewer stores under
    ''' FitViewer is not read back.
    ''' </summary>
    Public Property ViewerFit As Boolean
        Get
            Return pViewerFit
        End Get
        Set(value As Boolean)
            pViewerFit = value
        End Set
    End Property
    Public Property VendorID As Integer
        Get
            Return pVendorID
        End Get
        Set(value As Integer)
            pVendorID = value
        End Set
    End Property
    Public Property fstyle As FontStyle
        Get
            Return pfstyle
        End Get
        Set(value As FontStyle)
            pfstyle = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded from displaymode with 3 as the read default; both setDisplayMode and
    ''' saveDefaultDisplay write it back.
    ''' </summary>
    Public Property DisplayMode As Integer
        Get
            ' Assigning to the property name inside a getter sets the getter's return value, so
            ' this behaves like Return pDisplayMode.
            DisplayMode = pDisplayMode
        End Get
        Set(value As Integer)
            pDisplayMode = value
        End Set
    End Property
    Public Property PLMode As Boolean
        Get
            Return pPLMode
        End Get
        Set(value As Boolean)
            pPLMode = value
        End Set
    End Property
    Public Property Organisation As String
        Get
            Return pOrg
        End Get
        Set(value As String)
            pOrg = value
        End Set
    End Property
    Public Property CCLINo As Integer
        Get
            Return pCCLI
        End Get
        Set(value As Integer)
            pCCLI = value
        End Set
    End Property
    Public Property nSize As Integer
        Get
            Return pnsize
        End Get
        Set(value As Integer)
            pnsize = value
        End Set
    End Property
    Public Property EuroInd As Integer
        Get
            Return pEuroInd
        End Get
        Set(value As Integer)
            pEuroInd = value
        End Set
    End Property
    Public Property FontIndex As Integer
        Get
            Return pFontInd
        End Get
        Set(value As Integer)
            pFontInd = value
        End Set
    End Property
    Public Property tabValue As Integer
        Get
            Return pTabValue
        End Get
        Set(value As Integer)
            pTabValue = value
        End Set
    End Property
    Public Property minDelay As Integer
        Get
            Return pminDelay
        End Get
        Set(value As Integer)
            pminDelay = value
        End Set
    End Property
    Public Property dBaseName As String
        Get
            Return pdbasename
        End Get
        Set(value As String)
            pdbasename = value
        End Set
    End Property
    Public Property PlayAudio As Boolean
        Get
            Return pPlayAudio
        End Get
        Set(value As Boolean)
            pPlayAudio = value
        End Set
    End Property
    Public Property ShowStartMenu As Boolean
        Get
            Return pShowStartMenu
        End Get
        Set(value As Boolean)
            pShowStartMenu = value

        End Set
    End Property
    Public Property StartMenu As Integer
        Get
            Return pStartMenu
        End Get
        Set(value As Integer)
            pStartMenu = value

        End Set
    End Property
    Public Property AutoPL As Boolean
        Get
            Return pAutoPL
        End Get
        Set(value As Boolean)
            pAutoPL = value

        End Set
    End Property
    ''' <summary>
    ''' Loaded as a fixed 72 rather than from the registry, so a caller's value lasts only for the
    ''' current run.
    ''' </summary>
    Public Property maxFsize As Single
        Get
            Return pMaxFsize
        End Get
        Set(value As Single)
            pMaxFsize = value
        End Set
    End Property
    Public Property maxLines As Integer
        Get
            Return pMaxLines
        End Get
        Set(value As Integer)
            pMaxLines = value
        End Set
    End Property
    Public Property PageTurnUse As Integer
        Get
            Return pPageturnUse
        End Get
        Set(value As Integer)
            pPageturnUse = value

        End Set
    End Property
    ''' <summary>
    ''' Fixed at 120 by getuserSettings and not persisted by any method here.
    ''' </summary>
    Public Property DefaultTempo As Integer
        Get
            Return pDefaultTempo
        End Get
        Set(value As Integer)
            pDefaultTempo = value

        End Set
    End Property
    Public Property TempoTick As Boolean
        Get
            Return pTempoTick
        End Get
        Set(value As Boolean)
            pTempoTick = value
        End Set
    End Property
    Public Property Introsecs As Integer
        Get
            Return pIntroSecs
        End Get
        Set(value As Integer)
            pIntroSecs = value
        End Set
    End Property
    Public Property DefaultColour_1 As String
        Get
            Return pdefault1
        End Get
        Set(value As String)
            pdefault1 = value
        End Set
    End Property
    Public Property DefaultColour_2 As String
        Get
            Return pdefault2
        End Get
        Set(value As String)
            pdefault2 = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning here changes only the field; Saveusername is the method that also writes the
    ''' Username value.
    ''' </summary>
    Public Property Username As String
        Get
            Return pUsername
        End Get
        Set(value As String)
            pUsername = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0 from the constructor; no registry key backs it.
    ''' </summary>
    Public Property Version As Integer
        Get
            Return pVersion
        End Get
        Set(value As Integer)
            pVersion = value
        End Set
    End Property
    Public Property ValidKey As Boolean
        Get
            Return pValidKey
        End Get
        Set(value As Boolean)
            pValidKey = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the print rtfColour; to persist edits, call setUserSettings for the colours and
    ''' savePrintFSize for fSize.
    ''' </summary>
    Public Property PrintColour As rtfColour
        Get
            Return pPrintColour
        End Get
        Set(value As rtfColour)
            pPrintColour = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the screen rtfColour whose chord, text and back colour values setUserSettings writes
    ''' to the registry.
    ''' </summary>
    Public Property userRTFColour As rtfColour
        Get
            Return prtfColour
        End Get
        Set(value As rtfColour)
            prtfColour = value
        End Set
    End Property
    ''' <summary>
    ''' The field starts False, but a load that reaches the useBible read replaces it with the
    ''' stored value, which is seeded as True.
    ''' </summary>
    Dim pUseBible As Boolean = False
    Public Property UseBible As Boolean
        Get
            Return pUseBible
        End Get
        Set(value As Boolean)
            pUseBible = value
        End Set
    End Property
    Public Property UserLanguage As String
        Get
            Return pLanguage
        End Get
        Set(value As String)
            pLanguage = value
        End Set
    End Property

    ''' <summary>
    ''' Persisted under the registry name setAFPref by saveSetPref rather than under a name matching
    ''' the property.
    ''' </summary>
    Dim psetPref As Boolean = False
    Public Property setpref As Boolean
        Get
            Return psetPref
        End Get
        Set(value As Boolean)
            psetPref = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded from SymbolType; a stored value that IsNumeric rejects, such as "abc", becomes -1.
    ''' </summary>
    Dim pSymbolNo As Integer
    Public Property SymbolNo As Integer
        Get
            Return pSymbolNo
        End Get
        Set(value As Integer)
            pSymbolNo = value
        End Set
    End Property
    ''' <summary>
    ''' All four are stored as HTML colour strings. On load an empty string selects the default:
    ''' Black for drop annotations, pen and annotation text, and Yellow for highlight.
    ''' </summary>
    Dim pHighlightColour, pPenColour, pAnnotTextcolour, pDropAnnotColor As Color
    Public Property DropAnnotColor As Color
        Get
            Return pDropAnnotColor
        End Get
        Set(value As Color)
            pDropAnnotColor = value
        End Set
    End Property
    Public Property HighlightColour As Color
        Get
            Return pHighlightColour
        End Get
        Set(value As Color)
            pHighlightColour = value
        End Set
    End Property
    Public Property PenColour As Color
        Get
            Return pPenColour
        End Get
        Set(value As Color)
            pPenColour = value
        End Set
    End Property
    Public Property AnnotTextColour As Color
        Get
            Return pAnnotTextcolour
        End Get
        Set(value As Color)
            pAnnotTextcolour = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded from MarkType with the same rule as pSymbolNo: non-numeric stored text becomes -1.
    ''' </summary>
    Dim pMarkNo As Integer
    Public Property MarkNo As Integer
        Get
            Return pMarkNo
        End Get
        Set(value As Integer)
            pMarkNo = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded from the MarkFont name; a name the system cannot resolve to a font family falls back
    ''' to FontFamily.GenericSansSerif.
    ''' </summary>
    Dim pMarkFont As FontFamily
    Public Property MarkFont As FontFamily
        Get
            Return pMarkFont
        End Get
        Set(value As FontFamily)
            pMarkFont = value
        End Set
    End Property

    ''' <summary>
    ''' These nine sizes start at 10 and are replaced by the stored values once getuserSettings
    ''' reaches them. Each one has its own save method that writes just that value.
    ''' </summary>
    Dim pChordsize As Integer = 10
    Dim pQuicksize As Integer = 10
    Dim pNotessize As Integer = 10
    Dim pBarsize As Integer = 10
    Dim pDynamicsize As Integer = 10
    Dim pAccentsize As Integer = 10
    Dim pMark0size As Integer = 10
    Dim pMark1size As Integer = 10
    Dim pMark2size As Integer = 10
    ''' <summary>
    ''' Splitter positions start at 0 and are loaded from Split1 and Split2.
    ''' </summary>
    Dim pSplitter1 As Integer = 0
    Dim pSplitter2 As Integer = 0
    ''' <summary>
    ''' Starts at 0 here, but the load seeds and reads AudioVol with 50 as the default.
    ''' </summary>
    Dim paVolume As Integer = 0
    Dim pCCLIcountry As String
    Dim pAutoTempo As Boolean = False
    ''' <summary>
    ''' Empty until load. getuserSettings creates and stores a new GUID when the stored one is
    ''' empty, so the value stays the same from run to run once written.
    ''' </summary>
    Dim puserGuid As String = ""
    ''' <summary>
    ''' pUserID and puserPartID have no registry key in this class; they hold only what callers
    ''' assign.
    ''' </summary>
    Dim pUserID As Integer = 0
    Dim puserPartID As Integer = 0
    ''' <summary>
    ''' Loaded from and saved to the FSpps value; 0 is the seeded default.
    ''' </summary>
    Dim pFSpps As Integer
    Dim pcontrolBackColour As Color
    Dim pcontrolForeColour As Color
    Dim pmainBackColour As Color
    ''' <summary>
    ''' Loaded from controlFontsize, or from the size of My.Settings.fontctl when that value is
    ''' empty.
    ''' </summary>
    Dim pctlFontsize As Single
    Dim pUserAnnotPath As String
    ''' <summary>
    ''' Read from the userAnnotTextSize value, which is also the name saveAnnotTextSize writes. The
    ''' AnnotTextSize value is only seeded with 12.
    ''' </summary>
    Dim pAnnotTextSize As Single

    ''' <summary>
    ''' pPageNoFont is loaded from PageNoFont. pPageNoSize is written by savePageNoSize under
    ''' PageNosize but not read by getuserSettings, so it starts at 10 on each run.
    ''' </summary>
    Dim pPageNoFont As FontFamily
    Dim pPageNoSize As Integer = 10
    Public Property GotoPageFont() As FontFamily
        Get
            Return pPageNoFont
        End Get
        Set(ByVal value As FontFamily)
            pPageNoFont = value
        End Set
    End Property
    Public Property GotoPageSize() As Integer
        Get
            Return pPageNoSize
        End Get
        Set(ByVal value As Integer)
            pPageNoSize = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this property does not persist the path; SaveUserAnnotPath writes the registry and
    ''' the field together.
    ''' </summary>
    Public Property UserAnnotPath As String
        Get
            Return pUserAnnotPath
        End Get
        Set(value As String)
            pUserAnnotPath = value
        End Set
    End Property

    Public Property AnnotTextSize As Single
        Get
            Return pAnnotTextSize
        End Get
        Set(value As Single)
            pAnnotTextSize = value
        End Set
    End Property

    Public Property ctlFontsize As Single
        Get
            Return pctlFontsize
        End Get
        Set(value As Single)
            pctlFontsize = value
        End Set
    End Property
    Public Property controlBackColour As Color
        Get
            Return pcontrolBackColour
        End Get
        Set(value As Color)
            pcontrolBackColour = value
        End Set
    End Property
    Public Property controlForeColour As Color
        Get
            Return pcontrolForeColour
        End Get
        Set(value As Color)
            pcontrolForeColour = value
        End Set
    End Property
    Public Property mainBackColour As Color
        Get
            Return pmainBackColour
        End Get
        Set(value As Color)
            pmainBackColour = value
        End Set
    End Property
    Public Property FSpps As Integer
        Get
            Return pFSpps
        End Get
        Set(value As Integer)
            pFSpps = value
        End Set
    End Property
    Public Property UserPartID As Integer
        Get
            Return puserPartID
        End Get
        Set(value As Integer)
            puserPartID = value
        End Set
    End Property
    Public Property userID As Integer
        Get
            Return pUserID
        End Get
        Set(value As Integer)
            pUserID = value
        End Set
    End Property
    Public Property userGUID As String
        Get
            Return puserGuid
        End Get
        Set(value As String)
            puserGuid = value
        End Set
    End Property
    Property AutoTempo As Boolean
        Get
            Return pAutoTempo
        End Get
        Set(value As Boolean)

            pAutoTempo = value
        End Set
    End Property
    Property CCLIcountry As String
        Get
            Return pCCLIcountry
        End Get
        Set(value As String)
            pCCLIcountry = value
        End Set
    End Property


    Property aVolume As Integer
        Get
            Return paVolume
        End Get
        Set(value As Integer)
            paVolume = value
        End Set
    End Property
    Property Splitter1 As Integer
        Get
            Return pSplitter1
        End Get
        Set(value As Integer)
            pSplitter1 = value
        End Set
    End Property
    Property Splitter2 As Integer
        Get
            Return pSplitter2
        End Get
        Set(value As Integer)
            pSplitter2 = value
        End Set
    End Property
    Property Mark2Size As Integer
        Get
            Return pMark2size
        End Get
        Set(value As Integer)
            pMark2size = value
        End Set
    End Property
    Property Mark1Size As Integer
        Get
            Return pMark1size
        End Get
        Set(value As Integer)
            pMark1size = value
        End Set
    End Property
    Property Mark0Size As Integer
        Get
            Return pMark0size
        End Get
        Set(value As Integer)
            pMark0size = value
        End Set
    End Property
    Property AccentSize As Integer
        Get
            Return pAccentsize
        End Get
        Set(value As Integer)
            pAccentsize = value
        End Set
    End Property
    Property DynamicSize As Integer
        Get
            Return pDynamicsize
        End Get
        Set(value As Integer)
            pDynamicsize = value
        End Set
    End Property
    Property BarSize As Integer
        Get
            Return pBarsize
        End Get
        Set(value As Integer)
            pBarsize = value
        End Set
    End Property
    Property NotesSize As Integer
        Get
            Return pNotessize
        End Get
        Set(value As Integer)
            pNotessize = value
        End Set
    End Property
    Property QuickSize As Integer
        Get
            Return pQuicksize
        End Get
        Set(value As Integer)
            pQuicksize = value
        End Set
    End Property

    Property ChordSize As Integer
        Get
            Return pChordsize
        End Get
        Set(value As Integer)
            pChordsize = value
        End Set
    End Property
    ''' <summary>
    ''' Held only in memory; no method in this class reads it from or saves it to the registry.
    ''' </summary>
    Dim pdpiawareSetting As Integer = 0
    Public Property dpiAwareSetting() As Integer
        Get
            Return pdpiawareSetting
        End Get
        Set(value As Integer)
            pdpiawareSetting = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the loads in order. Each step has its own Try, so an exception escaping one step still
    ''' lets the later steps run.
    ''' </summary>
    Sub New()
        pVersion = 0
        ' These black/grey colour tables remain in place only if getuserSettings fails before it
        ' rebuilds pdefault1 and pdefault2 from the stored colours.
        pdefault1 = "{\colortbl ;\red0\green0\blue0;\red128\green128\blue128;}"
        pdefault2 = "{\colortbl ;\red128\green128\blue128;\red0\green0\blue0;}"

        Try
            ' pLanguage must be set before getuserSettings runs, because that method selects the
            ' default library name by language.
            pLanguage = "English"
        Catch ex As Exception

        End Try

        Try
            ' getuserSettings also creates prtfColour and pPrintColour, so a failure here can
            ' leave those two fields Nothing.
            getuserSettings()
        Catch ex As Exception
        End Try
        Try
            ' Runs even if the user settings load failed, because dBaseName is loaded separately
            ' from every other value.
            getdbasesettings()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the settings key can be reached, then sets the language to English whatever is
    ''' stored under userLang.
    ''' </summary>
    Private Sub getLanguageSettings()

        ' Registry.GetValue returns Nothing only when the key itself is missing; for a missing
        ' value inside an existing key it returns the given default. Each "Is Nothing" test in
        ' this class is therefore a test for the whole settings key.
        If Registry.GetValue(userAppSetting, "userLang", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("userLang")

        End If
        pLanguage = "English"

    End Sub

    ''' <summary>
    ''' Loads every setting except the database name. Each value follows one pattern: if the key is
    ''' absent, write a default (or a value from PM4Setting), then read it with the same default. A
    ''' missing value inside an existing key therefore reads as the default without being written.
    ''' Every step from the library onward shares one Try, so the first failing conversion stops the
    ''' load and leaves later fields at their previous values.
    ''' </summary>
    Private Sub getuserSettings()
        ' New objects on every call, so a second call discards any edits made to the previous
        ' colour objects.
        prtfColour = New rtfColour
        pPrintColour = New rtfColour

        ' The running version is passed as the read default, so a key that exists without an
        ' AppVersion value compares equal and leaves NewAppVersion False. Because this check runs
        ' first, a missing key is created by the SetValue below, and every later Is Nothing test
        ' in the same pass finds the key present.
        Try
            'check if current version is higher than stored version number in registry
            If Registry.GetValue(userAppSetting, "AppVersion", My.Application.Info.Version.ToString) Is Nothing Then
                'set app version initially
                Registry.SetValue(userAppSetting, "AppVersion", My.Application.Info.Version.ToString)
            ElseIf Registry.GetValue(userAppSetting, "AppVersion", My.Application.Info.Version.ToString) <> My.Application.Info.Version.ToString Then
                pAppVersion = True
                Registry.SetValue(userAppSetting, "AppVersion", My.Application.Info.Version.ToString)
            Else
                pAppVersion = False
            End If

        Catch ex As Exception

        End Try
        ' Everything from here to the end of the method shares this Try. A bad stored value, such
        ' as non-numeric text for a size or a colour component above 255, ends the load at that
        ' point and goes to the message box.
        Try
            ' Only the default library name depends on the language. A stored Library value is
            ' used as-is whatever the language.
            Select Case pLanguage
                Case "French"

                    If Registry.GetValue(userAppSetting, "Library", "Tous les chants") Is Nothing Then
                        Registry.CurrentUser.CreateSubKey("Library")
                        Registry.SetValue(userAppSetting, "Library", "Tous les chants")
                        pLibrary = "Tous les chants"
                    Else
                        pLibrary = Registry.GetValue(userAppSetting, "Library", "Tous les chants").ToString
                    End If
                Case "German"
                    If Registry.GetValue(userAppSetting, "Library", "Alle Songs") Is Nothing Then
                        Registry.CurrentUser.CreateSubKey("Library")
                        Registry.SetValue(userAppSetting, "Library", "Alle Songs")
                        pLibrary = "Alle Songs"
                    Else
                        pLibrary = Registry.GetValue(userAppSetting, "Library", "Alle Songs").ToString
                    End If
                Case Else
                    ' During construction pLanguage is still "English", so this branch supplies
                    ' "All Songs" as the default.
                    If Registry.GetValue(userAppSetting, "Library", "All Songs") Is Nothing Then
                        Registry.CurrentUser.CreateSubKey("Library")
                        Registry.SetValue(userAppSetting, "Library", "All Songs")
                        pLibrary = "All Songs"
                    Else
                        pLibrary = Registry.GetValue(userAppSetting, "Library", "All Songs").ToString
                    End If
            End Select
            ' Control colours use an empty string to mean "not chosen yet", which selects the
            ' My.Settings value instead of a registry value.
            If Registry.GetValue(userAppSetting, "controlBackColour", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("controlBackColour")
                Registry.SetValue(userAppSetting, "controlBackColour", "")
            End If
            ' An empty or missing value falls back to My.Settings. A stored value wins and is
            ' copied into My.Settings, so the registry is the source when the two disagree.
            If Registry.GetValue(userAppSetting, "controlBackColour", "") = "" Then
                pcontrolBackColour = My.Settings.Backcolour
            Else
                ' ColorTranslator.FromHtml accepts forms such as "#FF0000" or a colour name. Text
                ' it cannot parse throws, which ends the whole load through the outer Catch.
                pcontrolBackColour = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "controlBackColour", ""))
                My.Settings.Backcolour = pcontrolBackColour
            End If
            ' The effective colour is always written back, so after the first load the registry
            ' holds the My.Settings colour and later loads take the stored branch.
            Registry.SetValue(userAppSetting, "controlBackColour", Drawing.ColorTranslator.ToHtml(pcontrolBackColour))

            If Registry.GetValue(userAppSetting, "controlForeColour", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("controlForeColour")
                Registry.SetValue(userAppSetting, "controlForeColour", "")
            End If
            ' Same rule as the back colour: registry when set, otherwise My.Settings.Forecolour,
            ' then written back.
            If Registry.GetValue(userAppSetting, "controlForeColour", "") = "" Then
                pcontrolForeColour = My.Settings.Forecolour
            Else
                pcontrolForeColour = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "controlForeColour", ""))
                My.Settings.Forecolour = pcontrolForeColour
            End If
            Registry.SetValue(userAppSetting, "controlForeColour", Drawing.ColorTranslator.ToHtml(pcontrolForeColour))
            If Registry.GetValue(userAppSetting, "controlMainColour", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("controlMainColour")
                Registry.SetValue(userAppSetting, "controlMainColour", "")
            End If
            ' Stored under controlMainColour and mirrored into My.Settings.MainBackcolour with the
            ' same fallback and write-back.
            If Registry.GetValue(userAppSetting, "controlMainColour", "") = "" Then
                pmainBackColour = My.Settings.MainBackcolour
            Else
                pmainBackColour = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "controlMainColour", ""))
                My.Settings.MainBackcolour = pmainBackColour
            End If
            Registry.SetValue(userAppSetting, "controlMainColour", Drawing.ColorTranslator.ToHtml(pmainBackColour))

            If Registry.GetValue(userAppSetting, "controlFontsize", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("controlFontsize")
                Registry.SetValue(userAppSetting, "controlFontsize", "")
            End If
            ' An empty value takes the size of the current My.Settings.fontctl and keeps its
            ' family.
            If Registry.GetValue(userAppSetting, "controlFontsize", "") = "" Then
                pctlFontsize = My.Settings.fontctl.Size
            Else
                ' Both this CSng parse and the ToString write use the current culture's number
                ' format, so a size such as 10.5 is written and read as "10,5" under a culture
                ' that uses a decimal comma.
                pctlFontsize = CSng(Registry.GetValue(userAppSetting, "controlFontsize", "36"))

                ' A stored size rebuilds the mirrored font as a regular Microsoft Sans Serif face
                ' at that size, replacing whatever family My.Settings.fontctl held.
                My.Settings.fontctl = New Font("Microsoft Sans Serif", pctlFontsize, FontStyle.Regular)
            End If
            Registry.SetValue(userAppSetting, "controlFontsize", pctlFontsize.ToString)
            ' Persists the My.Settings changes made above for the three colours and the control
            ' font, so they survive even if a later step in this Try fails.
            My.Settings.Save()
            If Registry.GetValue(userAppSetting, "dropAnnotColor", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("dropAnnotColor")
                Registry.SetValue(userAppSetting, "dropAnnotColor", "")
            End If
            ' Annotation colours have no My.Settings mirror; an empty value gives a fixed default
            ' colour and nothing is written back.
            If Registry.GetValue(userAppSetting, "dropAnnotColor", "") = "" Then
                pDropAnnotColor = Color.Black
            Else
                pDropAnnotColor = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "dropAnnotColor", ""))
            End If

            If Registry.GetValue(userAppSetting, "HighlightColor", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("HighlightColor")
                Registry.SetValue(userAppSetting, "HighlightColor", "")
            End If
            If Registry.GetValue(userAppSetting, "HighlightColor", "") = "" Then
                pHighlightColour = Color.Yellow
            Else
                pHighlightColour = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "HighlightColor", ""))
            End If
            If Registry.GetValue(userAppSetting, "PenColor", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("PenColor")
                Registry.SetValue(userAppSetting, "PenColor", "")
            End If
            If Registry.GetValue(userAppSetting, "PenColor", "") = "" Then
                pPenColour = Color.Black
            Else
                pPenColour = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "PenColor", ""))
            End If
            If Registry.GetValue(userAppSetting, "AnnotTextColor", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("AnnotTextColor")
                Registry.SetValue(userAppSetting, "AnnotTextColor", "")
            End If
            If Registry.GetValue(userAppSetting, "AnnotTextColor", "") = "" Then
                pAnnotTextcolour = Color.Black
            Else
                pAnnotTextcolour = Drawing.ColorTranslator.FromHtml(Registry.GetValue(userAppSetting, "AnnotTextColor", ""))
            End If
            If Registry.GetValue(userAppSetting, "MarkFont", "Arial") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("MarkFont")
                Registry.SetValue(userAppSetting, "MarkFont", "Arial")
            End If

            'get the drawmark/hightlight colour fonts
            Try
                ' The inner Try catches only ArgumentException, which FontFamily throws for a name
                ' not installed on the machine. A bad font name therefore does not stop the rest
                ' of the load.
                pMarkFont = New FontFamily(Registry.GetValue(userAppSetting, "MarkFont", "Arial").ToString)
            Catch ex As ArgumentException
                pMarkFont = FontFamily.GenericSansSerif
            End Try
            If Registry.GetValue(userAppSetting, "PageNoFont", "Arial") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("PageNoFont")
                Registry.SetValue(userAppSetting, "PageNoFont", "Arial")
            End If

            Try
                ' Same fallback as MarkFont: an unknown PageNoFont name gives GenericSansSerif
                ' instead of ending the load.
                pPageNoFont = New FontFamily(Registry.GetValue(userAppSetting, "PageNoFont", "Arial").ToString)
            Catch ex As ArgumentException
                pPageNoFont = FontFamily.GenericSansSerif
            End Try

            ' The nine size values below all follow this pattern, each with 10 as the default.
            If Registry.GetValue(userAppSetting, "Chordsize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Chordsize")
                Registry.SetValue(userAppSetting, "Chordsize", "10")
            End If
            ' CInt on stored text such as "12" gives 12; text such as "large" throws and ends the
            ' load here, leaving the later sizes at 10.
            pChordsize = CInt(Registry.GetValue(userAppSetting, "Chordsize", "10"))


            If Registry.GetValue(userAppSetting, "Quicksize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Quicksize")
                Registry.SetValue(userAppSetting, "Quicksize", "10")
            End If
            pQuicksize = CInt(Registry.GetValue(userAppSetting, "Quicksize", "10"))
            If Registry.GetValue(userAppSetting, "Notessize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Notessize")
                Registry.SetValue(userAppSetting, "Notessize", "10")
            End If
            pNotessize = CInt(Registry.GetValue(userAppSetting, "Notessize", "10"))
            If Registry.GetValue(userAppSetting, "Barsize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Barsize")
                Registry.SetValue(userAppSetting, "Barsize", "10")
            End If
            pBarsize = CInt(Registry.GetValue(userAppSetting, "Barsize", "10"))
            If Registry.GetValue(userAppSetting, "Dynamicsize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Dynamicsize")
                Registry.SetValue(userAppSetting, "Dynamicsize", "10")
            End If
            pDynamicsize = CInt(Registry.GetValue(userAppSetting, "Dynamicsize", "10"))
            If Registry.GetValue(userAppSetting, "Accentsize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Accentsize")
                Registry.SetValue(userAppSetting, "Accentsize", "10")
            End If
            pAccentsize = CInt(Registry.GetValue(userAppSetting, "Accentsize", "10"))
            If Registry.GetValue(userAppSetting, "Mark0size", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Mark0size")
                Registry.SetValue(userAppSetting, "Mark0size", "10")
            End If
            pMark0size = CInt(Registry.GetValue(userAppSetting, "Mark0size", "10"))
            If Registry.GetValue(userAppSetting, "Mark1size", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Mark1size")
                Registry.SetValue(userAppSetting, "Mark1size", "10")
            End If
            pMark1size = CInt(Registry.GetValue(userAppSetting, "Mark1size", "10"))
            If Registry.GetValue(userAppSetting, "Mark2size", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Mark2size")
                Registry.SetValue(userAppSetting, "Mark2size", "10")
            End If
            pMark2size = CInt(Registry.GetValue(userAppSetting, "Mark2size", "10"))
            ' Splitter positions default to 0, meaning nothing has been saved yet.
            If Registry.GetValue(userAppSetting, "Split1", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Split1")
                Registry.SetValue(userAppSetting, "Split1", "0")
            End If
            pSplitter1 = CInt(Registry.GetValue(userAppSetting, "Split1", "0"))
            If Registry.GetValue(userAppSetting, "Split2", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Split2")
                Registry.SetValue(userAppSetting, "Split2", "0")
            End If
            pSplitter2 = CInt(Registry.GetValue(userAppSetting, "Split2", "0"))
            ' For the colour components, a missing settings key triggers a copy from the older
            ' key. If that key exists but lacks the value, its GetValue returns the default "255",
            ' and that default is what gets written.
            If Registry.GetValue(userAppSetting, "ChordR", "255") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("ChordR")
                ' Nothing here means the older key itself is absent, so the plain default is
                ' written instead.
                If Registry.GetValue(PM4Setting, "ChordR", "255") Is Nothing Then
                    Registry.SetValue(userAppSetting, "ChordR", "255")
                Else
                    Registry.SetValue(userAppSetting, "ChordR", Registry.GetValue(PM4Setting, "ChordR", "255"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "ChordG", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("ChordG")
                If Registry.GetValue(PM4Setting, "ChordG", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "ChordG", "0")
                Else
                    Registry.SetValue(userAppSetting, "ChordG", Registry.GetValue(PM4Setting, "ChordG", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "ChordB", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("ChordB")
                If Registry.GetValue(PM4Setting, "ChordB", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "ChordB", "0")
                Else
                    Registry.SetValue(userAppSetting, "ChordB", Registry.GetValue(PM4Setting, "ChordB", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "TextR", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextR")
                If Registry.GetValue(PM4Setting, "TextR", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TextR", "0")
                Else
                    Registry.SetValue(userAppSetting, "TextR", Registry.GetValue(PM4Setting, "TextR", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "TextG", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextG")
                If Registry.GetValue(PM4Setting, "TextG", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TextG", "0")
                Else
                    Registry.SetValue(userAppSetting, "TextG", Registry.GetValue(PM4Setting, "TextG", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "TextB", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextB")
                If Registry.GetValue(PM4Setting, "TextB", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TextB", "0")
                Else
                    Registry.SetValue(userAppSetting, "TextB", Registry.GetValue(PM4Setting, "TextB", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "ChordPrintR", "255") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("ChordPrintR")
                If Registry.GetValue(PM4Setting, "ChordPrintR", "255") Is Nothing Then
                    Registry.SetValue(userAppSetting, "ChordPrintR", "255")
                Else
                    Registry.SetValue(userAppSetting, "ChordPrintR", Registry.GetValue(PM4Setting, "ChordPrintR", "255"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "ChordPrintG", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("ChordPrintG")
                If Registry.GetValue(PM4Setting, "ChordPrintG", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "ChordPrintG", "0")
                Else
                    Registry.SetValue(userAppSetting, "ChordPrintG", Registry.GetValue(PM4Setting, "ChordPrintG", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "ChordPrintB", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("ChordPrintB")
                If Registry.GetValue(PM4Setting, "ChordPrintB", "0") Is Nothing Then
                    Registry.SetValue(userAppSetting, "ChordPrintB", "0")
                Else
                    Registry.SetValue(userAppSetting, "ChordPrintB", Registry.GetValue(PM4Setting, "ChordPrintB", "0"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "TextPrintR", "128") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextPrintR")
                If Registry.GetValue(PM4Setting, "TextPrintR", "128") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TextPrintR", "128")
                Else
                    Registry.SetValue(userAppSetting, "TextPrintR", Registry.GetValue(PM4Setting, "TextPrintR", "128"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "TextPrintG", "128") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextPrintG")
                If Registry.GetValue(PM4Setting, "TextPrintG", "128") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TextPrintG", "128")
                Else
                    Registry.SetValue(userAppSetting, "TextPrintG", Registry.GetValue(PM4Setting, "TextPrintG", "128"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "TextPrintB", "128") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextPrintB")
                If Registry.GetValue(PM4Setting, "TextPrintB", "128") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TextPrintB", "128")
                Else
                    Registry.SetValue(userAppSetting, "TextPrintB", Registry.GetValue(PM4Setting, "TextPrintB", "128"))
                End If
            End If
            ' The print font size has no copy from the older key; it is seeded only with 12.
            If Registry.GetValue(userAppSetting, "TextFSize", "12") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TextFSize")
                Registry.SetValue(userAppSetting, "TextFSize", "12")

            End If
            If Registry.GetValue(userAppSetting, "BackColourR", "255") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("BackColourR")
                If Registry.GetValue(PM4Setting, "BackColourR", "255") Is Nothing Then
                    Registry.SetValue(userAppSetting, "BackColourR", "255")
                Else
                    Registry.SetValue(userAppSetting, "BackColourR", Registry.GetValue(PM4Setting, "BackColourR", "255"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "BackColourG", "255") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("BackColourG")
                If Registry.GetValue(PM4Setting, "BackColourG", "255") Is Nothing Then
                    Registry.SetValue(userAppSetting, "BackColourG", "255")
                Else
                    Registry.SetValue(userAppSetting, "BackColourG", Registry.GetValue(PM4Setting, "BackColourG", "255"))
                End If
            End If
            If Registry.GetValue(userAppSetting, "BackColourB", "255") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("BackColourB")
                If Registry.GetValue(PM4Setting, "BackColourB", "255") Is Nothing Then
                    Registry.SetValue(userAppSetting, "BackColourB", "255")
                Else
                    Registry.SetValue(userAppSetting, "BackColourB", Registry.GetValue(PM4Setting, "BackColourB", "255"))
                End If
            End If

            ' Builds the screen colours. CByte throws for values outside 0..255, for example a
            ' stored "300", and that ends the rest of the load.
            With prtfColour
                .ChordR = CByte(Registry.GetValue(userAppSetting, "ChordR", "255"))
                .ChordG = CByte(Registry.GetValue(userAppSetting, "ChordG", "0"))
                .ChordB = CByte(Registry.GetValue(userAppSetting, "ChordB", "0"))
                ' With ChordR=255, ChordG=0, ChordB=0 this gives "\red255\green0\blue0", the entry
                ' form an RTF colour table uses.
                .ChordColour = "\red" & .ChordR.ToString & "\green" & .ChordG.ToString & "\blue" & .ChordB.ToString
                .ChordCol = Drawing.Color.FromArgb(.ChordR, .ChordG, .ChordB)
                .TextR = CByte(Registry.GetValue(userAppSetting, "TextR", "0"))
                .TextG = CByte(Registry.GetValue(userAppSetting, "TextG", "0"))
                .TextB = CByte(Registry.GetValue(userAppSetting, "TextB", "0"))
                .textColour = "\red" & .TextR.ToString & "\green" & .TextG.ToString & "\blue" & .TextB.ToString
                .Textcol = Color.FromArgb(.TextR, .TextG, .TextB)
                ' With chord red and text black, pdefault1 becomes "{\colortbl
                ' ;\red255\green0\blue0;\red0\green0\blue0;}". The leading ";" is the RTF auto
                ' colour at index 0, so the chord colour is \cf1 and the text colour is \cf2;
                ' pdefault2 reverses those indexes.
                pdefault1 = "{\colortbl ;" & .ChordColour & ";" & .textColour & ";}"
                pdefault2 = "{\colortbl ;" & .textColour & ";" & .ChordColour & ";}"
                ' The background components are read as Integer rather than Byte, so an
                ' out-of-range value fails in Color.FromArgb with ArgumentException instead of in
                ' the conversion.
                Dim backR = CInt(Registry.GetValue(userAppSetting, "BackColourR", "255"))
                Dim backG = CInt(Registry.GetValue(userAppSetting, "BackColourG", "255"))
                Dim backB = CInt(Registry.GetValue(userAppSetting, "BackColourB", "255"))
                .BackColour = System.Drawing.Color.FromArgb(backR, backG, backB)
            End With

            ' The "0" read defaults here differ from the seeded print defaults (255, 0, 0 for
            ' chords and 128 for text); they only matter when the key exists but a value is
            ' missing.
            With pPrintColour
                .ChordR = CByte(Registry.GetValue(userAppSetting, "ChordPrintR", "0"))
                .ChordG = CByte(Registry.GetValue(userAppSetting, "ChordPrintG", "0"))
                .ChordB = CByte(Registry.GetValue(userAppSetting, "ChordPrintB", "0"))
                .ChordColour = "\red" & .ChordR.ToString & "\green" & .ChordG.ToString & "\blue" & .ChordB.ToString
                .ChordCol = Color.FromArgb(.ChordR, .ChordG, .ChordB)
                .TextR = CByte(Registry.GetValue(userAppSetting, "TextPrintR", "0"))
                .TextG = CByte(Registry.GetValue(userAppSetting, "TextPrintG", "0"))
                .TextB = CByte(Registry.GetValue(userAppSetting, "TextPrintB", "0"))
                .textColour = "\red" & .TextR.ToString & "\green" & .TextG.ToString & "\blue" & .TextB.ToString
                .Textcol = Color.FromArgb(.TextR, .TextG, .TextB)
                ' The print font size sits on the print colour object; savePrintFSize writes it
                ' back.
                .fSize = CInt(Registry.GetValue(userAppSetting, "TextFSize", "12"))

            End With

            If Registry.GetValue(userAppSetting, "Introsecs", "10") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("Introsecs")
                If Registry.GetValue(PM4Setting, "Introsecs", "10") Is Nothing Then
                    Registry.SetValue(userAppSetting, "Introsecs", "10")
                Else
                    Registry.SetValue(userAppSetting, "Introsecs", Registry.GetValue(PM4Setting, "Introsecs", "10"))
                End If
            End If
            ' Intro seconds use the same copy-from-older-key rule as the colours, with 10 as the
            ' default.
            pIntroSecs = CInt(Registry.GetValue(userAppSetting, "Introsecs", "10"))

            If Registry.GetValue(userAppSetting, "TempoTick", "False") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("TempoTick")
                If Registry.GetValue(PM4Setting, "TempoTick", "False") Is Nothing Then
                    Registry.SetValue(userAppSetting, "TempoTick", "False")
                Else
                    Registry.SetValue(userAppSetting, "TempoTick", Registry.GetValue(PM4Setting, "TempoTick", "False"))
                End If
            End If
            ' CBool accepts the "True"/"False" text that the Boolean save methods produce when
            ' they store a Boolean value.
            pTempoTick = CBool(Registry.GetValue(userAppSetting, "TempoTick", "False"))
            pDefaultTempo = 120

            If Registry.GetValue(userAppSetting, "PageTurn", "1") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("PageTurn")
                Registry.SetValue(userAppSetting, "PageTurn", "1")
            End If
            ' PageTurn defaults to 1; SavePageTurnUse writes it back.
            pPageturnUse = CInt(Registry.GetValue(userAppSetting, "PageTurn", "1"))

            If Registry.GetValue(userAppSetting, "minDelay", "500") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("minDelay")
                Registry.SetValue(userAppSetting, "minDelay", "500")
            End If
            pminDelay = CInt(Registry.GetValue(userAppSetting, "minDelay", "500"))


            If Registry.GetValue(userAppSetting, "Maxfsize", "36") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Maxfsize")
                Registry.SetValue(userAppSetting, "Maxfsize", "36")
            End If
            ' The stored Maxfsize value is seeded but not read; the in-memory maximum is set to 72
            ' here.
            pMaxFsize = 72

            If Registry.GetValue(userAppSetting, "Maxlines", "37") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Maxlines")
                Registry.SetValue(userAppSetting, "Maxlines", "37")
            End If
            ' Maxlines defaults to 37 and is saved by SaveMaxLines.
            pMaxLines = CInt(Registry.GetValue(userAppSetting, "Maxlines", "37"))

            If Registry.GetValue(userAppSetting, "AutoPL", "True") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("AutoPL")
                Registry.SetValue(userAppSetting, "AutoPL", "True")
            End If
            pAutoPL = CBool(Registry.GetValue(userAppSetting, "AutoPL", "True"))
            If Registry.GetValue(userAppSetting, "StartMenu", "1") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("StartMenu")
                Registry.SetValue(userAppSetting, "StartMenu", "1")
            End If
            pStartMenu = CInt(Registry.GetValue(userAppSetting, "StartMenu", "1"))
            If Registry.GetValue(userAppSetting, "ShowStartMenu", "True") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ShowStartMenu")
                Registry.SetValue(userAppSetting, "ShowStartMenu", "True")
            End If
            pShowStartMenu = CBool(Registry.GetValue(userAppSetting, "ShowStartMenu", "True"))

            If Registry.GetValue(userAppSetting, "PlayAudio", "False") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("PlayAudio")
                Registry.SetValue(userAppSetting, "PlayAudio", "False")
            End If
            pPlayAudio = CBool(Registry.GetValue(userAppSetting, "PlayAudio", "False"))

            If Registry.GetValue(userAppSetting, "ShowTempo", "False") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ShowTempo")
                Registry.SetValue(userAppSetting, "ShowTempo", "False")
            End If
            ' The property is AutoTempo, but the registry name is ShowTempo, the same name
            ' saveAutoTempo writes.
            pAutoTempo = CBool(Registry.GetValue(userAppSetting, "ShowTempo", "False"))

            If Registry.GetValue(userAppSetting, "tabVal", "5") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("tabVal")
                Registry.SetValue(userAppSetting, "tabVal", "5")
            End If
            pTabValue = CInt(Registry.GetValue(userAppSetting, "tabVal", "5"))

            If Registry.GetValue(userAppSetting, "fontInd", "4") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("fontInd")
                Registry.SetValue(userAppSetting, "fontInd", "4")
            End If
            pFontInd = CInt(Registry.GetValue(userAppSetting, "fontInd", "4"))
            ' Not loaded; see pEuroInd.
            pEuroInd = 0

            If Registry.GetValue(userAppSetting, "nsize", "10") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("nsize")
                Registry.SetValue(userAppSetting, "nsize", "10")
            End If
            pnsize = CInt(Registry.GetValue(userAppSetting, "nsize", "10"))

            If Registry.GetValue(userAppSetting, "ccli", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ccli")
                Registry.SetValue(userAppSetting, "ccli", "0")
            End If
            pCCLI = CInt(Registry.GetValue(userAppSetting, "ccli", "0"))

            If Registry.GetValue(userAppSetting, "org", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("org")
                Registry.SetValue(userAppSetting, "org", "")
            End If
            ' CStr turns an absent org value into its "" default, so Organisation is empty rather
            ' than Nothing when the key exists.
            pOrg = CStr(Registry.GetValue(userAppSetting, "org", ""))
            If Registry.GetValue(userAppSetting, "PLMode", "True") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("PLMode")
                ' PLMode is copied from the older key with no separate default branch, unlike the
                ' colour values above.
                Registry.SetValue(userAppSetting, "PLMode", My.Computer.Registry.GetValue(PM4Setting, "PLMode", "True"))


            End If
            pPLMode = CBool(Registry.GetValue(userAppSetting, "PLMode", "True"))
            If Registry.GetValue(userAppSetting, "FSpps", "0") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("FSpps")
                Registry.SetValue(userAppSetting, "FSpps", "0")

            End If
            pFSpps = CInt(Registry.GetValue(userAppSetting, "FSpps", "0"))
            If Registry.GetValue(userAppSetting, "displaymode", "3") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("displaymode")
                Registry.SetValue(userAppSetting, "displaymode", "3")


            End If
            pDisplayMode = CInt(Registry.GetValue(userAppSetting, "displaymode", "3"))
            ' Both reads here use "" as the default, so a missing or empty fonttype is written as
            ' "regular" even when the key exists. That differs from most values, which are written
            ' only when the whole key is missing.
            If Registry.GetValue(userAppSetting, "fonttype", "") Is Nothing Or Registry.GetValue(userAppSetting, "fonttype", "") = "" Then

                Registry.SetValue(userAppSetting, "fonttype", "regular")


                ' This inverts gFirstUse instead of assigning True, so the result depends on its
                ' value before construction. The else branch always clears it.
                gFirstUse = Not gFirstUse
            Else

                gFirstUse = False
            End If

            ' Any stored text other than exactly "regular", such as "bold", selects Bold.
            ' saveFontFamily writes only these two words.
            If Registry.GetValue(userAppSetting, "fonttype", "regular") = "regular" Then
                pfstyle = FontStyle.Regular
            Else
                pfstyle = FontStyle.Bold
            End If
            If Registry.GetValue(userAppSetting, "FitViewer", "True") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("FitViewer")
                Registry.SetValue(userAppSetting, "FitViewer", "True")


            End If
            ' Always True after load; see ViewerFit.
            pViewerFit = True
            If Registry.GetValue(userAppSetting, "MusicColour", "False") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("MusicColour")
                Registry.SetValue(userAppSetting, "MusicColour", "False")

            End If
            ' MusicColour defaults to False and is saved by saveMusicColour.
            pMusicColour = CBool(Registry.GetValue(userAppSetting, "MusicColour", "False"))

            ' Like fonttype, an empty or missing value is rewritten as "90", not only a missing
            ' key.
            If Registry.GetValue(userAppSetting, "ColThreshold", "90") Is Nothing Or Registry.GetValue(userAppSetting, "ColThreshold", "") = "" Then

                Registry.SetValue(userAppSetting, "ColThreshold", "90")

            End If
            pColThreshold = CInt(Registry.GetValue(userAppSetting, "ColThreshold", "90"))
            If Registry.GetValue(userAppSetting, "Username", "") Is Nothing Then


                Registry.CurrentUser.CreateSubKey("Username")
                Registry.SetValue(userAppSetting, "Username", "")

            End If
            ' ToString is safe to call here because the key is known to exist at this point, so
            ' GetValue returns the "" default rather than Nothing.
            pUsername = Registry.GetValue(userAppSetting, "Username", "").ToString

            If Registry.GetValue(userAppSetting, "showPDFtip", "True") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("showPDFtip")
                Registry.SetValue(userAppSetting, "showPDFtip", "True")
            End If

            pshowPDFtip = CBool(Registry.GetValue(userAppSetting, "showPDFtip", "True"))

            If Registry.GetValue(userAppSetting, "useBible", "True") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("useBible")
                Registry.SetValue(userAppSetting, "useBible", "True")
            End If

            pUseBible = CBool(Registry.GetValue(userAppSetting, "useBible", "True"))

            If Registry.GetValue(userAppSetting, "setAFPref", "False") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("setAFPref")
                Registry.SetValue(userAppSetting, "setAFPref", "False")
            End If

            psetPref = CBool(Registry.GetValue(userAppSetting, "setAFPref", "False"))

            If Registry.GetValue(userAppSetting, "SymbolType", "-1") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("SymbolType")
                Registry.SetValue(userAppSetting, "SymbolType", "-1")
            End If

            ' The IsNumeric check keeps a corrupt value from ending the load. For example, "4"
            ' gives 4, while "" or "x" gives -1.
            If IsNumeric(Registry.GetValue(userAppSetting, "SymbolType", "-1")) Then
                pSymbolNo = Registry.GetValue(userAppSetting, "SymbolType", "-1")
            Else
                pSymbolNo = -1
            End If

            If Registry.GetValue(userAppSetting, "MarkType", "-1") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("MarkType")
                Registry.SetValue(userAppSetting, "MarkType", "-1")
            End If

            ' Same guard as SymbolType, applied to the MarkType value.
            If IsNumeric(Registry.GetValue(userAppSetting, "MarkType", "-1")) Then
                pMarkNo = Registry.GetValue(userAppSetting, "MarkType", "-1")
            Else
                pMarkNo = -1
            End If

            If Registry.GetValue(userAppSetting, "AudioVol", "50") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("AudioVol")
                Registry.SetValue(userAppSetting, "AudioVol", "50") 'default audio volume setting
            End If
            ' Audio volume is stored under AudioVol with 50 as the default, the same name
            ' saveAudioVolume writes.
            paVolume = CInt(Registry.GetValue(userAppSetting, "AudioVol", "50"))

            If Registry.GetValue(userAppSetting, "CCLIcountry", "UK") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("CCLIcountry")
                Registry.SetValue(userAppSetting, "CCLIcountry", "UK") 'default CCLIcountry setting
            End If
            ' The country defaults to "UK" and is assigned by implicit conversion from the
            ' returned Object.
            pCCLIcountry = Registry.GetValue(userAppSetting, "CCLIcountry", "UK")

            If Registry.GetValue(userAppSetting, "userGUID", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("userGUID")
                Registry.SetValue(userAppSetting, "userGUID", "") 'default  setting
            End If
            puserGuid = Registry.GetValue(userAppSetting, "userGUID", "")

            ' Runs when the stored GUID is empty, including the seeded "" on first use. The
            ' generated value is saved at once, so later loads reuse it.
            If puserGuid = "" Then
                puserGuid = Guid.NewGuid.ToString
                Registry.SetValue(userAppSetting, "userGUID", puserGuid)
            End If
            If Registry.GetValue(userAppSetting, "userAnnotPath", "") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("userAnnotPath")
                Registry.SetValue(userAppSetting, "userAnnotPath", "") 'default  setting

            End If
            ' The path defaults to an empty string; SaveUserAnnotPath is what changes it.
            pUserAnnotPath = Registry.GetValue(userAppSetting, "userAnnotPath", "")
            If Registry.GetValue(userAppSetting, "AnnotTextSize", "12") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("AnnotTextSize")
                Registry.SetValue(userAppSetting, "AnnotTextSize", "12")

            End If
            ' Reads userAnnotTextSize, not the AnnotTextSize value seeded just above; the stored
            ' text such as "12" is converted implicitly to Single.
            pAnnotTextSize = Registry.GetValue(userAppSetting, "userAnnotTextSize", "12")

        Catch ex As Exception
            ' Any failure from the library step onward shows the exception text once, with the
            ' title from LanguageStrings.getLangMessage("Error"), and sets gMsgResult.
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the database path on its own so that a failure in the other settings does not lose it.
    ''' The default is the PM5jubaldb.vdb5 file under dataPath.
    ''' </summary>
    Sub getdbasesettings()
        Try

            If Registry.GetValue(userAppSetting, "dBase", dataPath & "\PM5jubaldb.vdb5") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("dBase")
                Registry.SetValue(userAppSetting, "dBase", dataPath & "\PM5jubaldb.vdb5")
            End If
            ' Assigns through the dBaseName property, which only stores pdbasename; SaveDBaseName
            ' writes it back.
            dBaseName = Registry.GetValue(userAppSetting, "dBase", dataPath & "\PM5jubaldb.vdb5").ToString

        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the screen chord, text and background colour components and the print chord and text
    ''' components from the two colour objects. It does not write the print font size, which
    ''' savePrintFSize handles. Any failure shows a message box instead of propagating.
    ''' </summary>
    Sub setUserSettings()
        Try

            If Registry.GetValue(userAppSetting, "ChordR", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ChordR")
            End If
            ' The components are written without a type conversion, so the registry value kind
            ' follows the runtime type of each rtfColour member.
            Registry.SetValue(userAppSetting, "ChordR", prtfColour.ChordR)
            If Registry.GetValue(userAppSetting, "ChordG", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ChordG")
            End If
            Registry.SetValue(userAppSetting, "ChordG", prtfColour.ChordG)
            If Registry.GetValue(userAppSetting, "ChordB", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ChordB")
            End If
            Registry.SetValue(userAppSetting, "ChordB", prtfColour.ChordB)
            If Registry.GetValue(userAppSetting, "TextR", "128") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextR")
            End If
            Registry.SetValue(userAppSetting, "TextR", prtfColour.TextR)
            If Registry.GetValue(userAppSetting, "TextG", "128") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextG")
            End If
            Registry.SetValue(userAppSetting, "TextG", prtfColour.TextG)
            If Registry.GetValue(userAppSetting, "TextB", "128") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextB")
            End If
            Registry.SetValue(userAppSetting, "TextB", prtfColour.TextB)
            ' This check only tests whether the settings key exists; the three writes below use
            ' the BackColourR, BackColourG and BackColourB names that getuserSettings reads.
            If Registry.GetValue(userAppSetting, "BackColour", "white") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("BackColour")
            End If
            ' The background components are written as decimal strings, for example "255" for a
            ' white background, which CInt parses on the next load.
            Registry.SetValue(userAppSetting, "BackColourR", prtfColour.BackColour.R.ToString)
            Registry.SetValue(userAppSetting, "BackColourG", prtfColour.BackColour.G.ToString)
            Registry.SetValue(userAppSetting, "BackColourB", prtfColour.BackColour.B.ToString)

            If Registry.GetValue(userAppSetting, "ChordPrintR", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ChordPrintR")
            End If
            Registry.SetValue(userAppSetting, "ChordPrintR", pPrintColour.ChordR)
            If Registry.GetValue(userAppSetting, "ChordPrintG", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ChordPrintG")
            End If
            Registry.SetValue(userAppSetting, "ChordPrintG", pPrintColour.ChordG)
            If Registry.GetValue(userAppSetting, "ChordPrintB", "0") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("ChordPrintB")
            End If
            Registry.SetValue(userAppSetting, "ChordPrintB", pPrintColour.ChordB)
            If Registry.GetValue(userAppSetting, "TextPrintR", "128") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextPrintR")
            End If
            Registry.SetValue(userAppSetting, "TextPrintR", pPrintColour.TextR)
            If Registry.GetValue(userAppSetting, "TextPrintG", "128") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextPrintG")
            End If
            Registry.SetValue(userAppSetting, "TextPrintG", pPrintColour.TextG)
            If Registry.GetValue(userAppSetting, "TextPrintB", "128") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextPrintB")
            End If
            Registry.SetValue(userAppSetting, "TextPrintB", pPrintColour.TextB)

        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

    End Sub
    ''' <summary>
    ''' Writes pLibrary whatever the language; the language branches differ only in the default
    ''' passed to the existence check.
    ''' </summary>
    Sub setLibrary()
        Select Case pLanguage
            Case "French"

                If Registry.GetValue(userAppSetting, "Library", "Tous les chants") Is Nothing Then
                    Registry.CurrentUser.CreateSubKey("Library")

                End If
            Case "German"
                If Registry.GetValue(userAppSetting, "Library", "Alle Songs") Is Nothing Then
                    Registry.CurrentUser.CreateSubKey("Library")

                End If
            Case Else
                If Registry.GetValue(userAppSetting, "Library", "All Songs") Is Nothing Then
                    Registry.CurrentUser.CreateSubKey("Library")
                End If
        End Select
        Registry.SetValue(userAppSetting, "Library", pLibrary)

    End Sub
    ''' <summary>
    ''' Writes the same displaymode value as saveDefaultDisplay; an Integer is stored as a DWORD,
    ''' which CInt reads back directly.
    ''' </summary>
    Sub setDisplayMode()
        If Registry.GetValue(userAppSetting, "displaymode", "3") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("displaymode")

        End If
        Registry.SetValue(userAppSetting, "displaymode", pDisplayMode)
    End Sub
    ''' <summary>
    ''' A Boolean is stored as the text "True" or "False", which getuserSettings converts back with
    ''' CBool.
    ''' </summary>
    Sub setPLMode()
        If Registry.GetValue(userAppSetting, "PLMode", "True") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("PLMode")

        End If
        Registry.SetValue(userAppSetting, "PLMode", pPLMode)
    End Sub
    ''' <summary>
    ''' Saves FSpps as an Integer value.
    ''' </summary>
    Sub setFSpps()
        If Registry.GetValue(userAppSetting, "FSpps", "0") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("FSpps")

        End If
        Registry.SetValue(userAppSetting, "FSpps", pFSpps)
    End Sub
    ''' <summary>
    ''' Persists only the intro seconds; TempoTick has its own save in saveTempoTick.
    ''' </summary>
    Public Sub setTempoSettings()
        If Registry.GetValue(userAppSetting, "Introsecs", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Introsecs")

        End If
        Registry.SetValue(userAppSetting, "Introsecs", pIntroSecs)
    End Sub
    ''' <summary>
    ''' Saves TempoTick as "True"/"False" text.
    ''' </summary>
    Sub saveTempoTick()
        If Registry.GetValue(userAppSetting, "TempoTick", "False") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("TempoTick")
        End If
        Registry.SetValue(userAppSetting, "TempoTick", pTempoTick)
    End Sub
    ''' <summary>
    ''' Writes the same displaymode value as setDisplayMode; the only difference is the "0"
    ''' existence-check default, which does not change what is written.
    ''' </summary>
    Sub saveDefaultDisplay()

        If Registry.GetValue(userAppSetting, "displaymode", "0") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("displaymode")

        End If
        Registry.SetValue(userAppSetting, "displaymode", pDisplayMode)
    End Sub
    ''' <summary>
    ''' Saves AudioVol, which getuserSettings reads back with 50 as the default.
    ''' </summary>
    Sub saveAudioVolume()
        If Registry.GetValue(userAppSetting, "AudioVol", "50") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("AudioVol") 'default audio volume setting
        End If
        Registry.SetValue(userAppSetting, "AudioVol", paVolume)

    End Sub
    ''' <summary>
    ''' Writes CCLIcountry unchanged; an empty country is stored as an empty string.
    ''' </summary>
    Sub saveCCLIcountry()
        If Registry.GetValue(userAppSetting, "CCLIcountry", "UK") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("CCLIcountry") 'default CClicountry setting
        End If
        Registry.SetValue(userAppSetting, "CCLIcountry", pCCLIcountry)

    End Sub
    ''' <summary>
    ''' Saves the first splitter position under Split1, the name getuserSettings reads.
    ''' </summary>
    Sub saveSplitter1()
        If Registry.GetValue(userAppSetting, "Split1", "0") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Split1")
        End If
        Registry.SetValue(userAppSetting, "Split1", pSplitter1)
    End Sub
    ''' <summary>
    ''' Saves the second splitter position under Split2.
    ''' </summary>
    Sub saveSplitter2()
        If Registry.GetValue(userAppSetting, "Split2", "0") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Split2")
        End If
        Registry.SetValue(userAppSetting, "Split2", pSplitter2)
    End Sub

    ''' <summary>
    ''' The nine size save methods from here to saveMark2Size share one shape: check the key, then
    ''' write the field as an Integer under the name getuserSettings reads.
    ''' </summary>
    Sub saveChordSize()
        If Registry.GetValue(userAppSetting, "Chordsize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Chordsize")

        End If
        Registry.SetValue(userAppSetting, "Chordsize", pChordsize)
    End Sub
    Sub saveQuickSize()
        If Registry.GetValue(userAppSetting, "Quicksize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Quicksize")

        End If
        Registry.SetValue(userAppSetting, "Quicksize", pQuicksize)
    End Sub
    Sub saveNotesSize()
        If Registry.GetValue(userAppSetting, "Notessize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Notessize")

        End If
        Registry.SetValue(userAppSetting, "Notessize", pNotessize)
    End Sub
    Sub saveBarSize()
        If Registry.GetValue(userAppSetting, "Barsize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Barsize")

        End If
        Registry.SetValue(userAppSetting, "Barsize", pBarsize)
    End Sub
    Sub saveDynamicSize()
        If Registry.GetValue(userAppSetting, "Dynamicsize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Dynamicsize")

        End If
        Registry.SetValue(userAppSetting, "Dynamicsize", pDynamicsize)
    End Sub
    Sub saveAccentSize()
        If Registry.GetValue(userAppSetting, "Accentsize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Accentsize")
        End If
        Registry.SetValue(userAppSetting, "Accentsize", pAccentsize)
    End Sub
    Sub saveMark0Size()
        If Registry.GetValue(userAppSetting, "Mark0size", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Mark0size")

        End If
        Registry.SetValue(userAppSetting, "Mark0size", pMark0size)
    End Sub
    Sub saveMark1Size()
        If Registry.GetValue(userAppSetting, "Mark1size", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Mark1size")
        End If
        Registry.SetValue(userAppSetting, "Mark1size", pMark1size)
    End Sub
    Sub saveMark2Size()
        If Registry.GetValue(userAppSetting, "Mark2size", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("Mark2size")

        End If
        Registry.SetValue(userAppSetting, "Mark2size", pMark2size)
    End Sub
    ''' <summary>
    ''' Writes under PageNosize, which getuserSettings does not read, so the saved size is not
    ''' restored on the next load.
    ''' </summary>
    Sub savePageNoSize()
        If Registry.GetValue(userAppSetting, "PageNosize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("PageNosize")

        End If
        Registry.SetValue(userAppSetting, "PageNosize", pPageNoSize)
    End Sub
    ''' <summary>
    ''' Persists UseBible as "True"/"False" text.
    ''' </summary>
    Sub saveUseBible()

        If Registry.GetValue(userAppSetting, "useBible", "True") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("useBible")
        End If

        Registry.SetValue(userAppSetting, "useBible", pUseBible)

    End Sub
    ''' <summary>
    ''' Persists setpref under setAFPref.
    ''' </summary>
    Sub saveSetPref()

        If Registry.GetValue(userAppSetting, "setAFPref", "False") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("setAFPref")
        End If

        Registry.SetValue(userAppSetting, "setAFPref", psetPref)

    End Sub

    ''' <summary>
    ''' Saves the control back colour as an HTML colour string and also updates My.Settings, but
    ''' does not call My.Settings.Save; the next load's write-back keeps the two in step.
    ''' </summary>
    Sub saveCtlBackColour()

        If Registry.GetValue(userAppSetting, "controlBackColour", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("controlBackColour")
            Registry.SetValue(userAppSetting, "controlBackColour", "")

        End If

        Registry.SetValue(userAppSetting, "controlBackColour", Drawing.ColorTranslator.ToHtml(pcontrolBackColour))
        My.Settings.Backcolour = pcontrolBackColour
    End Sub
    ''' <summary>
    ''' Same registry and My.Settings update as saveCtlBackColour, for the fore colour.
    ''' </summary>
    Sub saveCtlForeColour()
        If Registry.GetValue(userAppSetting, "controlForeColour", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("controlForeColour")
            Registry.SetValue(userAppSetting, "controlForeColour", "")
        End If
        Registry.SetValue(userAppSetting, "controlForeColour", Drawing.ColorTranslator.ToHtml(pcontrolForeColour))
        My.Settings.Forecolour = pcontrolForeColour
    End Sub
    ''' <summary>
    ''' Same pattern for the main back colour, stored under controlMainColour.
    ''' </summary>
    Sub saveMainBackColour()
        If Registry.GetValue(userAppSetting, "controlMainColour", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("controlMainColour")
            Registry.SetValue(userAppSetting, "controlMainColour", "")
        End If
        Registry.SetValue(userAppSetting, "controlMainColour", Drawing.ColorTranslator.ToHtml(pmainBackColour))
        My.Settings.MainBackcolour = pmainBackColour
    End Sub
    ''' <summary>
    ''' Unlike the load, this keeps the current My.Settings.fontctl family and changes only the
    ''' size; it also does not call My.Settings.Save.
    ''' </summary>
    Sub saveCtlFontsize()
        If Registry.GetValue(userAppSetting, "controlFontsize", "36") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("controlFontsize")
            Registry.SetValue(userAppSetting, "controlFontsize", "36")
        End If
        ' The size is written with the current culture's number format, which getuserSettings
        ' parses with the same culture.
        Registry.SetValue(userAppSetting, "controlFontsize", pctlFontsize.ToString)
        My.Settings.fontctl = New Font(My.Settings.fontctl.Name, pctlFontsize, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Writes the drop annotation colour as HTML text; a colour with a name, such as Color.Black,
    ''' is written by name, and an unnamed one such as FromArgb(255,0,0) as "#FF0000".
    ''' </summary>
    Sub saveAnnotColour()

        If Registry.GetValue(userAppSetting, "dropAnnotColor", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("dropAnnotColor")
            Registry.SetValue(userAppSetting, "dropAnnotColor", "")
        End If
        Registry.SetValue(userAppSetting, "dropAnnotColor", Drawing.ColorTranslator.ToHtml(pDropAnnotColor))

    End Sub
    ''' <summary>
    ''' Saves the highlight colour in the same HTML form that getuserSettings reads.
    ''' </summary>
    Sub saveHighlightColour()

        If Registry.GetValue(userAppSetting, "HighlightColor", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("HighlightColor")
            Registry.SetValue(userAppSetting, "HighlightColor", "")
        End If
        Registry.SetValue(userAppSetting, "HighlightColor", Drawing.ColorTranslator.ToHtml(pHighlightColour))

    End Sub
    ''' <summary>
    ''' Saves the pen colour under PenColor.
    ''' </summary>
    Sub savePencilColour()

        If Registry.GetValue(userAppSetting, "PenColor", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("PenColor")
            Registry.SetValue(userAppSetting, "PenColor", "")
        End If
        Registry.SetValue(userAppSetting, "PenColor", Drawing.ColorTranslator.ToHtml(pPenColour))

    End Sub
    ''' <summary>
    ''' Saves the annotation text colour under AnnotTextColor.
    ''' </summary>
    Sub saveAnnotTextColour()

        If Registry.GetValue(userAppSetting, "AnnotTextColor", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("AnnotTextColor")
            Registry.SetValue(userAppSetting, "AnnotTextColor", "")
        End If
        Registry.SetValue(userAppSetting, "AnnotTextColor", Drawing.ColorTranslator.ToHtml(pAnnotTextcolour))

    End Sub
    ''' <summary>
    ''' Seeds AnnotTextSize but writes the real value to userAnnotTextSize, the name the load reads.
    ''' </summary>
    Sub saveAnnotTextSize()

        If Registry.GetValue(userAppSetting, "AnnotTextSize", "12") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("AnnotTextSize")
            Registry.SetValue(userAppSetting, "AnnotTextSize", "12")
        End If
        Registry.SetValue(userAppSetting, "userAnnotTextSize", pAnnotTextSize)

    End Sub
    ''' <summary>
    ''' Saves the family name. After a load that fell back to GenericSansSerif, this stores that
    ''' fallback family's name, so the fallback becomes the saved choice.
    ''' </summary>
    Sub saveMarkFont()

        If Registry.GetValue(userAppSetting, "MarkFont", "Arial") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("MarkFont")
            Registry.SetValue(userAppSetting, "MarkFont", "Arial")
        End If
        Registry.SetValue(userAppSetting, "MarkFont", pMarkFont.Name)

    End Sub
    ''' <summary>
    ''' Saves the page number font family name in the same way as saveMarkFont.
    ''' </summary>
    Sub savePageNoFont()

        If Registry.GetValue(userAppSetting, "PageNoFont", "Arial") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("PageNoFont")
            Registry.SetValue(userAppSetting, "PageNoFont", "Arial")
        End If
        Registry.SetValue(userAppSetting, "PageNoFont", pPageNoFont.Name)

    End Sub

    ''' <summary>
    ''' Persists showPDFtip as Boolean text.
    ''' </summary>
    Sub saveShowPDFtip()

        If Registry.GetValue(userAppSetting, "showPDFtip", "True") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("showPDFtip")

        End If
        Registry.SetValue(userAppSetting, "showPDFtip", pshowPDFtip)


    End Sub
    ''' <summary>
    ''' Persists MusicColour as Boolean text.
    ''' </summary>
    Sub saveMusicColour()

        If Registry.GetValue(userAppSetting, "MusicColour", "False") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("MusicColour")

        End If
        Registry.SetValue(userAppSetting, "MusicColour", pMusicColour)


    End Sub
    ''' <summary>
    ''' Written as text through ToString, so -1 is stored as "-1", which passes the IsNumeric guard
    ''' when it is loaded.
    ''' </summary>
    Sub saveMusicSymbol()

        If Registry.GetValue(userAppSetting, "SymbolType", "-1") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("SymbolType")
        End If
        Registry.SetValue(userAppSetting, "SymbolType", pSymbolNo.ToString)

    End Sub
    ''' <summary>
    ''' Saves MarkNo as text in the same way.
    ''' </summary>
    Sub saveMarkType()

        If Registry.GetValue(userAppSetting, "MarkType", "-1") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("MarkType")
        End If
        Registry.SetValue(userAppSetting, "MarkType", pMarkNo.ToString)

    End Sub

    ''' <summary>
    ''' Writes ColThreshold as an Integer; the load treats only a missing or empty value as needing
    ''' the "90" default.
    ''' </summary>
    Sub saveColThreshold()

        If Registry.GetValue(userAppSetting, "ColThreshold", "90") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("ColThreshold")

        End If
        Registry.SetValue(userAppSetting, "ColThreshold", pColThreshold)


    End Sub

    ''' <summary>
    ''' The value is written, but getuserSettings sets ViewerFit to True without reading it.
    ''' </summary>
    Sub saveFitViewer()

        If Registry.GetValue(userAppSetting, "FitViewer", "False") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("FitViewer")

        End If
        Registry.SetValue(userAppSetting, "FitViewer", pViewerFit)


    End Sub

    ''' <summary>
    ''' Saves the tab value under tabVal.
    ''' </summary>
    Sub saveTabValue()

        If Registry.GetValue(userAppSetting, "tabVal", "5") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("tabVal")

        End If
        Registry.SetValue(userAppSetting, "tabVal", pTabValue)

    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so a failed write leaves the old stored size with no message to
    ''' the caller.
    ''' </summary>
    Sub savePrintFSize()
        Try
            If Registry.GetValue(userAppSetting, "TextFSize", "12") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("TextFSize")

            End If
            Registry.SetValue(userAppSetting, "TextFSize", pPrintColour.fSize)
        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Saves the font index and the regular/bold choice together; like savePrintFSize, it swallows
    ''' failures.
    ''' </summary>
    Sub saveFontFamily()
        Try
            If Registry.GetValue(userAppSetting, "fontInd", "4") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("fontInd")

            End If
            Registry.SetValue(userAppSetting, "fontInd", pFontInd)

            If Registry.GetValue(userAppSetting, "fonttype", "regular") Is Nothing Then

                Registry.CurrentUser.CreateSubKey("fonttype")

            End If

            ' Any style other than Regular, including Italic, is written as "bold", which reloads
            ' as Bold.
            If pfstyle = FontStyle.Regular Then
                Registry.SetValue(userAppSetting, "fonttype", "regular")
            Else
                Registry.SetValue(userAppSetting, "fonttype", "bold")
            End If
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Saves PlayAudio as Boolean text.
    ''' </summary>
    Sub SavePlayAudio()
        If Registry.GetValue(userAppSetting, "PlayAudio", "False") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("PlayAudio")

        End If
        Registry.SetValue(userAppSetting, "PlayAudio", pPlayAudio)

    End Sub
    ''' <summary>
    ''' Saves AutoPL as Boolean text.
    ''' </summary>
    Sub saveAutoPL()
        If Registry.GetValue(userAppSetting, "AutoPL", "True") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("AutoPL")

        End If
        Registry.SetValue(userAppSetting, "AutoPL", pAutoPL)

    End Sub
    ''' <summary>
    ''' Writes AutoTempo under ShowTempo, matching the load.
    ''' </summary>
    Sub saveAutoTempo()
        If Registry.GetValue(userAppSetting, "ShowTempo", "False") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("ShowTempo")

        End If
        Registry.SetValue(userAppSetting, "ShowTempo", pAutoTempo)

    End Sub
    ''' <summary>
    ''' Saves the start menu choice as an Integer.
    ''' </summary>
    Sub SaveStartMenu()
        If Registry.GetValue(userAppSetting, "StartMenu", "1") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("StartMenu")

        End If
        Registry.SetValue(userAppSetting, "StartMenu", pStartMenu)

    End Sub
    ''' <summary>
    ''' Saves whether the start menu is shown.
    ''' </summary>
    Sub SaveShowStart()
        If Registry.GetValue(userAppSetting, "ShowStartMenu", "True") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("ShowStartMenu")

        End If
        Registry.SetValue(userAppSetting, "ShowStartMenu", pShowStartMenu)

    End Sub

    ''' <summary>
    ''' Writes the path held by dBaseName; a Nothing path throws from SetValue and, with no Try
    ''' here, reaches the caller.
    ''' </summary>
    Sub SaveDBaseName()
        If Registry.GetValue(userAppSetting, "dBase", dataPath & "\PM5jubaldb.vdb5") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("dBase")

        End If
        Registry.SetValue(userAppSetting, "dBase", pdbasename)

    End Sub
    ''' <summary>
    ''' Writes only the EuroInd number under EuroInt; the language choice itself is written by
    ''' setuserLang.
    ''' </summary>
    Sub saveLanguage()
        If Registry.GetValue(userAppSetting, "EuroInt", "0") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("EuroInt")

        End If
        Registry.SetValue(userAppSetting, "EuroInt", pEuroInd)

    End Sub
    ''' <summary>
    ''' Saves nSize under nsize.
    ''' </summary>
    Sub saveNsize()
        If Registry.GetValue(userAppSetting, "nsize", "10") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("nsize")

        End If
        Registry.SetValue(userAppSetting, "nsize", pnsize)

    End Sub
    ''' <summary>
    ''' Saves the CCLI number under ccli.
    ''' </summary>
    Sub saveCCLI()
        If Registry.GetValue(userAppSetting, "ccli", "0") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("ccli")

        End If
        Registry.SetValue(userAppSetting, "ccli", pCCLI)

    End Sub
    ''' <summary>
    ''' Saves the organisation under org.
    ''' </summary>
    Sub saveOrg()
        If Registry.GetValue(userAppSetting, "org", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("org")

        End If
        Registry.SetValue(userAppSetting, "org", pOrg)

    End Sub
    Sub ValidateKey(ByVal strKey As String)
        pValidKey = True
    End Sub

    ''' <summary>
    ''' Saves PageTurn as an Integer.
    ''' </summary>
    Sub SavePageTurnUse()
        If Registry.GetValue(userAppSetting, "PageTurn", "1") Is Nothing Then

            Registry.CurrentUser.CreateSubKey("PageTurn")

        End If

        Registry.SetValue(userAppSetting, "PageTurn", pPageturnUse)

    End Sub
    ''' <summary>
    ''' Saves Maxlines.
    ''' </summary>
    Sub SaveMaxLines()
        If Registry.GetValue(userAppSetting, "Maxlines", "37") Is Nothing Then

            Registry.CurrentUser.CreateSubKey("Maxlines")

        End If

        Registry.SetValue(userAppSetting, "Maxlines", pMaxLines)

    End Sub
    ''' <summary>
    ''' Saves the minimum delay under minDelay, the name getuserSettings reads with a default of
    ''' 500.
    ''' </summary>
    Sub setPageturnDelay()
        If Registry.GetValue(userAppSetting, "minDelay", "500") Is Nothing Then

            Registry.CurrentUser.CreateSubKey("minDelay")

        End If

        Registry.SetValue(userAppSetting, "minDelay", pminDelay)

    End Sub

    ''' <summary>
    ''' The registry is written before the field, so if SetValue throws, Username keeps its old
    ''' value and the exception reaches the caller.
    ''' </summary>
    Sub Saveusername(ByVal strUsername As String)

        Registry.SetValue(userAppSetting, "Username", strUsername)

        pUsername = strUsername
    End Sub

    ''' <summary>
    ''' Writes the registry and then the field, in the same order as Saveusername.
    ''' </summary>
    Sub SaveUserAnnotPath(ByVal strUserAnnotPath As String)

        Registry.SetValue(userAppSetting, "userAnnotPath", strUserAnnotPath)

        pUserAnnotPath = strUserAnnotPath
    End Sub

    ''' <summary>
    ''' Saves the global picFolder under imgFolder; defpicFolder is used only as the existence-check
    ''' default.
    ''' </summary>
    Sub setPicFolder()

        If Registry.GetValue(userAppSetting, "imgFolder", defpicFolder) Is Nothing Then
            Registry.CurrentUser.CreateSubKey("imgFolder")
        End If

        Registry.SetValue(userAppSetting, "imgFolder", picFolder)

    End Sub

    ''' <summary>
    ''' Maps pLanguage to a two-letter code and switches the culture. Any language other than French
    ''' or German is treated as English.
    ''' </summary>
    Sub setuserLang()
        If Registry.GetValue(userAppSetting, "userLang", "") Is Nothing Then
            Registry.CurrentUser.CreateSubKey("userLang")
        End If
        Select Case pLanguage
            Case "French"
                Registry.SetValue(userAppSetting, "userLang", "FR")
                ' Culture changes apply only to the current thread. From then on the culture also
                ' governs number formatting, so a later saveCtlFontsize under fr-FR writes 10.5 as
                ' "10,5".
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
                Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("fr-FR")
            Case "German"

                Registry.SetValue(userAppSetting, "userLang", "DE")
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de-DE")
            Case Else

                Registry.SetValue(userAppSetting, "userLang", "EN")
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")

        End Select
    End Sub

End Class
