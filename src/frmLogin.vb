''' <summary>
''' Login dialog that checks the typed name and password against tblUser. On a match it sets
''' g_userName and m_bLogin and closes. Each refusal shows a message and puts focus back on the
''' field to retype, and btnCreate opens frmCreate modally over it.
''' </summary>
Public Class frmLogin
    ''' <summary>
    ''' Set only by a successful login. Closing the dialog without one ends the program.
    ''' </summary>
    Private m_bLogin As Boolean

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAcount.Focus()
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        If Trim(txtAcount.Text) = "" Then
            MsgBox("사용자명을 입력해주세요.")
            txtAcount.Focus()
            Exit Sub
        End If

        If Trim(txtPwd.Text) = "" Then
            MsgBox("비밀번호를 입력해주세요.")
            txtPwd.Focus()
            Exit Sub
        End If

        Dim dt As New DataTable
        Using da As New SqlClient.SqlDataAdapter("select notePwd from tblUser where noteUser = @noteUser", g_strPath)
            da.SelectCommand.Parameters.AddWithValue("@noteUser", txtAcount.Text)
            da.Fill(dt)
        End Using

        If dt.Rows.Count = 0 Then
            MsgBox("존재하지 않는 사용자명입니다.")
            txtAcount.Focus()
        ElseIf HashPassword(txtPwd.Text, dt.Rows(0)("notePwd")) <> dt.Rows(0)("notePwd") Then
            MsgBox("비밀번호가 일치하지 않습니다.")
            txtPwd.Clear()
            txtPwd.Focus()
        Else
            g_userName = txtAcount.Text
            m_bLogin = True
            Me.Close()
        End If
    End Sub

    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        Dim frmUser As New frmCreate
        frmUser.ShowDialog(Me)
    End Sub

    Private Sub frmLogin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If m_bLogin = False Then
            End
        End If
    End Sub
End Class
