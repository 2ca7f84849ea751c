' Lets the user pick a topic from a list that is filled from the VistaDB Topics table when the
' form loads, or add a new topic. Picking a topic stores it in curTopic. When the form in
' myparentform is named EditCategories, that form is also told to add the topic to its list.
' Double-click and btnOK then close the dialog with OK, while OK_Button leaves it open so more
' topics can be picked.
Imports System.Windows.Forms
Imports VistaDB
Imports VistaDB.DDA
Imports VistaDB.Provider


Public Class NewTopic
    Public myparentform As Object

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        selectTopic(1)

    End Sub
    ''' <summary>
    ''' An intoption of 0 closes the form with OK after the selection; any other value, such as the
    ''' 1 from OK_Button, keeps the form open.
    ''' </summary>
    Private Sub selectTopic(intoption As Integer)
        If TopicsListBox.SelectedIndex >= 0 Then
            curTopic = New Topic()
            ' The list's selected value holds the topic ID, which is converted from text to
            ' Integer.
            curTopic.TopicID = CInt(TopicsListBox.SelectedValue.ToString())
            curTopic.TopicDesc = TopicsListBox.Text
            If myparentform.name = "EditCategories" Then
                CType(myparentform, EditCategories).addthistopictolist()
            End If
            If intoption = 0 Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Else
            ShowMessageBox("No topic selected!", "No topic selected", "OK", "")
            Me.TopicsListBox.Focus()
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NewTopic_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using vConn As New VistaDBConnection(dbConnections.curConString)
            Me.VeldaRaDataSet.EnforceConstraints = False
            TopicsTableAdapter.Connection = vConn
            Me.TopicsTableAdapter.Fill(Me.VeldaRaDataSet.Topics)
            vConn.Close()
        End Using
        settablelayout(TableLayoutPanel1, 1)
    End Sub

    Private Sub TopicsListBox_DoubleClick(sender As Object, e As EventArgs) Handles TopicsListBox.DoubleClick
        selectTopic(0)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        selectTopic(0)


    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim tname As String
        Dim errmsg As String
        Dim intpos As Integer
        tname = "New category"
        Try

            ' tname starts non-empty, so the prompt runs at least once. The loop ends on empty
            ' input or after a successful insert clears tname, and it prompts again when
            ' CategoryExists returns a message.
            While tname <> ""
                tname = customInputBox.MyInputBox("Add Category", "Add category", "", True)
                If tname <> "" Then
                    errmsg = ""
                    errmsg = VistaDBConn.CategoryExists(tname)
                    If errmsg = "" Then
                        ' Only the first 50 characters are stored, so a 60-character name loses
                        ' its last 10.
                        tname = Mid(tname, 1, 50)
                        Me.TopicsTableAdapter.Insert(tname)
                        Me.TopicsTableAdapter.Fill(Me.VeldaRaDataSet.Topics)
                        ' Refilling first lets Find locate the new row by its Topic text and move
                        ' the list to it.
                        intpos = Me.TopicsBindingSource.Find("Topic", tname)
                        If intpos >= 0 Then
                            Me.TopicsBindingSource.Position = intpos
                        End If
                        gIndexViewed = False
                        tname = ""
                    Else
                        ShowMessageBox(errmsg, "Cannot add", "OK", "")
                    End If
                End If
            End While
        Catch exError As Exception
            gMsgResult = ShowMessageBox(exError.Message, LanguageStrings.getLangMessage("Error"), "OK", "")

        End Try
    End Sub
End Class
