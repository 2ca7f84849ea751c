<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddBible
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddBible))
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
    Me.OK_Button = New System.Windows.Forms.Button
    Me.Cancel_Button = New System.Windows.Forms.Button
    Me.lbBible = New System.Windows.Forms.ListBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.cbchapter = New System.Windows.Forms.ComboBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.tbverses = New System.Windows.Forms.TextBox
    Me.Label4 = New System.Windows.Forms.Label
    Me.lblBook = New System.Windows.Forms.Label
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.Label5 = New System.Windows.Forms.Label
    Me.btnOK = New System.Windows.Forms.Button
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'OK_Button
    '
    resources.ApplyResources(Me.OK_Button, "OK_Button")
    Me.OK_Button.Name = "OK_Button"
    '
    'Cancel_Button
    '
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
    Me.Cancel_Button.Name = "Cancel_Button"
    '
    'lbBible
    '
    Me.lbBible.DisplayMember = "BookID"
    Me.lbBible.FormattingEnabled = True
    resources.ApplyResources(Me.lbBible, "lbBible")
    Me.lbBible.Name = "lbBible"
    Me.lbBible.ValueMember = "BookID"
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    '
    'cbchapter
    '
    Me.cbchapter.FormattingEnabled = True
    resources.ApplyResources(Me.cbchapter, "cbchapter")
    Me.cbchapter.Name = "cbchapter"
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Name = "Label2"
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Name = "Label3"
    '
    'tbverses
    '
    resources.ApplyResources(Me.tbverses, "tbverses")
    Me.tbverses.Name = "tbverses"
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Name = "Label4"
    '
    'lblBook
    '
    resources.ApplyResources(Me.lblBook, "lblBook")
    Me.lblBook.BackColor = System.Drawing.Color.Transparent
    Me.lblBook.ForeColor = System.Drawing.Color.Navy
    Me.lblBook.Name = "lblBook"
    '
    'PictureBox1
    '
    resources.ApplyResources(Me.PictureBox1, "PictureBox1")
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.TabStop = False
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label5.Name = "Label5"
    '
    'btnOK
    '
    resources.ApplyResources(Me.btnOK, "btnOK")
    Me.btnOK.Name = "btnOK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'AddBible
    '
    Me.AcceptButton = Me.btnOK
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.CancelButton = Me.Cancel_Button
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.lblBook)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.tbverses)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.cbchapter)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.lbBible)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Controls.Add(Me.PictureBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "AddBible"
    Me.ShowInTaskbar = False
    Me.TableLayoutPanel1.ResumeLayout(False)
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents Cancel_Button As System.Windows.Forms.Button
  Friend WithEvents lbBible As System.Windows.Forms.ListBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents cbchapter As System.Windows.Forms.ComboBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents tbverses As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents lblBook As System.Windows.Forms.Label
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
