' Lets the user pick a link icon stored in the database and hands it back to the caller with a
' name and URL. On load the form builds an image viewer, puts the controls into browse state and
' calls fillIconList. That method runs the sp_LinkIcons select, stores each row as a LinkIcon in
' curIcons keyed by its iconID text, and adds a matching thumbnail and list item. Selecting an
' item looks that key up, shows the image and fills the name and URL boxes. The assign button
' copies the chosen icon into getIcon and closes with OK, and the caller reads the choice from
' there.
Imports GdPicture14
Imports System.IO
Imports VistaDB
Imports VistaDB.Provider
Public Class assignLinkIcons
  Private picViewer As GdViewer
  Private pImageCtl As imagectl
  Private mbEdit As Boolean = True
  Private mbAdd As Boolean = False
  ''' <summary>
  ''' Holds the icon being added while the list fills, then the selected icon. addImageToList and
  ''' tsbAssign_Click both read it.
  ''' </summary>
  Private curIcon As LinkIcon
  Private curlvItem As ListViewItem
  ''' <summary>
  ''' Set only when getImage loads a new picture with a nonzero image handle. enablectls resets it.
  ''' </summary>
  Private imgChanged As Boolean
  Private mbdeleting As Boolean
  Private imgList As New ImageList
  ''' <summary>
  ''' While False, the next selection event only flips it to True and is otherwise ignored.
  ''' fillIconList sets it before selecting row 0 so that selection is handled.
  ''' </summary>
  Private secondpass As Boolean = False

  Private mbAssigning As Boolean
  Private psongID As Integer

  ''' <summary>
  ''' call when an icon assignment is wanted
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    ' Selecting an icon runs checkcurIcon, which makes the button visible again.
    tsbAssign.Visible = False
  End Sub
  ''' <summary>
  ''' call when a songid assignment is required
  ''' </summary>
  Public Sub New(ByVal thisID As Integer)
    InitializeComponent()
    psongID = thisID
    tsbAssign.Visible = True
  End Sub


  ''' <summary>
  ''' enablectls(False) locks the list and makes the name and URL boxes editable before the file
  ''' prompt opens.
  ''' </summary>
  Private Sub BtnAdd_Click(sender As Object, e As EventArgs)
    mbEdit = False
    mbAdd = True
    enablectls(False)
    getImage()
  End Sub

  Private Sub getImage()
    Dim dlg As New OpenFileDialog
    Try
      With dlg
        .Filter = "Picture files(*.bmp;*.jpg;*.gif;*.png;*.tif;*.tiff)|*.bmp;*.jpg;*.gif;*.png;*.tif;*.tiff"
        .FilterIndex = 1
        .AddExtension = True
        .RestoreDirectory = True
        .Multiselect = False
        If .ShowDialog = DialogResult.OK Then
          Dim pfilename As String = .FileName
          Try
            ' Creates the viewer only the first time and clears it on later calls, so one control
            ' is reused.
            If pImageCtl Is Nothing Then
              CreateViewer()
            Else
              pImageCtl.clearImage()
            End If
            With pImageCtl
              .AnnotLoaded = False
              picViewer.BackColor = CurrentUser.userRTFColour.BackColour
              ' Loads the chosen file with 160 as the size argument. A nonzero current image
              ' afterwards counts as a changed image.
              .resizeLinkIcon(160, pfilename)
              If .ctl_CurrentImage <> 0 Then
                imgChanged = True
              End If
            End With
          Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
          End Try

        End If
      End With
    Catch exCrit As Exception
      ' Errors outside the image load, such as from the dialog itself, also store the message box
      ' result in gMsgResult.
      gMsgResult = ShowMessageBox(exCrit.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
    End Try
  End Sub

  Private Sub CreateViewer()
    pImageCtl = New imagectl(0, pnlImage.Height, pnlImage, 1)
    'dont need scroll bars:
    pImageCtl.intExtraWidth = 0
    picViewer = pImageCtl.mypb
    picViewer.Dock = DockStyle.Fill
    picViewer.SetZoom100()
    picViewer.DocumentAlignment = CType(2, ViewerDocumentAlignment)
    pImageCtl.AnnotateMe = False
  End Sub

  Private Sub ManageLinkIcons_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Any exception here is discarded so that closing is never blocked.
      pImageCtl.clearImage()
    Catch ex As Exception
    End Try
  End Sub

  Private Sub ManageLinks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    mbdeleting = False
    CreateViewer()
    enablectls(True)
    fillIconList()
  End Sub


  Private Sub fillIconList()
    Try
      lvIcons.Clear()
      ' A fresh ImageList makes image indices restart at 0, in step with the list items added
      ' after it.
      imgList = New ImageList
      imgList.ColorDepth = ColorDepth.Depth32Bit
      imgList.ImageSize = New Size(32, 32)
      lvIcons.LargeImageList = imgList

      Dim DT As New DataTable
      With dbConnections
        ' Any database error is reported, leaving DT empty and the list blank.
        Using conn = New VistaDBConnection(.curConString)
          Dim comm As New VistaDBCommand
          conn.Open()
          Try
            comm.Connection = conn
            comm.CommandType = CommandType.StoredProcedure
            comm.CommandText = "sp_LinkIcons"
            With comm
              .Parameters.Clear()
              .Parameters.AddWithValue("@pvchAction", "select")
              ' A select still supplies every parameter, using placeholder values. The @IDENTITY
              ' output is not read afterwards.
              .Parameters.Add("@iconID", VistaDBType.Int).Value = 0
              .Parameters.Add("@LinkIcon", VistaDBType.VarBinary).Value = System.DBNull.Value
              .Parameters.Add("@iconGUID", VistaDBType.NVarChar).Value = ""
              .Parameters.Add("@name", VistaDBType.NVarChar).Value = ""
              .Parameters.Add("@url", VistaDBType.NVarChar).Value = ""
              .Parameters.Add("@CanAssign", VistaDBType.Bit).Value = 1
              .Parameters.Add("@IDENTITY", VistaDBType.Int)
              .Parameters("@IDENTITY").Direction = ParameterDirection.Output
            End With
            Dim da As New VistaDBDataAdapter(comm)
            da.Fill(DT)
          Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
          End Try
          conn.Close()
        End Using
      End With
      ' A duplicate iconID or a null LinkIcon makes Add or the Byte() cast throw. The outer Catch
      ' then reports the error and stops loading the remaining rows.
      curIcons = New Collection
      For Each dr As DataRow In DT.Rows
        curIcon = New LinkIcon
        ' Raw image bytes are kept on the LinkIcon so a selection can show the picture without
        ' another query.
        Dim al As Byte() = dr.Item("LinkIcon")
        With curIcon
          .al = al
          .iconID = CInt(dr.Item("iconID"))
          .iconGUID = dr.Item("iconGUID").ToString
          .DefaultName = dr.Item("DefaultName").ToString
          .DefaultURL = dr.Item("DefaultURL").ToString
          .canAssignIcon = dr.Item("CanAssign")
          ' The key is the iconID as text, which is also the list item's Tag. Selection uses it to
          ' find this object.
          curIcons.Add(curIcon, curIcon.iconID.ToString)
        End With
        ' Must follow the With block, because addImageToList reads curIcon for the item text, tag
        ' and image key.
        addImageToList(al)
      Next
    Catch ex As Exception
      'report the error - the remaining rows are not loaded
      ShowMessageBox(ex.Message, "Error", "OK", "")
    End Try
    ' For three rows, images 0 to 2 pair with items 0 to 2. Item 0 is then selected, which fills
    ' the viewer and text boxes.
    If lvIcons.Items.Count > 0 Then
      secondpass = True
      lvIcons.Items(0).Selected = True
    End If
  End Sub
  Private Sub addImageToList(ByVal img_buffer() As Byte)
    ' The stream wraps the buffer and rewrites it onto itself. It is rewound to 0 so Bitmap reads
    ' from the start.
    Dim mstream = New MemoryStream(img_buffer, True)
    mstream.Write(img_buffer, 0, img_buffer.Length)
    mstream.Position = 0
    imgList.Images.Add(curIcon.iconID.ToString, New Bitmap(mstream))
    mstream.Close()
    Dim lvItem As New ListViewItem
    lvItem.Text = curIcon.DefaultName.ToString
    ' The image was added just before, so its index is Count - 1. This pairs each item with its
    ' own thumbnail.
    lvItem.ImageIndex = imgList.Images.Count - 1
    lvItem.Tag = curIcon.iconID.ToString
    lvIcons.Items.Add(lvItem)
  End Sub
  ''' <summary>
  ''' True means browse state: list and New enabled, text boxes read-only and out of the tab order.
  ''' False reverses this. The URL button is always disabled here, and only checkcurIcon or
  ''' tsbEdit_Click enable it.
  ''' </summary>
  Private Sub enablectls(ByVal bVal As Boolean)
    lvIcons.Enabled = bVal
    tsbNew.Enabled = bVal
    'per request: url cannot be pre-assigned to a new icon, so do not allow it to be edited.
    btnURL.Enabled = False
    tbName.ReadOnly = bVal
    tbName.TabStop = Not bVal
    tbURL.ReadOnly = bVal
    tbURL.TabStop = Not bVal
    imgChanged = False
    imgChanged = False
  End Sub

  Private Sub ListView1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles lvIcons.ItemSelectionChanged
    If (Not secondpass) Then
      secondpass = True
      Exit Sub
    End If
    secondpass = True
    ' Deselection events also arrive here. Only the newly selected item clears and refills the
    ' view.
    If e.IsSelected Then
      clearItems()
      curlvItem = e.Item
      Dim s As String = ""
      s = e.Item.Tag
      If s <> "" Then
        curIcon = New LinkIcon
        ' Looks the icon up by the item's Tag. A tag missing from curIcons would throw here.
        curIcon = curIcons(s)
        curIcon.LinkID = 0
        displayInViewer(curIcon.al)
        tbName.Text = e.Item.Text
        tbURL.Text = curIcon.DefaultURL
        checkcurIcon()
      End If
    End If
  End Sub
  Private Sub displayInViewer(ByVal arbyte() As Byte)
    Dim mstream = New MemoryStream(arbyte, True)
    mstream.Write(arbyte, 0, arbyte.Length)
    mstream.Position = 0
    picViewer.DisplayFromBitmap(New Bitmap(mstream))
    arbyte = Nothing
  End Sub
  Private Sub checkcurIcon()
    tsbAssign.Visible = True
    ' Assignable icons get editable name and URL boxes and a working URL button. Others stay
    ' read-only with assign disabled.
    If curIcon.canAssignIcon Then
      tsbAssign.Enabled = True
      tbName.ReadOnly = False
      tbURL.ReadOnly = False
      btnURL.Enabled = True
    Else
      tsbAssign.Enabled = False
    End If
  End Sub
  Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
    ' On OK the list is reloaded from the database and its last row is selected.
    AddLinkIcon.ShowDialog()
    If AddLinkIcon.DialogResult = DialogResult.OK Then
      fillIconList()
      If lvIcons.Items.Count > 0 Then
        lvIcons.Items(lvIcons.Items.Count - 1).Selected = True
      End If
    End If
  End Sub
  ''' <summary>
  ''' Edit mode unlocks the text boxes and the URL button but keeps the current image.
  ''' </summary>
  Private Sub tsbEdit_Click(sender As Object, e As EventArgs)
    mbEdit = True
    mbAdd = False
    enablectls(False)
    btnURL.Enabled = True
    imgChanged = False
  End Sub

  Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub
  Private Sub clearItems()
    picViewer.Clear()
    tbName.Text = ""
    tbURL.Text = ""
  End Sub

  Private Sub btnBrowse_Click(sender As Object, e As EventArgs)
    getImage()
  End Sub

  Private Sub btnURL_Click(sender As Object, e As EventArgs) Handles btnURL.Click
    ' With no URL, focus moves to the box. Otherwise Process.Start hands the text to the shell,
    ' and failures show a localised message.
    If tbURL.Text = "" Then
      tbURL.Focus()
    Else
      Try
        System.Diagnostics.Process.Start(tbURL.Text)
      Catch ex As Exception
        Dim msg As String = LanguageStrings.getLangWebMsg("Cannot open web page. Make sure you are connected to the internet.") & vbCr
        msg &= LanguageStrings.getLangMessage("Error: ") & ex.Message
        ShowMessageBox(msg, LanguageStrings.getLangWebMsg("Cannot open web page"), "OK", "")
      End Try
    End If
  End Sub
  Private Sub tsbAssign_Click(sender As Object, e As EventArgs) Handles tsbAssign.Click
    If Not curIcon Is Nothing Then
      If (Not curIcon.canAssignIcon) Then
        ShowMessageBox(LanguageStrings.getLangMessage("The selected icon is not allowed to be assigned to a song!"), _
                       LanguageStrings.getLangMessage("Cannot assign this icon"), "OK", "")
        Exit Sub
      End If
      ' getIcon takes the current icon with the possibly edited name and URL. Setting DialogResult
      ' to OK closes the form for the caller.
      getIcon = curIcon
      Try
        With getIcon
          .LinkName = tbName.Text
          .LinkURL = tbURL.Text
          .canEditSongLink = True

          Me.DialogResult = DialogResult.OK
          Me.Close()
        End With
      Catch ex As Exception
        ShowMessageBox("Unable to assign icon" & vbCrLf & ex.Message, LanguageStrings.getLangMessage("Cannot assign this icon"), "OK", "")
      End Try
    Else
      ' With nothing selected, Cancel clears getIcon and closes the form. OK leaves the form open
      ' to choose an icon.
      If ShowMessageBox(LanguageStrings.getLangMessage("Please select an icon to assign to the song!"), _
             LanguageStrings.getLangMessage("No icon to assign"), "OK", LanguageStrings.getLangMessage("Cancel")) = DialogResult.Cancel Then
        getIcon = Nothing
        Me.Close()
      End If
    End If
  End Sub
End Class
