Module ModulePublic
    Public g_userName As String
    Public g_strPath As String = "Server=db.example;DataBase=RedNoteDB;user=appuser;password=<password>"
    ''' <summary>
    ''' Declared without As, so this field is typed Object.
    ''' </summary>
    Public g_strCon = "Server=db.example;DataBase=RedNoteDB;user=appuser;password=<password>"
    Public strNoteTipName As String
End Module
