''' <summary>
''' Contract for preference panels that load, validate and save their own settings.
''' </summary>
Public Interface iUserControlPrefPanel
    Function IsValid() As Boolean
    Function hasChanges() As Boolean
    Sub Save()
    Sub LoadSettings()
End Interface
