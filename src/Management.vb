''' <summary>
''' The management hub: moving the library in and out, its lists, preferences and the database.
''' The screens it opens come back here through Management.Show.
''' </summary>
Public Class Management

    Private Sub Management_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each ctl As Control In tlpMain.Controls
            ctl.Text = getLangString(ctl.Text)
        Next
        tsbStart.Text = getLangString(tsbStart.Text)
        settablelayout(tlpMain, 1.2)
        settoolstrip(tsMain)
    End Sub

    ''' <summary>
    ''' The hub hides while a screen it opened shows, and shows again when that screen closes,
    ''' unless the screen went to the home form.
    ''' </summary>
    Private Sub openScreen(frm As Form)
        frm.Show()
        Hide()
        AddHandler frm.FormClosed, Sub() If Not frmHome.Visible Then Show()
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        openScreen(Backupnew)
    End Sub

    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click
        openScreen(Restorenew)
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        openScreen(Export)
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        frmImp = Nothing
        If New ImportPMzip().ShowDialog() = DialogResult.OK AndAlso frmImp IsNot Nothing Then frmImp.ShowDialog()
    End Sub

    Private Sub btnLibraries_Click(sender As Object, e As EventArgs) Handles btnLibraries.Click
        openScreen(ManageLibs2)
    End Sub

    Private Sub btnCategories_Click(sender As Object, e As EventArgs) Handles btnCategories.Click
        openScreen(ManageCats2)
    End Sub

    Private Sub btnAuthors_Click(sender As Object, e As EventArgs) Handles btnAuthors.Click
        openScreen(ManageAuthors)
    End Sub

    Private Sub btnPreferences_Click(sender As Object, e As EventArgs) Handles btnPreferences.Click
        g_caller = 1
        openScreen(myPreferences)
    End Sub

    Private Sub btnPack_Click(sender As Object, e As EventArgs) Handles btnPack.Click
        VistaDBConn.doPackdb()
    End Sub

    Private Sub btnChangeData_Click(sender As Object, e As EventArgs) Handles btnChangeData.Click
        AFmodule.changedb()
    End Sub

    Private Sub tsbStart_Click(sender As Object, e As EventArgs) Handles tsbStart.Click
        frmHome.Show()
        Close()
    End Sub
End Class
