' Contract for song editor panels: validation with an error message, change detection, list add
' and remove, settings loading, and saving through VistaDB commands.
Imports VistaDB.Provider

Public Interface iSongEditorPanel
    Function IsValid() As Boolean

    Property mySong As Song
    Sub Save(ByVal cmd As VistaDBCommand)
    Sub AddToList()
    Function hasChanges() As Boolean
    Sub RemoveFromList()
    Sub updateMySong()
    Sub setAddParams(ByVal cmd As VistaDBCommand)
    Property errormessage As String
    Sub LoadSettings()
    Sub changeIndex()
End Interface
