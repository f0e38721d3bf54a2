''' <summary>
''' Adds another database name for the user in g_userName. The entered name is trimmed and compared
''' against every name already in tblTipName, and it is inserted only when no match is found.
''' </summary>
Public Class frmCreateDB
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        txtDBName.Text = Trim(txtDBName.Text)
        If txtDBName.Text = "" Then
            MsgBox("사용할 데이터베이스명을 입력해주세요.")
            txtDBName.Focus()
            Exit Sub
        End If

        Dim db As New CDB(g_strPath)

        Dim sql As String = "select noteTipName from tblTipName"
        Dim sdr As SqlClient.SqlDataReader = db.ExecuteReader(sql)

        Dim exists As Boolean = False
        While sdr.Read
            ' The whole table is read and compared in code; Trim strips the padding that
            ' fixed-length NChar values carry, so "Work" stored as "Work      " still matches.
            Dim strTipName As String = Trim(sdr("noteTipName"))
            If strTipName = txtDBName.Text Then
                exists = True
                Exit While
            End If
        End While
        ' The reader is closed before the insert, which opens its own connection through
        ' InsertUpdateData.
        sdr.Close()

        If exists Then
            MsgBox("이미 존재하는 데이터베이스 입니다. 다른 이름을 사용해주세요.")
        Else
            Dim sql2 As String = "Insert into tblTipName(noteTipName, noteUser) values " &
                                "(@noteTipName, @noteUser)"

            Dim cmd As New SqlClient.SqlCommand(sql2)
            cmd.Parameters.Add("@noteTipName", SqlDbType.NChar).Value = txtDBName.Text
            cmd.Parameters.Add("@noteUser", SqlDbType.NChar).Value = g_userName

            If InsertUpdateData(cmd) = False Then
                MsgBox("등록에 실패했습니다.")
                Exit Sub
            End If

            MsgBox("등록 되었습니다.")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the helper in frmCreate: a fresh connection for each command, any
    ''' exception reported as False, and the connection closed either way.
    ''' </summary>
    Function InsertUpdateData(ByVal cmd As SqlClient.SqlCommand) As Boolean
        Dim connection As New SqlClient.SqlConnection(g_strPath)
        cmd.CommandType = CommandType.Text
        cmd.Connection = connection

        Try
            connection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch
            Return False
        Finally
            connection.Close()
            connection.Dispose()
        End Try
    End Function
End Class
