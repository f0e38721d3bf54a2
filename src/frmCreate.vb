''' <summary>
''' Registers a new account. Pressing Enter moves from the name box to the password box and then to
''' its repeat, and Enter in the repeat box presses the create button. The button handler checks the
''' inputs and rejects a name already in tblUser. It then writes the user row with a hashed
''' password, followed by a tblTipName row holding the chosen database name. Each write runs on its
''' own connection through InsertUpdateData, so a failed second write is undone by a separate delete
''' rather than a transaction.
''' </summary>
Public Class frmCreate
    Private Sub frmCreate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAcount.Focus()
    End Sub

    Private Sub txtAcount_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAcount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A name made only of spaces counts as empty and the box is cleared; a valid name is
            ' stored trimmed before focus moves on.
            If Trim(txtAcount.Text) = "" Then
                MsgBox("사용할 사용자명을 입력해주세요.")
                txtAcount.Clear()
                txtAcount.Focus()
                Exit Sub
            Else
                txtAcount.Text = Trim(txtAcount.Text)
                txtPwd.Focus()
            End If
        End If
    End Sub

    Private Sub txtPwd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPwd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only the emptiness test trims here; the password keeps any spaces it was typed with.
            If Trim(txtPwd.Text) = "" Then
                MsgBox("사용할 비밀번호를 입력해주세요.")
                txtPwd.Clear()
                txtPwd.Focus()
                Exit Sub
            Else
                txtRepeat.Focus()
            End If
        End If
    End Sub

    Private Sub txtRepeat_KeyDown(sender As Object, e As KeyEventArgs) Handles txtRepeat.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtRepeat.Text = Trim(txtRepeat.Text)
            ' Pressing the button runs the same full validation as a mouse click, so every check
            ' lives in btnCreate_Click.
            btnCreate.PerformClick()
        End If
    End Sub

    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        Dim db As New CDB(g_strCon)

        ' These checks repeat the Enter-key ones because the button can be clicked without passing
        ' through the boxes.
        If Trim(txtAcount.Text) = "" Then
            MsgBox("사용할 사용자명을 입력해주세요.")
            txtAcount.Clear()
            txtAcount.Focus()
            Exit Sub
        End If

        If Trim(txtPwd.Text) = "" Then
            MsgBox("사용할 비밀번호를 입력해주세요.")
            txtPwd.Clear()
            txtPwd.Focus()
            Exit Sub
        End If

        txtDbName.Text = Trim(txtDbName.Text)
        If txtDbName.Text = "" Then
            MsgBox("사용할 데이터베이스명을 입력해주세요.")
            txtDbName.Focus()
            Exit Sub
        End If

        If txtPwd.Text = txtRepeat.Text Then
            ' Doubling each single quote keeps a name such as O'Neil inside the string literal;
            ' any returned row means the name is taken.
            Dim dt As DataTable = db.GetDataTable("select noteUser from tblUser where noteUser = '" & txtAcount.Text.Replace("'", "''") & "'")
            If dt.Rows.Count <> 0 Then
                MsgBox("이미 존재하는 사용자명입니다.")
                txtAcount.Focus()
                Exit Sub
            Else
                Dim sql As String = "Insert into tblUser(noteUser, notePwd, lastDB) values" &
                                    " (@noteUser, @notePwd, @lastDB)"

                Dim cmd As New SqlClient.SqlCommand(sql)
                cmd.Parameters.Add("@noteUser", SqlDbType.NChar).Value = txtAcount.Text
                ' Only the hash is stored, so the typed password itself is never written to
                ' tblUser.
                cmd.Parameters.Add("@notePwd", SqlDbType.NChar).Value = HashPassword(txtPwd.Text)
                cmd.Parameters.Add("@lastDB", SqlDbType.NChar).Value = txtDbName.Text
                cmd.Parameters.Add("@noteTipName", SqlDbType.NChar).Value = txtDbName.Text

                If InsertUpdateData(cmd) = False Then
                    MsgBox("등록에 실패했습니다.")
                    Exit Sub
                End If

                Dim sql2 As String = "Insert into tblTipName(noteTipName, noteUser) values" &
                                    " (@noteTipName, @noteUser)"

                Dim cmd2 As New SqlClient.SqlCommand(sql2)
                cmd2.Parameters.Add("@noteTipName", SqlDbType.NChar).Value = txtDbName.Text
                cmd2.Parameters.Add("@noteUser", SqlDbType.NChar).Value = txtAcount.Text

                ' When the collection can't be added (its name may be another user's), the user
                ' added above is taken out again, so no account is left half made.
                If InsertUpdateData(cmd2) = False Then
                    Dim cmd3 As New SqlClient.SqlCommand("Delete from tblUser where noteUser = @noteUser")
                    cmd3.Parameters.Add("@noteUser", SqlDbType.NChar).Value = txtAcount.Text
                    ' The delete's own result is ignored; the failure message is shown whether or
                    ' not the user row was removed.
                    InsertUpdateData(cmd3)
                    MsgBox("등록에 실패했습니다.")
                    Exit Sub
                End If

                MsgBox("등록 되었습니다.")
                Me.Close()
            End If
        Else
            MsgBox("비밀번호와 비밀번호확인이 일치하지 않습니다.")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens a new connection for each call and turns any exception from opening or executing into
    ''' False, so callers learn of success or failure but never the error itself; Finally closes and
    ''' disposes the connection on both paths.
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
