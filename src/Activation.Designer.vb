<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Activation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Activation))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.tlpRegister = New System.Windows.Forms.TableLayoutPanel()
        Me.lblEnterKey = New System.Windows.Forms.Label()
        Me.lblNameOrg = New System.Windows.Forms.Label()
        Me.cbCountry = New System.Windows.Forms.ComboBox()
        Me.tbKey = New System.Windows.Forms.TextBox()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.btnKey = New System.Windows.Forms.Button()
        Me.tbemail2 = New System.Windows.Forms.TextBox()
        Me.lblEmail2 = New System.Windows.Forms.Label()
        Me.lblFname = New System.Windows.Forms.Label()
        Me.lblEmail1 = New System.Windows.Forms.Label()
        Me.tbemail1 = New System.Windows.Forms.TextBox()
        Me.tbForename = New System.Windows.Forms.TextBox()
        Me.lblLame = New System.Windows.Forms.Label()
        Me.tbSurname = New System.Windows.Forms.TextBox()
        Me.tbOrg = New System.Windows.Forms.TextBox()
        Me.lblOrg = New System.Windows.Forms.Label()
        Me.btnConditions = New System.Windows.Forms.Button()
        Me.lblsubmit = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.tlpConditions = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlRegister = New System.Windows.Forms.Panel()
        Me.rtbConditions = New System.Windows.Forms.RichTextBox()
        Me.tlpRegister.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.tlpConditions.SuspendLayout()
        Me.pnlRegister.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.AutoSize = True
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(3, 275)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(295, 40)
        Me.OK_Button.TabIndex = 8
        Me.OK_Button.Text = "Submit"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Submit")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AutoSize = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(304, 275)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(296, 40)
        Me.Cancel_Button.TabIndex = 9
        Me.Cancel_Button.Text = "Exit VeldaRa"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Activate later")
        '
        'tlpRegister
        '
        Me.tlpRegister.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpRegister.AutoSize = True
        Me.tlpRegister.ColumnCount = 2
        Me.tlpRegister.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRegister.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRegister.Controls.Add(Me.Cancel_Button, 1, 10)
        Me.tlpRegister.Controls.Add(Me.OK_Button, 0, 10)
        Me.tlpRegister.Controls.Add(Me.lblEnterKey, 0, 0)
        Me.tlpRegister.Controls.Add(Me.lblNameOrg, 0, 2)
        Me.tlpRegister.Controls.Add(Me.cbCountry, 1, 8)
        Me.tlpRegister.Controls.Add(Me.tbKey, 1, 0)
        Me.tlpRegister.Controls.Add(Me.lblCountry, 0, 8)
        Me.tlpRegister.Controls.Add(Me.btnKey, 0, 1)
        Me.tlpRegister.Controls.Add(Me.tbemail2, 1, 7)
        Me.tlpRegister.Controls.Add(Me.lblEmail2, 0, 7)
        Me.tlpRegister.Controls.Add(Me.lblFname, 0, 3)
        Me.tlpRegister.Controls.Add(Me.lblEmail1, 0, 6)
        Me.tlpRegister.Controls.Add(Me.tbemail1, 1, 6)
        Me.tlpRegister.Controls.Add(Me.tbForename, 1, 3)
        Me.tlpRegister.Controls.Add(Me.lblLame, 0, 4)
        Me.tlpRegister.Controls.Add(Me.tbSurname, 1, 4)
        Me.tlpRegister.Controls.Add(Me.tbOrg, 1, 5)
        Me.tlpRegister.Controls.Add(Me.lblOrg, 0, 5)
        Me.tlpRegister.Controls.Add(Me.btnConditions, 0, 9)
        Me.tlpRegister.Controls.Add(Me.lblsubmit, 0, 11)
        Me.tlpRegister.Location = New System.Drawing.Point(0, 0)
        Me.tlpRegister.Name = "tlpRegister"
        Me.tlpRegister.RowCount = 12
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRegister.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRegister.Size = New System.Drawing.Size(603, 337)
        Me.tlpRegister.TabIndex = 37
        '
        'lblEnterKey
        '
        Me.lblEnterKey.AutoSize = True
        Me.lblEnterKey.Location = New System.Drawing.Point(3, 0)
        Me.lblEnterKey.Name = "lblEnterKey"
        Me.lblEnterKey.Size = New System.Drawing.Size(96, 13)
        Me.lblEnterKey.TabIndex = 1
        Me.lblEnterKey.Text = "Enter Product Key:"
        '
        'lblNameOrg
        '
        Me.lblNameOrg.AutoSize = True
        Me.tlpRegister.SetColumnSpan(Me.lblNameOrg, 2)
        Me.lblNameOrg.ForeColor = System.Drawing.Color.Navy
        Me.lblNameOrg.Location = New System.Drawing.Point(3, 58)
        Me.lblNameOrg.Name = "lblNameOrg"
        Me.lblNameOrg.Size = New System.Drawing.Size(156, 13)
        Me.lblNameOrg.TabIndex = 36
        Me.lblNameOrg.Text = "Enter name and/or organisation"
        '
        'cbCountry
        '
        Me.cbCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCountry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCountry.FormattingEnabled = True
        Me.cbCountry.Location = New System.Drawing.Point(305, 215)
        Me.cbCountry.Margin = New System.Windows.Forms.Padding(4)
        Me.cbCountry.Name = "cbCountry"
        Me.cbCountry.Size = New System.Drawing.Size(294, 21)
        Me.cbCountry.TabIndex = 6
        '
        'tbKey
        '
        Me.tbKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbKey.Location = New System.Drawing.Point(304, 3)
        Me.tbKey.MaxLength = 50
        Me.tbKey.Name = "tbKey"
        Me.tbKey.Size = New System.Drawing.Size(296, 20)
        Me.tbKey.TabIndex = 0
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.Location = New System.Drawing.Point(4, 211)
        Me.lblCountry.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(46, 13)
        Me.lblCountry.TabIndex = 29
        Me.lblCountry.Text = "Country:"
        '
        'btnKey
        '
        Me.btnKey.AutoSize = True
        Me.tlpRegister.SetColumnSpan(Me.btnKey, 2)
        Me.btnKey.Location = New System.Drawing.Point(3, 29)
        Me.btnKey.Name = "btnKey"
        Me.btnKey.Size = New System.Drawing.Size(452, 26)
        Me.btnKey.TabIndex = 35
        Me.btnKey.Text = "Where do I find the Product Key?"
        Me.btnKey.UseVisualStyleBackColor = True
        '
        'tbemail2
        '
        Me.tbemail2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbemail2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbemail2.Location = New System.Drawing.Point(305, 187)
        Me.tbemail2.Margin = New System.Windows.Forms.Padding(4)
        Me.tbemail2.MaxLength = 50
        Me.tbemail2.Name = "tbemail2"
        Me.tbemail2.Size = New System.Drawing.Size(294, 20)
        Me.tbemail2.TabIndex = 5
        '
        'lblEmail2
        '
        Me.lblEmail2.AutoSize = True
        Me.lblEmail2.Location = New System.Drawing.Point(4, 183)
        Me.lblEmail2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEmail2.Name = "lblEmail2"
        Me.lblEmail2.Size = New System.Drawing.Size(119, 13)
        Me.lblEmail2.TabIndex = 28
        Me.lblEmail2.Text = "Re-enter Email address:"
        '
        'lblFname
        '
        Me.lblFname.AutoSize = True
        Me.lblFname.Location = New System.Drawing.Point(4, 71)
        Me.lblFname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFname.Name = "lblFname"
        Me.lblFname.Size = New System.Drawing.Size(60, 13)
        Me.lblFname.TabIndex = 21
        Me.lblFname.Text = "First Name:"
        '
        'lblEmail1
        '
        Me.lblEmail1.AutoSize = True
        Me.lblEmail1.Location = New System.Drawing.Point(4, 155)
        Me.lblEmail1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEmail1.Name = "lblEmail1"
        Me.lblEmail1.Size = New System.Drawing.Size(75, 13)
        Me.lblEmail1.TabIndex = 27
        Me.lblEmail1.Text = "Email address:"
        '
        'tbemail1
        '
        Me.tbemail1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbemail1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbemail1.Location = New System.Drawing.Point(305, 159)
        Me.tbemail1.Margin = New System.Windows.Forms.Padding(4)
        Me.tbemail1.MaxLength = 50
        Me.tbemail1.Name = "tbemail1"
        Me.tbemail1.Size = New System.Drawing.Size(294, 20)
        Me.tbemail1.TabIndex = 4
        '
        'tbForename
        '
        Me.tbForename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbForename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbForename.Location = New System.Drawing.Point(305, 75)
        Me.tbForename.Margin = New System.Windows.Forms.Padding(4)
        Me.tbForename.MaxLength = 50
        Me.tbForename.Name = "tbForename"
        Me.tbForename.Size = New System.Drawing.Size(294, 20)
        Me.tbForename.TabIndex = 1
        '
        'lblLame
        '
        Me.lblLame.AutoSize = True
        Me.lblLame.Location = New System.Drawing.Point(4, 99)
        Me.lblLame.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLame.Name = "lblLame"
        Me.lblLame.Size = New System.Drawing.Size(61, 13)
        Me.lblLame.TabIndex = 22
        Me.lblLame.Text = "Last Name:"
        '
        'tbSurname
        '
        Me.tbSurname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSurname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSurname.Location = New System.Drawing.Point(305, 103)
        Me.tbSurname.Margin = New System.Windows.Forms.Padding(4)
        Me.tbSurname.MaxLength = 50
        Me.tbSurname.Name = "tbSurname"
        Me.tbSurname.Size = New System.Drawing.Size(294, 20)
        Me.tbSurname.TabIndex = 2
        '
        'tbOrg
        '
        Me.tbOrg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbOrg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbOrg.Location = New System.Drawing.Point(305, 131)
        Me.tbOrg.Margin = New System.Windows.Forms.Padding(4)
        Me.tbOrg.MaxLength = 50
        Me.tbOrg.Name = "tbOrg"
        Me.tbOrg.Size = New System.Drawing.Size(294, 20)
        Me.tbOrg.TabIndex = 3
        '
        'lblOrg
        '
        Me.lblOrg.AutoSize = True
        Me.lblOrg.Location = New System.Drawing.Point(4, 127)
        Me.lblOrg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOrg.Name = "lblOrg"
        Me.lblOrg.Size = New System.Drawing.Size(69, 13)
        Me.lblOrg.TabIndex = 10
        Me.lblOrg.Text = "Organisation:"
        '
        'btnConditions
        '
        Me.btnConditions.AutoSize = True
        Me.btnConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnConditions.Location = New System.Drawing.Point(3, 243)
        Me.btnConditions.Name = "btnConditions"
        Me.btnConditions.Size = New System.Drawing.Size(295, 26)
        Me.btnConditions.TabIndex = 38
        Me.btnConditions.Text = "View conditions"
        Me.btnConditions.UseVisualStyleBackColor = True
        '
        'lblsubmit
        '
        Me.lblsubmit.AutoSize = True
        Me.tlpRegister.SetColumnSpan(Me.lblsubmit, 2)
        Me.lblsubmit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblsubmit.Location = New System.Drawing.Point(3, 321)
        Me.lblsubmit.Margin = New System.Windows.Forms.Padding(3)
        Me.lblsubmit.Name = "lblsubmit"
        Me.lblsubmit.Size = New System.Drawing.Size(325, 13)
        Me.lblsubmit.TabIndex = 37
        Me.lblsubmit.Text = "By pressing Submit you are agreeing to the conditions of registration"
        '
        'pnlTop
        '
        Me.pnlTop.AutoSize = True
        Me.pnlTop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.lblWelcome)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(606, 39)
        Me.pnlTop.TabIndex = 5
        '
        'lblWelcome
        '
        Me.lblWelcome.AutoSize = True
        Me.lblWelcome.BackColor = System.Drawing.Color.Transparent
        Me.lblWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.lblWelcome.Location = New System.Drawing.Point(4, 8)
        Me.lblWelcome.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(357, 29)
        Me.lblWelcome.TabIndex = 1
        Me.lblWelcome.Text = "VeldaRa Accessible Format"
        '
        'btnNext
        '
        Me.btnNext.AutoSize = True
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNext.Location = New System.Drawing.Point(306, 346)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(297, 53)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'tlpConditions
        '
        Me.tlpConditions.AutoScroll = True
        Me.tlpConditions.ColumnCount = 2
        Me.tlpConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpConditions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpConditions.Controls.Add(Me.btnNext, 1, 1)
        Me.tlpConditions.Controls.Add(Me.rtbConditions, 0, 0)
        Me.tlpConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpConditions.Location = New System.Drawing.Point(0, 39)
        Me.tlpConditions.Name = "tlpConditions"
        Me.tlpConditions.RowCount = 2
        Me.tlpConditions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpConditions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpConditions.Size = New System.Drawing.Size(606, 402)
        Me.tlpConditions.TabIndex = 2
        '
        'pnlRegister
        '
        Me.pnlRegister.AutoScroll = True
        Me.pnlRegister.Controls.Add(Me.tlpRegister)
        Me.pnlRegister.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRegister.Location = New System.Drawing.Point(0, 39)
        Me.pnlRegister.Name = "pnlRegister"
        Me.pnlRegister.Size = New System.Drawing.Size(606, 402)
        Me.pnlRegister.TabIndex = 2
        Me.pnlRegister.Visible = False
        '
        'rtbConditions
        '
        Me.rtbConditions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpConditions.SetColumnSpan(Me.rtbConditions, 2)
        Me.rtbConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbConditions.Location = New System.Drawing.Point(3, 3)
        Me.rtbConditions.Name = "rtbConditions"
        Me.rtbConditions.ReadOnly = True
        Me.rtbConditions.Size = New System.Drawing.Size(600, 337)
        Me.rtbConditions.TabIndex = 2
        Me.rtbConditions.Text = resources.GetString("rtbConditions.Text")
        '
        'Activation
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(606, 441)
        Me.Controls.Add(Me.tlpConditions)
        Me.Controls.Add(Me.pnlRegister)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Activation"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activation - internet connection required"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlpRegister.ResumeLayout(False)
        Me.tlpRegister.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.tlpConditions.ResumeLayout(False)
        Me.tlpConditions.PerformLayout()
        Me.pnlRegister.ResumeLayout(False)
        Me.pnlRegister.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbOrg As System.Windows.Forms.TextBox
    Friend WithEvents lblOrg As System.Windows.Forms.Label
    Friend WithEvents tbKey As System.Windows.Forms.TextBox
    Friend WithEvents lblEnterKey As System.Windows.Forms.Label
    Friend WithEvents cbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblEmail2 As System.Windows.Forms.Label
    Friend WithEvents lblEmail1 As System.Windows.Forms.Label
    Friend WithEvents tbemail2 As System.Windows.Forms.TextBox
    Friend WithEvents tbemail1 As System.Windows.Forms.TextBox
    Friend WithEvents tbSurname As System.Windows.Forms.TextBox
    Friend WithEvents tbForename As System.Windows.Forms.TextBox
    Friend WithEvents lblLame As System.Windows.Forms.Label
    Friend WithEvents lblFname As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents lblNameOrg As System.Windows.Forms.Label
    Friend WithEvents tlpRegister As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnKey As System.Windows.Forms.Button
    Friend WithEvents btnConditions As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents tlpConditions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblsubmit As System.Windows.Forms.Label
    Friend WithEvents pnlRegister As System.Windows.Forms.Panel
    Friend WithEvents rtbConditions As System.Windows.Forms.RichTextBox

End Class
