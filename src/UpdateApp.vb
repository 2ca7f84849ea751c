' Downloads the installer for the version in gNewVersion into the Updates folder under dataPath,
' shows its progress, and then launches it. The button captions act as the form's state:
' Cancel_Button reads "Cancel" only while a transfer runs, and btnStartDownload moves through
' Download, Downloading and Install update, so the click handlers branch on the localized text.
' Clicking the download button starts an asynchronous WebClient transfer whose progress and
' completion events update the form. Completion either resets the form after a failure or calls
' finishDownload to offer installation. Closing the form cancels any running transfer.
Imports System.Net
Imports System.ComponentModel

Public Class UpdateApp
    ''' <summary>
    ''' Full installer path, set in Load and shared by the download, the cleanup after a failed
    ''' transfer, and the launch in doUpdate.
    ''' </summary>
    Dim strDownloadFile As String = ""
    ''' <summary>
    ''' Stays Nothing until the first download starts, which is why every use checks for Nothing
    ''' first.
    ''' </summary>
    Dim client As WebClient
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' While a transfer runs, this click only cancels it; client_DownloadCompleted then resets
        ' the captions, and a later click closes the form.
        If Cancel_Button.Text = getLangString("Cancel") Then
            Try
                If client IsNot Nothing Then
                    If client.IsBusy Then
                        ' Cancelling raises DownloadFileCompleted with Cancelled set, so the
                        ' partial file is removed there.
                        client.CancelAsync()
                    End If
                End If
            Catch ex As Exception
            End Try
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub client_ProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs)
        ' Converting to Double keeps the division fractional; for example, 5,242,880 of 10,485,760
        ' bytes gives 50 and the label "5.000Mb of 10.000Mb".
        Dim bytesIn As Double = Double.Parse(e.BytesReceived.ToString)
        Dim totalBytes As Double = Double.Parse(e.TotalBytesToReceive.ToString)
        Dim percentage As Double = bytesIn / totalBytes * 100
        lblstatus.Text = Format((bytesIn / 1024 / 1024), "0.000") & "Mb of " & Format((totalBytes / 1024 / 1024), "0.000") & "Mb"
        ' The bar only moves when the total size is positive, and truncation keeps 49.9 at 49.
        If totalBytes > 0 Then
            ProgressBar1.Value = Integer.Parse(Math.Truncate(percentage).ToString())
        End If
    End Sub

    Private Sub client_DownloadCompleted(sender As Object, e As AsyncCompletedEventArgs)
        If e.Cancelled = True OrElse e.Error IsNot Nothing Then
            ' A partial file is deleted so the FileExists check in btnStartDownload_Click cannot
            ' mistake it for a finished installer.
            If My.Computer.FileSystem.FileExists(strDownloadFile) = True Then
                My.Computer.FileSystem.DeleteFile(strDownloadFile)
            End If
            ' Cancellation takes precedence, so a cancelled transfer shows the cancelled message
            ' even when an error is also set.
            If e.Error IsNot Nothing AndAlso Not e.Cancelled Then
                updateStatus(e.Error.Message)
            Else
                updateStatus(getLangString("Download cancelled"))
            End If
            Cancel_Button.Text = getLangString("Close")
            btnStartDownload.Text = getLangString("Download")
            btnStartDownload.Enabled = True
            ProgressBar1.Visible = False
            lblUpdate.Visible = False
            lblLocn.Visible = False
        Else
            updateStatus(getLangString("Download Complete"))
            finishDownload()
        End If
    End Sub

    Private Sub finishDownload()
        Cancel_Button.Text = getLangString("Close")
        btnStartDownload.Text = getLangString("Install update")
        btnStartDownload.Enabled = True
        ProgressBar1.Visible = False
        ' A height of 0 leaves the label free to grow in height, so long text wraps within the
        ' panel's width.
        lblUpdate.MaximumSize = New Size(TableLayoutPanel1.Width - 10, 0)
        lblUpdate.Visible = True
        lblUpdate.Text = getLangString("If you click 'Install update' MibeVel will close and the installation will begin.")
        Me.CenterToScreen()
    End Sub

    Private Sub UpdateApp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If client IsNot Nothing Then
                If client.IsBusy Then
                    client.CancelAsync()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setPanel(TableLayoutPanel1)
        lblCurversion.Text = "Current version: " & My.Application.Info.Version.ToString
        lblNewversion.Text = "New version: " & gNewVersion
        ' The same file name is appended to the UpdatesAddress setting to form the download URL.
        strDownloadFile = dataPath & "\Updates\PMAF_" & gNewVersion & ".msi"
        ProgressBar1.Visible = False
        lblUpdate.Visible = False
        lblLocn.Visible = False
        lblstatus.Text = ""
        Cancel_Button.Text = getLangString("Close")
        If My.Computer.FileSystem.FileExists(strDownloadFile) = True Then
            My.Computer.FileSystem.DeleteFile(strDownloadFile)
        End If
    End Sub

    Private Sub btnStartDownload_Click(sender As Object, e As EventArgs) Handles btnStartDownload.Click
        ' The folder is created before any branch runs, so DownloadFileAsync always has an
        ' existing target directory.
        If My.Computer.FileSystem.DirectoryExists(dataPath & "\Updates") = False Then
            My.Computer.FileSystem.CreateDirectory(dataPath & "\Updates")
        End If
        If btnStartDownload.Text = getLangString("Install update") Then
            doUpdate()
            Exit Sub
        End If

        If My.Computer.FileSystem.FileExists(strDownloadFile) = True Then
            updateStatus("PMAF_" & gNewVersion & getLangString(".msi is already downloaded"))
            finishDownload()
        Else

            updateStatus(getLangString("Downloading, please wait ..."))
            ProgressBar1.Visible = True
            client = New System.Net.WebClient()
            AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged
            AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted
            Try
                ' The setting is joined directly to the file name, so it must end with "/" for the
                ' URL to be valid.
                client.DownloadFileAsync(New Uri(System.Configuration.ConfigurationManager.AppSettings("UpdatesAddress") & "PMAF_" & gNewVersion & ".msi"), strDownloadFile)
                btnStartDownload.Text = getLangString("Downloading")
                btnStartDownload.Enabled = False
                Cancel_Button.Text = getLangString("Cancel")
            Catch ex As Exception
                ' If starting the transfer throws, the caption changes above are skipped and the
                ' form stays ready for another Download click.
                client.CancelAsync()
            End Try
        End If
    End Sub

    Private Sub updateStatus(strtext As String)
        lblstatus.Text = strtext
    End Sub

    Private Sub doUpdate()
        frmHome.mbgetupdate = True
        ShowMessageBox(getLangMessage("Once the update is complete you will need to restart MibeVel."), getLangMessage("Update PM AF"), "OK", "")
        ' The .msi is opened through the shell, and the form then closes with OK.
        Process.Start(strDownloadFile)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnVersionHistory_Click(sender As Object, e As EventArgs) Handles btnVersionHistory.Click
        Try
            ElviRixLink("https://www.vendor.example/products/version-history")
        Catch ex As Exception

        End Try
    End Sub
End Class
