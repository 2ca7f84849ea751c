''' <summary>
''' Contract for song editor panels bound to a Song. Panels validate and detect edits, then write
''' their values into a shared VistaDB command supplied by the caller.
''' </summary>
Public Interface iSongEditorPanel
    Property mySong() As Song
    Property errormessage() As String
    Function IsValid() As Boolean
    Function hasChanges() As Boolean
    Sub LoadSettings()
    Sub Save(ByVal cmd As VistaDB.Provider.VistaDBCommand)
    Sub AddToList()
    Sub RemoveFromList()
    Sub changeIndex()
    Sub updateMySong()
    Sub setAddParams(ByVal cmd As VistaDB.Provider.VistaDBCommand)
End Interface
