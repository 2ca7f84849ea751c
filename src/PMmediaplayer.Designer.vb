<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PMmediaplayer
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
        Me.flpAudio = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnLinkAudio = New System.Windows.Forms.Button()
        Me.lblAudio = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.flpAudio.SuspendLayout()
        Me.SuspendLayout()
        '
        'flpAudio
        '
        Me.flpAudio.AutoSize = True
        Me.flpAudio.Controls.Add(Me.btnPlay)
        Me.flpAudio.Controls.Add(Me.btnStop)
        Me.flpAudio.Controls.Add(Me.btnLinkAudio)
        Me.flpAudio.Controls.Add(Me.lblAudio)
        Me.flpAudio.Controls.Add(Me.lblState)
        Me.flpAudio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpAudio.Location = New System.Drawing.Point(0, 0)
        Me.flpAudio.Name = "flpAudio"
        Me.flpAudio.Size = New System.Drawing.Size(300, 70)
        Me.flpAudio.TabIndex = 0
        '
        'btnPlay
        '
        Me.btnPlay.AutoSize = True
        Me.btnPlay.Location = New System.Drawing.Point(3, 3)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(75, 30)
        Me.btnPlay.TabIndex = 0
        Me.btnPlay.Text = "Play"
        Me.btnPlay.UseVisualStyleBackColor = False
        '
        'btnStop
        '
        Me.btnStop.AutoSize = True
        Me.btnStop.Location = New System.Drawing.Point(84, 3)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 30)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = False
        '
        'btnLinkAudio
        '
        Me.btnLinkAudio.AutoSize = True
        Me.btnLinkAudio.Location = New System.Drawing.Point(165, 3)
        Me.btnLinkAudio.Name = "btnLinkAudio"
        Me.btnLinkAudio.Size = New System.Drawing.Size(120, 30)
        Me.btnLinkAudio.TabIndex = 2
        Me.btnLinkAudio.Text = "Link audio file"
        Me.btnLinkAudio.UseVisualStyleBackColor = False
        '
        'lblAudio
        '
        Me.lblAudio.AutoSize = True
        Me.flpAudio.SetFlowBreak(Me.btnLinkAudio, True)
        Me.lblAudio.Location = New System.Drawing.Point(3, 36)
        Me.lblAudio.Margin = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.lblAudio.Name = "lblAudio"
        Me.lblAudio.Size = New System.Drawing.Size(100, 13)
        Me.lblAudio.TabIndex = 3
        Me.lblAudio.Text = "No audio file"
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(109, 36)
        Me.lblState.Margin = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(40, 13)
        Me.lblState.TabIndex = 4
        Me.lblState.Text = ""
        '
        'PMmediaplayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.flpAudio)
        Me.Name = "PMmediaplayer"
        Me.Size = New System.Drawing.Size(300, 70)
        Me.flpAudio.ResumeLayout(False)
        Me.flpAudio.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents flpAudio As FlowLayoutPanel
    Friend WithEvents btnPlay As Button
    Friend WithEvents btnStop As Button
    Friend WithEvents btnLinkAudio As Button
    Friend WithEvents lblAudio As Label
    Friend WithEvents lblState As Label
End Class
