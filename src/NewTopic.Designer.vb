<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewTopic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewTopic))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.VeldaRaDataSet = New MibeVel.VeldaRaDataSet()
        Me.TopicsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TopicsTableAdapter = New MibeVel.VeldaRaDataSetTableAdapters.TopicsTableAdapter()
        Me.TopicsListBox = New System.Windows.Forms.ListBox()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.VeldaRaDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopicsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TopicsListBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAddNew, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'VeldaRaDataSet
        '
        Me.VeldaRaDataSet.DataSetName = "VeldaRaDataSet"
        Me.VeldaRaDataSet.EnforceConstraints = False
        Me.VeldaRaDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TopicsBindingSource
        '
        Me.TopicsBindingSource.DataMember = "Topics"
        Me.TopicsBindingSource.DataSource = Me.VeldaRaDataSet
        '
        'TopicsTableAdapter
        '
        Me.TopicsTableAdapter.ClearBeforeFill = True
        '
        'TopicsListBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.TopicsListBox, 3)
        Me.TopicsListBox.DataSource = Me.TopicsBindingSource
        Me.TopicsListBox.DisplayMember = "Topic"
        resources.ApplyResources(Me.TopicsListBox, "TopicsListBox")
        Me.TopicsListBox.Name = "TopicsListBox"
        Me.TopicsListBox.ValueMember = "TopicID"
        '
        'btnAddNew
        '
        resources.ApplyResources(Me.btnAddNew, "btnAddNew")
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'NewTopic
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewTopic"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.VeldaRaDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopicsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents VeldaRaDataSet As MibeVel.VeldaRaDataSet
    Friend WithEvents TopicsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TopicsTableAdapter As MibeVel.VeldaRaDataSetTableAdapters.TopicsTableAdapter
    Friend WithEvents TopicsListBox As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
End Class
