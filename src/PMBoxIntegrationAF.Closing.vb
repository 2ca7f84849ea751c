' Handles the form's shutdown: a close the user starts is refused while mbUpdating is set, and
' after the form has closed, its four grids are unbound from their data.
Imports VistaDB
Imports VistaDB.Engine
Imports VistaDB.DDA

Imports Scripting
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Syncfusion.Windows.Forms
Imports System
Imports System.ServiceModel

Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

    Private Sub PMboxIntegration_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        dgvLocal.DataSource = Nothing
        dgvLocalPL.DataSource = Nothing
        dgvPMBox.DataSource = Nothing
        dgvBoxPL.DataSource = Nothing
    End Sub
    Private Sub PMboxIntegration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only user closes are blocked; other close reasons, such as Windows shutdown or
        ' Application.Exit, still proceed mid-update.
        If e.CloseReason = CloseReason.UserClosing AndAlso mbUpdating Then
            e.Cancel = True
        End If
    End Sub

End Class
