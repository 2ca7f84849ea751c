''' <summary>
''' The wait cursor is application-wide, so disposing any instance turns it off, even while another
''' instance is still alive.
''' </summary>
Public Class HourGlass

    Implements IDisposable

    Sub New()
        'Makes the Hour glass cursor visible 
        Enabled = True

    End Sub

#Region " Causes the cursor to change back to a non-hourglass state"
    Public Property Enabled() As Boolean
        Get
            Return System.Windows.Forms.Application.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
            If System.Windows.Forms.Application.UseWaitCursor <> value Then
                System.Windows.Forms.Application.UseWaitCursor = value
                Dim f As Form
                f = Form.ActiveForm

                ' With no active form, only the flag changes.
                If f Is Nothing = False Then
                    If Not String.IsNullOrEmpty(f.Handle.ToString()) Then
                        ' Sends &H20 to the active form so the cursor updates at once instead of
                        ' waiting for the next mouse move.
                        AFmodule.SendMessage(CInt(f.Handle), &H20UI, CInt(f.Handle), 1)
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' A second Dispose leaves the cursor unchanged.
        If Not Me.disposedValue Then
            Enabled = False
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
