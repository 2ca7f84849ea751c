Option Explicit On
Imports VistaDB.Provider

Public Class ViewPlaylist

    ''' <summary>
    ''' Setting DialogResult lets a caller using ShowDialog see Cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New(ByVal plid As Integer)
        InitializeComponent()
        Try
            Dim ds As New DataSet
            ' Rows are ordered by posn, so the list shows songs in their playlist order.
            Dim sql As String = "select songid, title, posn from PlaylistDetails" & " where PLID = " & plid & " order by posn"
            ' If loading fails, the error is passed on and the outer
            ' handler shows it.
            Using cn As New VistaDBConnection(AFmodule.dbConnections.curConString)
                cn.Open()
                Dim da As New VistaDBDataAdapter(sql, cn)
                da.Fill(ds)
                cn.Close()
            End Using
            ' Each item displays its Title, while SelectedValue returns its SongID.
            With lbSongs
                .DataSource = ds.Tables(0)
                .DisplayMember = "Title"
                .ValueMember = "SongID"
            End With
        Catch ex As Exception
            ' After an error the list stays empty and the dialog still opens.
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        ' This sits outside the Try, so the layout is applied whether or not loading succeeded.
        Call settablelayout(TableLayoutPanel1, 1)
    End Sub


End Class
