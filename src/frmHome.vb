Imports System.IO
''' <summary>
''' The home form: it finishes start-up behind the licence gate and opens every screen.
''' </summary>
Public Class frmHome
    ''' <summary>
    ''' Set by UpdateApp just before the installer starts; the program then closes without prompts.
    ''' </summary>
    Public mbgetupdate As Boolean = False

    Private Sub frmHome_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each fontFile As String In Directory.GetFiles(fontFolder)
            pfc.AddFontFile(fontFile)
        Next
        ff = fontFamilyAt(CurrentUser.FontIndex)
        setSubChords()
        initialisedb()
        If gDBnotfound Then
            Close()
            Exit Sub
        End If
        gdefTempo = CurrentUser.DefaultTempo
        GdViewerEx.InitialiseFontChords()
        If gFirstUse Then offerOldImport()
        checkUpdate()
        For Each ctl As Control In tlpMain.Controls
            ctl.Text = getLangString(ctl.Text)
        Next
        For Each item As ToolStripItem In tsMain.Items
            item.Text = getLangString(item.Text)
        Next
        settablelayout(tlpMain, 1)
        settoolstrip(tsMain)
    End Sub

    ''' <summary>
    ''' The family of a font-list entry, the list being the families in name order (Mono's GDI+
    ''' orders pfc.Families by the font files' folder). Mono's GDI+ gives a private font no metrics
    ''' (Font.Height fails in every label and text box); there the installed family of the same name
    ''' is used.
    ''' </summary>
    Public Shared Function fontFamilyAt(i As Integer) As FontFamily
        Dim family = pfc.Families.OrderBy(Function(f) f.Name, StringComparer.Ordinal).ElementAt(i)
        Try
            Dim h As Integer = New Font(family, 12).Height
            Return family
        Catch ex As ArgumentException
            Return New FontFamily(family.Name)
        End Try
    End Function

    ''' <summary>
    ''' The chord suffixes that IsChordLn and the chord builder read. IsChordLn compares from
    ''' the second item on, and "maj" is handled before its lookup.
    ''' </summary>
    Public Shared Sub setSubChords()
        subChords = New Collection From {"maj", "sus", "add", "dim", "aug"}
    End Sub

    ''' <summary>
    ''' Offers the import of an older edition's library when one is found on first use.
    ''' </summary>
    Private Sub offerOldImport()
        checkOtherVersions.checkOtherPMs()
        If Not gbOtherExists Then Exit Sub
        If ShowMessageBox(getLangMessage("An earlier edition's library was found. Do you want to import its songs?"), getLangMessage("Import"), getLangString("Yes"), getLangString("No")) = DialogResult.OK Then
            frmImp = checkOtherVersions.oldEditionImport()
            If frmImp IsNot Nothing Then frmImp.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Compares the song box's latest version with this one and offers the update when newer.
    ''' </summary>
    Public Sub checkUpdate()
        Try
            Using client As New PM5WebService.PM5userSoapClient
                gNewVersion = WebCall(Function() client.getPMAFversion("SERVICE_KEY_PLACEHOLDER"))
            End Using
            If New Version(gNewVersion) > My.Application.Info.Version Then
                UpdateApp.ShowDialog()
                If mbgetupdate Then
                    gClosingDown = True
                    Close()
                End If
            End If
        Catch ex As Exception
            ' No answer from the service: the check is left for the next start.
        End Try
    End Sub

    Private Sub frmHome_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        If gRefreshSongs Or gRefreshPLs Then
            gRefreshSongs = False
            gRefreshPLs = False
            curSongs = New Collection
            If Application.OpenForms.OfType(Of AllSongs).Any() Then AllSongs.RefreshData()
        End If
    End Sub

    Private Sub btnAllSongs_Click(sender As Object, e As EventArgs) Handles btnAllSongs.Click
        AllSongs.Show()
        AllSongs.BringToFront()
    End Sub

    Private Sub btnNewSong_Click(sender As Object, e As EventArgs) Handles btnNewSong.Click
        AllSongs.Show()
        AllSongs.btnAddsong.PerformClick()
    End Sub

    Private Sub btnBox_Click(sender As Object, e As EventArgs) Handles btnBox.Click
        PMBoxIntegrationAF.Show()
        PMBoxIntegrationAF.BringToFront()
    End Sub

    Private Sub btnVoucher_Click(sender As Object, e As EventArgs) Handles btnVoucher.Click
        If RedeemVoucher.ShowDialog() = DialogResult.OK And gVoucherAction Then btnBox.PerformClick()
    End Sub

    Private Sub btnPreferences_Click(sender As Object, e As EventArgs) Handles btnPreferences.Click
        g_caller = 0
        myPreferences.Show()
        Hide()
    End Sub

    Private Sub btnManagement_Click(sender As Object, e As EventArgs) Handles btnManagement.Click
        Management.Show()
        Hide()
    End Sub

    Private Sub tsbHelp_Click(sender As Object, e As EventArgs) Handles tsbHelp.Click
        openPDFhelp()
    End Sub

    Private Sub tsbExit_Click(sender As Object, e As EventArgs) Handles tsbExit.Click
        Close()
    End Sub
End Class
