<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tempo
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
        Me.lblindicator = New System.Windows.Forms.Label()
        Me.lblTempo = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.pbLED = New System.Windows.Forms.PictureBox()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.pbLED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblindicator
        '
        Me.lblindicator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblindicator.AutoSize = True
        Me.lblindicator.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblindicator, 2)
        Me.lblindicator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblindicator.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblindicator.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblindicator.Location = New System.Drawing.Point(3, 106)
        Me.lblindicator.Name = "lblindicator"
        Me.lblindicator.Size = New System.Drawing.Size(276, 14)
        Me.lblindicator.TabIndex = 40
        Me.lblindicator.Text = "Auto close after 10 seconds."
        '
        'lblTempo
        '
        Me.lblTempo.AutoSize = True
        Me.lblTempo.BackColor = System.Drawing.Color.Transparent
        Me.lblTempo.Location = New System.Drawing.Point(3, 0)
        Me.lblTempo.Name = "lblTempo"
        Me.lblTempo.Size = New System.Drawing.Size(43, 13)
        Me.lblTempo.TabIndex = 37
        Me.lblTempo.Text = "Tempo:"
        '
        'Timer3
        '
        Me.Timer3.Interval = 6000
        '
        'pbLED
        '
        Me.pbLED.Image = My.Resources.white_off_32
        Me.pbLED.Location = New System.Drawing.Point(52, 3)
        Me.pbLED.Name = "pbLED"
        Me.pbLED.Size = New System.Drawing.Size(100, 100)
        Me.pbLED.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLED.TabIndex = 38
        Me.pbLED.TabStop = False
        Me.pbLED.Visible = False
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStop.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnStop, 2)
        Me.btnStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStop.Location = New System.Drawing.Point(3, 123)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(276, 23)
        Me.btnStop.TabIndex = 43
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        Me.btnStop.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblTempo, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnStop, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pbLED, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblindicator, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(282, 149)
        Me.TableLayoutPanel1.TabIndex = 44
        '
        'Tempo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(283, 146)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.Name = "Tempo"
        Me.Text = "Tempo indicator - current song settings"
        Me.TopMost = True
        CType(Me.pbLED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblindicator As Label
    Friend WithEvents pbLED As PictureBox
    Friend WithEvents lblTempo As Label
    Friend WithEvents Timer2 As Timer
    Friend WithEvents Timer3 As Timer
    Friend WithEvents btnStop As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
