<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTempo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlTempo))
        Me.btnTest = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tbsecs = New System.Windows.Forms.TextBox()
        Me.btnLED = New System.Windows.Forms.Button()
        Me.btnClick = New System.Windows.Forms.Button()
        Me.btnAutoOn = New System.Windows.Forms.Button()
        Me.btnAutoOff = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        Me.btnTest.UseVisualStyleBackColor = True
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
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label10, 3)
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Name = "Label10"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.tbsecs, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnLED, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTest, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClick, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAutoOn, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAutoOff, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'tbsecs
        '
        resources.ApplyResources(Me.tbsecs, "tbsecs")
        Me.tbsecs.Name = "tbsecs"
        '
        'btnLED
        '
        resources.ApplyResources(Me.btnLED, "btnLED")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnLED, 3)
        Me.btnLED.Image = Global.MibeVel.My.Resources.Resources.rbchecked
        Me.btnLED.Name = "btnLED"
        Me.btnLED.UseVisualStyleBackColor = True
        '
        'btnClick
        '
        resources.ApplyResources(Me.btnClick, "btnClick")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnClick, 3)
        Me.btnClick.Image = Global.MibeVel.My.Resources.Resources.rbunchecked
        Me.btnClick.Name = "btnClick"
        Me.btnClick.UseVisualStyleBackColor = True
        '
        'btnAutoOn
        '
        resources.ApplyResources(Me.btnAutoOn, "btnAutoOn")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnAutoOn, 3)
        Me.btnAutoOn.Image = Global.MibeVel.My.Resources.Resources.rbunchecked
        Me.btnAutoOn.Name = "btnAutoOn"
        Me.btnAutoOn.UseVisualStyleBackColor = True
        '
        'btnAutoOff
        '
        resources.ApplyResources(Me.btnAutoOff, "btnAutoOff")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnAutoOff, 3)
        Me.btnAutoOff.Image = Global.MibeVel.My.Resources.Resources.rbchecked
        Me.btnAutoOff.Name = "btnAutoOff"
        Me.btnAutoOff.UseVisualStyleBackColor = True
        '
        'pnlTempo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "pnlTempo"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnTest As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnLED As Button
    Friend WithEvents btnClick As Button
    Friend WithEvents tbsecs As TextBox
    Friend WithEvents btnAutoOn As Button
    Friend WithEvents btnAutoOff As Button
End Class
