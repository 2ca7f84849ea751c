<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlDisplaySettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlDisplaySettings))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnChords = New System.Windows.Forms.Button()
        Me.btnMusic = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = My.MySettings.Default.MainBackcolour
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "MainBackcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnChords, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMusic, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnChords
        '
        Me.btnChords.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnChords, "btnChords")
        Me.btnChords.ForeColor = System.Drawing.Color.Black
        Me.btnChords.Image = My.Resources.Resources.rbunchecked
        Me.btnChords.Name = "btnChords"
        Me.btnChords.UseVisualStyleBackColor = False
        '
        'btnMusic
        '
        Me.btnMusic.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnMusic, "btnMusic")
        Me.btnMusic.ForeColor = System.Drawing.Color.Black
        Me.btnMusic.Image = My.Resources.Resources.rbchecked
        Me.btnMusic.Name = "btnMusic"
        Me.btnMusic.UseVisualStyleBackColor = False
        '
        'pnlDisplaySettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "pnlDisplaySettings"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnMusic As System.Windows.Forms.Button
    Friend WithEvents btnChords As System.Windows.Forms.Button

End Class
