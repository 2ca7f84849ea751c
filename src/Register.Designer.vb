<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Register
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Register))
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbemail2 = New System.Windows.Forms.TextBox()
        Me.tbemail1 = New System.Windows.Forms.TextBox()
        Me.tbSurname = New System.Windows.Forms.TextBox()
        Me.tbForename = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbUsername = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbPassword1 = New System.Windows.Forms.TextBox()
        Me.tbPassword2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbDisplayName = New System.Windows.Forms.TextBox()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.llTerms = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCancelReg = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'tbemail2
        '
        resources.ApplyResources(Me.tbemail2, "tbemail2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbemail2, 2)
        Me.tbemail2.Name = "tbemail2"
        '
        'tbemail1
        '
        resources.ApplyResources(Me.tbemail1, "tbemail1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbemail1, 2)
        Me.tbemail1.Name = "tbemail1"
        '
        'tbSurname
        '
        resources.ApplyResources(Me.tbSurname, "tbSurname")
        Me.tbSurname.Name = "tbSurname"
        '
        'tbForename
        '
        resources.ApplyResources(Me.tbForename, "tbForename")
        Me.tbForename.Name = "tbForename"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbUsername
        '
        resources.ApplyResources(Me.tbUsername, "tbUsername")
        Me.tbUsername.Name = "tbUsername"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'tbPassword1
        '
        resources.ApplyResources(Me.tbPassword1, "tbPassword1")
        Me.tbPassword1.Name = "tbPassword1"
        '
        'tbPassword2
        '
        resources.ApplyResources(Me.tbPassword2, "tbPassword2")
        Me.tbPassword2.Name = "tbPassword2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'tbDisplayName
        '
        resources.ApplyResources(Me.tbDisplayName, "tbDisplayName")
        Me.tbDisplayName.Name = "tbDisplayName"
        '
        'btnRegister
        '
        resources.ApplyResources(Me.btnRegister, "btnRegister")
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'llTerms
        '
        resources.ApplyResources(Me.llTerms, "llTerms")
        Me.TableLayoutPanel1.SetColumnSpan(Me.llTerms, 3)
        Me.llTerms.Name = "llTerms"
        Me.llTerms.TabStop = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label7, 3)
        Me.Label7.Name = "Label7"
        '
        'btnCancelReg
        '
        resources.ApplyResources(Me.btnCancelReg, "btnCancelReg")
        Me.btnCancelReg.Name = "btnCancelReg"
        Me.btnCancelReg.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.llTerms, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancelReg, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tbUsername, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbemail2, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbDisplayName, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbemail1, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.tbPassword1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSurname, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.tbPassword2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbForename, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnRegister, 1, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Register
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Register"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents tbemail2 As TextBox
    Friend WithEvents tbemail1 As TextBox
    Friend WithEvents tbSurname As TextBox
    Friend WithEvents tbForename As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents tbUsername As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents tbPassword1 As TextBox
    Friend WithEvents tbPassword2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents tbDisplayName As TextBox
    Friend WithEvents btnRegister As Button
    Friend WithEvents llTerms As LinkLabel
    Friend WithEvents Label7 As Label
    Friend WithEvents btnCancelReg As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
