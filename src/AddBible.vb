' Lets the user pick a Bible book, a chapter and an optional verse range, and builds the shared
' curBible reference from them. On load, the book list is bound to the first table of the Bible
' dataset. Each book selection builds a fresh Bible from its row and refills the chapter list, and
' the chapter selection then sets the chapter. Both confirm buttons run selectBible, which checks
' the choice, builds the display string, stores it and tells an EditBibleRefs parent to add it.
Imports System.Data

Public Class AddBible
  Private pBible As Bible
  Private dRow As DataRow
  Public myparentform As Object

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    selectBible(1)
  End Sub

  ''' <summary>
  ''' An intOption of 0 closes the dialog with OK; any other value (1 from OK_Button) leaves the
  ''' form open so further references can be added.
  ''' </summary>
  Private Sub selectBible(ByVal intOption As Integer)
    If Not pBible Is Nothing Then

      ' A chapter of 0 means none is chosen; getBibleDetails resets it to 0 on each book change.
      If pBible.Chapter = 0 Then
        ShowMessageBox("Please select a chapter from the list", "Select chapter", "OK", "")
        Exit Sub
      End If

      If tbverses.Text = "" Then
        ' Only a Cancel result sends focus back to the verse box; any other answer keeps the empty
        ' range.
        If ShowMessageBox("Are you sure you don't want to specify a range of verses?" & vbCrLf & "Press 'Yes' to continue.", "Confirm no verse range", "Yes", "No") = Windows.Forms.DialogResult.Cancel Then
          tbverses.Focus()
          Exit Sub
        End If
      End If
      pBible.Verses = tbverses.Text
      ' For example, book "John", chapter 3 and verses "16" give "John 3:16", while empty verses
      ' give "John 3".
      pBible.BibleString = pBible.BookDesc & " " & pBible.Chapter
      If pBible.Verses <> "" Then
        pBible.BibleString &= ":" & pBible.Verses
      End If
      curBible = pBible
      gIndexViewed = False
      'Is the parent form, the edit bible reference form?
      If myparentform.Name = "EditBibleRefs" Then
        Dim parentform As EditBibleRefs = CType(myparentform, EditBibleRefs)
        parentform.AddBiblerefToList()
      End If
      If intOption = 0 Then
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
      End If
    End If
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub AddBible_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    With lbBible
      .DataSource = VistaDBConn.BibleDataSet().Tables(0)
      .DisplayMember = "BookDesc"
      .ValueMember = "BookID"
    End With
    If lbBible.Items.Count > 0 Then
      lbBible.SelectedIndex = 0
      If Not curBible Is Nothing Then
        pBible = curBible
        lbBible.Text = curBible.BookDesc
      End If
      getBibleDetails()
    End If
  End Sub

  Private Sub lbBible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbBible.SelectedIndexChanged
    getBibleDetails()
  End Sub

  Private Sub getBibleDetails()
    Try
      If lbBible.SelectedIndex >= 0 Then
        pBible = New Bible
        ' This relies on the row at each table position matching the list item at the same index.
        dRow = VistaDBConn.dsBible.Tables(0).Rows(lbBible.SelectedIndex)
        pBible.BookID = CInt(dRow("BookID"))
        pBible.NumChapters = CInt(dRow("NumChapters"))
        pBible.BookDesc = CStr(dRow("BookDesc"))
        pBible.Chapter = 0
        lblBook.Text = pBible.BookDesc
        fillChapters()
      End If
    Catch
    End Try
  End Sub

  Private Sub fillChapters()
    cbchapter.Items.Clear()
    ' When NumChapters is 0 or less, the list stays empty and no chapter is selected.
    For i As Integer = 1 To pBible.NumChapters
      cbchapter.Items.Add(CStr(i))
    Next
    If cbchapter.Items.Count > 0 Then
      cbchapter.SelectedIndex = 0
    End If
  End Sub

  Private Sub cbchapter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbchapter.SelectedIndexChanged
    If Not pBible Is Nothing Then
      If cbchapter.SelectedIndex >= 0 Then
        ' The list index is zero-based, so index 0 maps to chapter 1.
        pBible.Chapter = cbchapter.SelectedIndex + 1
      End If
    End If
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    selectBible(0)
  End Sub
End Class
