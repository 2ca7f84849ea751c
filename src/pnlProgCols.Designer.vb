<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlProgCols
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cpbCtlBack = New Syncfusion.Windows.Forms.ColorPickerButton()
        Me.cpbCtlFore = New Syncfusion.Windows.Forms.ColorPickerButton()
        Me.cpbMainBack = New Syncfusion.Windows.Forms.ColorPickerButton()
        Me.nudFontsize = New System.Windows.Forms.NumericUpDown()
        Me.tbSample = New System.Windows.Forms.TextBox()
        CType(Me.nudFontsize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cpbCtlBack, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cpbCtlFore, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cpbMainBack, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.nudFontsize, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbSample, 0, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(540, 350)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(3)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Colours and text size of the program's screens."
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Margin = New System.Windows.Forms.Padding(10)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Control background"
        '
        'cpbCtlBack
        '
        Me.cpbCtlBack.ColorGroups = Syncfusion.Windows.Forms.ColorUIGroups.CustomColors
        Me.cpbCtlBack.ColorUISize = New System.Drawing.Size(416, 460)
        Me.cpbCtlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpbCtlBack.Name = "cpbCtlBack"
        Me.cpbCtlBack.Size = New System.Drawing.Size(194, 34)
        Me.cpbCtlBack.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Margin = New System.Windows.Forms.Padding(10)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Control text"
        '
        'cpbCtlFore
        '
        Me.cpbCtlFore.ColorGroups = Syncfusion.Windows.Forms.ColorUIGroups.CustomColors
        Me.cpbCtlFore.ColorUISize = New System.Drawing.Size(416, 460)
        Me.cpbCtlFore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpbCtlFore.Name = "cpbCtlFore"
        Me.cpbCtlFore.Size = New System.Drawing.Size(194, 34)
        Me.cpbCtlFore.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Margin = New System.Windows.Forms.Padding(10)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Screen background"
        '
        'cpbMainBack
        '
        Me.cpbMainBack.ColorGroups = Syncfusion.Windows.Forms.ColorUIGroups.CustomColors
        Me.cpbMainBack.ColorUISize = New System.Drawing.Size(416, 460)
        Me.cpbMainBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpbMainBack.Name = "cpbMainBack"
        Me.cpbMainBack.Size = New System.Drawing.Size(194, 34)
        Me.cpbMainBack.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Margin = New System.Windows.Forms.Padding(10)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Text size"
        '
        'nudFontsize
        '
        Me.nudFontsize.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudFontsize.Maximum = New Decimal(New Integer() {48, 0, 0, 0})
        Me.nudFontsize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudFontsize.Name = "nudFontsize"
        Me.nudFontsize.Size = New System.Drawing.Size(80, 22)
        Me.nudFontsize.TabIndex = 8
        Me.nudFontsize.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'tbSample
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbSample, 3)
        Me.tbSample.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSample.Margin = New System.Windows.Forms.Padding(10)
        Me.tbSample.Name = "tbSample"
        Me.tbSample.ReadOnly = True
        Me.tbSample.TabIndex = 9
        Me.tbSample.TabStop = False
        Me.tbSample.Text = "Sample text"
        '
        'pnlProgCols
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "pnlProgCols"
        Me.Size = New System.Drawing.Size(540, 350)
        CType(Me.nudFontsize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cpbCtlBack As Syncfusion.Windows.Forms.ColorPickerButton
    Friend WithEvents cpbCtlFore As Syncfusion.Windows.Forms.ColorPickerButton
    Friend WithEvents cpbMainBack As Syncfusion.Windows.Forms.ColorPickerButton
    Friend WithEvents nudFontsize As NumericUpDown
    Friend WithEvents tbSample As TextBox
End Class
