<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewAuthor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewAuthor))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbAuthors = New System.Windows.Forms.ListBox()
        Me.AllAuthorsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RptDataSet = New MibeVel.VeldaRaDataSet()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.brnNewAuthor = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbAuthor = New System.Windows.Forms.TextBox()
        Me.AllAuthorsTableAdapter = New MibeVel.VeldaRaDataSetTableAdapters.allAuthorsTableAdapter()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.AllAuthorsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RptDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lbAuthors, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.brnNewAuthor, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAuthor, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lbAuthors
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbAuthors, 3)
        Me.lbAuthors.DataSource = Me.AllAuthorsBindingSource
        Me.lbAuthors.DisplayMember = "Authorname"
        resources.ApplyResources(Me.lbAuthors, "lbAuthors")
        Me.lbAuthors.FormattingEnabled = True
        Me.lbAuthors.Name = "lbAuthors"
        Me.lbAuthors.ValueMember = "AuthorID"
        '
        'AllAuthorsBindingSource
        '
        Me.AllAuthorsBindingSource.DataMember = "allAuthors"
        Me.AllAuthorsBindingSource.DataSource = Me.RptDataSet
        '
        'RptDataSet
        '
        Me.RptDataSet.DataSetName = "RptDataSet"
        Me.RptDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'brnNewAuthor
        '
        resources.ApplyResources(Me.brnNewAuthor, "brnNewAuthor")
        Me.brnNewAuthor.Name = "brnNewAuthor"
        Me.brnNewAuthor.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Name = "Label1"
        '
        'tbAuthor
        '
        Me.tbAuthor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAuthor, 3)
        resources.ApplyResources(Me.tbAuthor, "tbAuthor")
        Me.tbAuthor.Name = "tbAuthor"
        '
        'AllAuthorsTableAdapter
        '
        Me.AllAuthorsTableAdapter.ClearBeforeFill = True
        '
        'NewAuthor
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewAuthor"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.AllAuthorsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RptDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lbAuthors As System.Windows.Forms.ListBox
    Friend WithEvents tbAuthor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RptDataSet As VeldaRaDataSet
    Friend WithEvents AllAuthorsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AllAuthorsTableAdapter As VeldaRaDataSetTableAdapters.allAuthorsTableAdapter
    Friend WithEvents btnOK As Button
    Friend WithEvents brnNewAuthor As Button
End Class
