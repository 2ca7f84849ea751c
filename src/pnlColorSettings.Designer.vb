<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlColorSettings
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlColorSettings))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cpbChordcolour = New Syncfusion.Windows.Forms.ColorPickerButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbFont = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rtfText = New MibeVel.RichTextBoxPrintCtrl()
        Me.rtfChord = New MibeVel.RichTextBoxPrintCtrl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.cpbChordcolour, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'cpbChordcolour
        '
        resources.ApplyResources(Me.cpbChordcolour, "cpbChordcolour")
        Me.cpbChordcolour.BackColor = System.Drawing.SystemColors.Control
        Me.cpbChordcolour.BeforeTouchSize = New System.Drawing.Size(872, 118)
        Me.cpbChordcolour.ColorUISize = New System.Drawing.Size(208, 230)
        Me.cpbChordcolour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cpbChordcolour.IsBackStageButton = False
        Me.cpbChordcolour.Name = "cpbChordcolour"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel2.Controls.Add(Me.cbFont, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'cbFont
        '
        resources.ApplyResources(Me.cbFont, "cbFont")
        Me.cbFont.BackColor = System.Drawing.SystemColors.Control
        Me.cbFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbFont.FormattingEnabled = True
        Me.cbFont.Name = "cbFont"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'Panel1
        '
        Me.Panel1.BackColor = My.MySettings.Default.Backcolour
        Me.Panel1.Controls.Add(Me.rtfText)
        Me.Panel1.Controls.Add(Me.rtfChord)
        Me.Panel1.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Backcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'rtfText
        '
        Me.rtfText.BackColor = System.Drawing.Color.White
        Me.rtfText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rtfText.DetectUrls = False
        resources.ApplyResources(Me.rtfText, "rtfText")
        Me.rtfText.ForeColor = System.Drawing.Color.Black
        Me.rtfText.Name = "rtfText"
        Me.rtfText.ReadOnly = True
        Me.rtfText.ShortcutsEnabled = False
        Me.rtfText.TabStop = False
        '
        'rtfChord
        '
        Me.rtfChord.BackColor = System.Drawing.Color.White
        Me.rtfChord.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfChord.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rtfChord.DetectUrls = False
        resources.ApplyResources(Me.rtfChord, "rtfChord")
        Me.rtfChord.ForeColor = System.Drawing.Color.Black
        Me.rtfChord.Name = "rtfChord"
        Me.rtfChord.ReadOnly = True
        Me.rtfChord.ShortcutsEnabled = False
        Me.rtfChord.TabStop = False
        '
        'pnlColorSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "pnlColorSettings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtfChord As RichTextBoxPrintCtrl
    Friend WithEvents rtfText As RichTextBoxPrintCtrl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cpbChordcolour As Syncfusion.Windows.Forms.ColorPickerButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbFont As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
