Module ModulePublic
    Public g_userName As String
    Public g_strPath As String = "Server=db.example;DataBase=RedNoteDB;user=appuser;password=<password>"
    ''' <summary>
    ''' Declared without As, so this field is typed Object.
    ''' </summary>
    Public g_strCon = "Server=db.example;DataBase=RedNoteDB;user=appuser;password=<password>"
    Public strNoteTipName As String

    ''' <summary>
    ''' Gives what tblUser.notePwd keeps for a password: a salted PBKDF2 (SHA-256) hash, the salt's
    ''' 16 bytes then the hash's 32, in Base64. Given a stored value, it hashes with that value's salt,
    ''' so the same password gives that value again; without one it draws a new salt.
    ''' </summary>
    Public Function HashPassword(ByVal strPwd As String, Optional ByVal strStored As String = Nothing) As String
        Dim salt As Byte() = New Byte(15) {}
        If strStored Is Nothing Then
            Security.Cryptography.RandomNumberGenerator.Create().GetBytes(salt)
        Else
            Array.Copy(Convert.FromBase64String(strStored), salt, salt.Length)
        End If
        Using pbkdf2 As New Security.Cryptography.Rfc2898DeriveBytes(strPwd, salt, 100000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return Convert.ToBase64String(salt.Concat(pbkdf2.GetBytes(32)).ToArray())
        End Using
    End Function
End Module
