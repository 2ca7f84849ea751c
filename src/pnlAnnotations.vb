' Lets the user pick four annotation colours (pencil, highlight, annotation text and gallery) and
' writes each choice to the current user as soon as it is made. LoadSettings copies the user's
' colours into the private fields and paints each swatch with them. Each picker handler stores the
' chosen colour, calls Save and repaints its swatch. Save writes back only the colours that differ
' from the user's. LoadSettings must run first, because before that the fields hold default
' colours that Save would copy over the user's values.
Imports MibeVel.AFmodule

Public Class pnlAnnotations
    Implements iUserControlPrefPanel

    Dim pHiglightcolour As Color
    Dim pPenColour As Color
    Dim pTextcolour As Color
    Dim pGalleryColour As Color

    ''' <summary>
    ''' Returns False because every pick is saved at once, so nothing is left pending when the panel
    ''' closes.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        AFmodule.settablelayout(TableLayoutPanel1, 1)
        With AFmodule.CurrentUser
            pPenColour = .PenColour
            pHiglightcolour = .HighlightColour
            pTextcolour = .AnnotTextColour
            pGalleryColour = .DropAnnotColor
        End With
        cpbPencil.BackColor = pPenColour
        cpbHighlight.BackColor = pHiglightcolour
        cpbText.BackColor = pTextcolour
        cpbGallery.BackColor = pGalleryColour
    End Sub

    ''' <summary>
    ''' Each colour is compared on its own, so one pick sets and saves only that property; unchanged
    ''' colours are skipped.
    ''' </summary>
    Public Sub Save() Implements iUserControlPrefPanel.Save
        With AFmodule.CurrentUser
            If .PenColour <> pPenColour Then
                .PenColour = pPenColour
                .savePencilColour()
            End If
            If .HighlightColour <> pHiglightcolour Then
                .HighlightColour = pHiglightcolour
                .saveHighlightColour()
            End If
            If .AnnotTextColour <> pTextcolour Then
                .AnnotTextColour = pTextcolour
                .saveAnnotTextColour()
            End If
            If .DropAnnotColor <> pGalleryColour Then
                .DropAnnotColor = pGalleryColour
                .saveAnnotColour()
            End If
        End With

    End Sub

    ''' <summary>
    ''' The swatch is repainted after Save, so it shows the colour that was just stored.
    ''' </summary>
    Private Sub cpbGallery_ColorSelected(sender As Object, e As EventArgs) Handles cpbGallery.ColorSelected
        pGalleryColour = cpbGallery.SelectedColor
        Save()
        cpbGallery.BackColor = pGalleryColour
    End Sub

    Private Sub cpbHighlight_ColorSelected(sender As Object, e As EventArgs) Handles cpbHighlight.ColorSelected
        pHiglightcolour = cpbHighlight.SelectedColor
        Save()
        cpbHighlight.BackColor = pHiglightcolour
    End Sub

    Private Sub cpbPencil_ColorSelected(sender As Object, e As EventArgs) Handles cpbPencil.ColorSelected
        pPenColour = cpbPencil.SelectedColor
        Save()
        cpbPencil.BackColor = pPenColour
    End Sub

    Private Sub cpbText_ColorSelected(sender As Object, e As EventArgs) Handles cpbText.ColorSelected
        pTextcolour = cpbText.SelectedColor
        Save()
        cpbText.BackColor = pTextcolour
    End Sub
End Class
