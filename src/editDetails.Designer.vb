<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class editDetails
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(editDetails))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tbMelody = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rtbNotes = New MibeVel.RichTextBoxPrintCtrl()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnMelodyHelp = New System.Windows.Forms.Button()
        Me.btnAddAudio = New System.Windows.Forms.Button()
        Me.btnClearlink = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblAudio = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblAPath = New System.Windows.Forms.Label()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.tbTempo = New System.Windows.Forms.TextBox()
        Me.btnTestTempo = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.tbMelody, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.rtbNotes, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMelodyHelp, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAddAudio, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClearlink, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAudio, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAPath, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPlay, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbTempo, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTestTempo, 2, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'tbMelody
        '
        Me.tbMelody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbMelody.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbMelody.Font = My.MySettings.Default.fontctl
        resources.ApplyResources(Me.tbMelody, "tbMelody")
        Me.tbMelody.Name = "tbMelody"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label5.Font = My.MySettings.Default.fontctl
        Me.Label5.Name = "Label5"
        '
        'rtbNotes
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.rtbNotes, 3)
        Me.rtbNotes.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.rtbNotes, "rtbNotes")
        Me.rtbNotes.Font = My.MySettings.Default.fontctl
        Me.rtbNotes.Name = "rtbNotes"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Name = "Label19"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label7.Font = My.MySettings.Default.fontctl
        Me.Label7.Name = "Label7"
        '
        'btnMelodyHelp
        '
        resources.ApplyResources(Me.btnMelodyHelp, "btnMelodyHelp")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnMelodyHelp, 2)
        Me.btnMelodyHelp.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnMelodyHelp.FlatAppearance.BorderSize = 0
        Me.btnMelodyHelp.Font = My.MySettings.Default.fontctl
        Me.btnMelodyHelp.Name = "btnMelodyHelp"
        Me.btnMelodyHelp.UseVisualStyleBackColor = True
        '
        'btnAddAudio
        '
        resources.ApplyResources(Me.btnAddAudio, "btnAddAudio")
        Me.btnAddAudio.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnAddAudio.Font = My.MySettings.Default.fontctl
        Me.btnAddAudio.Name = "btnAddAudio"
        Me.btnAddAudio.UseVisualStyleBackColor = True
        '
        'btnClearlink
        '
        resources.ApplyResources(Me.btnClearlink, "btnClearlink")
        Me.btnClearlink.Name = "btnClearlink"
        Me.btnClearlink.UseVisualStyleBackColor = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label22.Font = My.MySettings.Default.fontctl
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Name = "Label22"
        '
        'lblAudio
        '
        Me.lblAudio.AutoEllipsis = True
        Me.lblAudio.BackColor = System.Drawing.Color.White
        Me.lblAudio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblAudio, 2)
        Me.lblAudio.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.lblAudio, "lblAudio")
        Me.lblAudio.Font = My.MySettings.Default.fontctl
        Me.lblAudio.Name = "lblAudio"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'lblAPath
        '
        Me.lblAPath.AutoEllipsis = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblAPath, 3)
        Me.lblAPath.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.lblAPath, "lblAPath")
        Me.lblAPath.Font = My.MySettings.Default.fontctl
        Me.lblAPath.Name = "lblAPath"
        '
        'btnPlay
        '
        resources.ApplyResources(Me.btnPlay, "btnPlay")
        Me.btnPlay.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnPlay.Font = My.MySettings.Default.fontctl
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'tbTempo
        '
        resources.ApplyResources(Me.tbTempo, "tbTempo")
        Me.tbTempo.Name = "tbTempo"
        '
        'btnTestTempo
        '
        resources.ApplyResources(Me.btnTestTempo, "btnTestTempo")
        Me.btnTestTempo.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnTestTempo.Font = My.MySettings.Default.fontctl
        Me.btnTestTempo.Name = "btnTestTempo"
        Me.btnTestTempo.UseVisualStyleBackColor = True
        '
        'editDetails
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "editDetails"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbMelody As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnMelodyHelp As System.Windows.Forms.Button
    Friend WithEvents lblAPath As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblAudio As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddAudio As System.Windows.Forms.Button
    Friend WithEvents btnClearlink As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents rtbNotes As MibeVel.RichTextBoxPrintCtrl
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbTempo As System.Windows.Forms.TextBox
    Friend WithEvents btnTestTempo As System.Windows.Forms.Button

End Class
