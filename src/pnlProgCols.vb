Imports MibeVel.AFmodule

''' <summary>
''' Program colours panel: the background and text colour of the controls, the background colour of
''' the screens, and the control font size. Each change is saved at once through CurrentUser, and the
''' screens pick it up through settablelayout and the bound settings when they are next laid out.
''' </summary>
Public Class pnlProgCols
    Implements iUserControlPrefPanel

    Dim pCtlBackColour As Color
    Dim pCtlForeColour As Color
    Dim pMainBackColour As Color
    Dim pCtlFontsize As Single
    ' True until LoadSettings has run, so the designer's own value changes save nothing.
    Dim mbfirst As Boolean = True

    ''' <summary>
    ''' Always False because every change is saved by its handler at once.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        mbfirst = True
        With AFmodule.CurrentUser
            pCtlBackColour = .controlBackColour
            pCtlForeColour = .controlForeColour
            pMainBackColour = .mainBackColour
            pCtlFontsize = .ctlFontsize
        End With
        cpbCtlBack.BackColor = pCtlBackColour
        cpbCtlFore.BackColor = pCtlForeColour
        cpbMainBack.BackColor = pMainBackColour
        nudFontsize.Value = Math.Max(nudFontsize.Minimum, Math.Min(nudFontsize.Maximum, CDec(pCtlFontsize)))
        showColours()
        mbfirst = False
    End Sub

    ''' <summary>
    ''' Writes only the settings that differ from CurrentUser.
    ''' </summary>
    Public Sub Save() Implements iUserControlPrefPanel.Save
        With AFmodule.CurrentUser
            If .controlBackColour <> pCtlBackColour Then
                .controlBackColour = pCtlBackColour
                .saveCtlBackColour()
            End If
            If .controlForeColour <> pCtlForeColour Then
                .controlForeColour = pCtlForeColour
                .saveCtlForeColour()
            End If
            If .mainBackColour <> pMainBackColour Then
                .mainBackColour = pMainBackColour
                .saveMainBackColour()
            End If
            If .ctlFontsize <> pCtlFontsize Then
                .ctlFontsize = pCtlFontsize
                .saveCtlFontsize()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lays the panel out again in the saved colours and size, so the choice shows at once.
    ''' </summary>
    Private Sub showColours()
        AFmodule.settablelayout(TableLayoutPanel1, 1)
        cpbCtlBack.BackColor = pCtlBackColour
        cpbCtlFore.BackColor = pCtlForeColour
        cpbMainBack.BackColor = pMainBackColour
    End Sub

    Private Sub cpbCtlBack_ColorSelected(sender As Object, e As EventArgs) Handles cpbCtlBack.ColorSelected
        pCtlBackColour = cpbCtlBack.SelectedColor
        Save()
        showColours()
    End Sub

    Private Sub cpbCtlFore_ColorSelected(sender As Object, e As EventArgs) Handles cpbCtlFore.ColorSelected
        pCtlForeColour = cpbCtlFore.SelectedColor
        Save()
        showColours()
    End Sub

    Private Sub cpbMainBack_ColorSelected(sender As Object, e As EventArgs) Handles cpbMainBack.ColorSelected
        pMainBackColour = cpbMainBack.SelectedColor
        Save()
        showColours()
    End Sub

    Private Sub nudFontsize_ValueChanged(sender As Object, e As EventArgs) Handles nudFontsize.ValueChanged
        If mbfirst Then Exit Sub
        pCtlFontsize = CSng(nudFontsize.Value)
        Save()
        showColours()
    End Sub
End Class
