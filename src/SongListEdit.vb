''' <summary>
''' Builds a designer-made list editor and then colours it from the current user's theme. The colour
''' assignments must follow InitializeComponent, because the labels, buttons and list box do not
''' exist before that call. TagEventArgs is an EventArgs that carries one arbitrary object, set in
''' its constructor and read-only afterwards.
''' </summary>
Public Class SongListEdit
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        BackColor = AFmodule.CurrentUser.mainBackColour
        lblDesc.ForeColor = AFmodule.CurrentUser.controlForeColour
        btnAdd.ForeColor = AFmodule.CurrentUser.controlForeColour
        btnRemove.ForeColor = AFmodule.CurrentUser.controlForeColour
        lbItems.ForeColor = AFmodule.CurrentUser.controlForeColour
        btnAdd.BackColor = AFmodule.CurrentUser.controlBackColour
        btnRemove.BackColor = AFmodule.CurrentUser.controlBackColour
        lbItems.BackColor = AFmodule.CurrentUser.controlBackColour
    End Sub

End Class

Public Class TagEventArgs
    Inherits EventArgs
    Public ReadOnly Property tag() As Object
        Get
            Return _tag
        End Get
    End Property
    Private _tag As Object
    Public Sub New(ByVal ptag As Object)
        _tag = ptag
    End Sub
End Class
