''' <summary>
''' Dialog that adds a tip to the open collection or, in FM_UPDATE mode, retitles the selected tip
''' and renames its group. It writes tblNote first and changes the parent form's tree only after
''' that write succeeds. SetParent must be called before the form loads, since Load reads the
''' parent's group list and selected node. Failed validation or a SqlException leaves the dialog
''' open; only a completed write closes it.
''' </summary>
Public Class frmAdd
    Private m_frmParent As frmMain
    Private m_nMode As frmMain.FORM_MODE

    Public Sub SetParent(ByVal frmParent As frmMain)
        m_frmParent = frmParent
    End Sub

    Public Sub SetMode(ByVal nMode As frmMain.FORM_MODE)
        m_nMode = nMode
    End Sub

    Private Sub frmAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strGroup As String = ""
        ' An empty result adds no items; otherwise the text is split on ';', so "과일;후식" gives two
        ' entries.
        m_frmParent.GetGroupNameList(strGroup)
        If strGroup <> "" Then
            cmbGroup.Items.AddRange(strGroup.Split(";"c))
        End If

        ' FM_UPDATE works on the selected tip, which UpdateTreeItem renames with its group.
        If m_nMode = frmMain.FORM_MODE.FM_UPDATE Then
            ' The selected node must be a tip under a group: with no selection, or with a node
            ' that has no parent, reading the group below throws.
            Dim tnItem As TreeNode = m_frmParent.treeContents.SelectedNode
            Me.Text = "팁 수정"
            cmbGroup.Text = tnItem.Parent.Text
            txtTitle.Text = tnItem.Text
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim strGroup As String = Trim(cmbGroup.Text)
        Dim strTitle As String = Trim(txtTitle.Text)

        If strGroup = "" Then
            MsgBox("그룹을 입력해주세요.")
            cmbGroup.Focus()
            Exit Sub
        End If

        If strTitle = "" Then
            MsgBox("제목을 입력해주세요.")
            txtTitle.Focus()
            Exit Sub
        End If

        Try
            If m_nMode = frmMain.FORM_MODE.FM_INSERT Then
                Dim strSeq As String = m_frmParent.GetNextSeqNum()
                Dim cmdNote As New SqlClient.SqlCommand("Insert into tblNote(noteSeq, noteTipName, noteGroup, noteTitle, noteFile) values" &
                                                        " (@noteSeq, @noteTipName, @noteGroup, @noteTitle, @noteFile)", g_strCon)
                cmdNote.Parameters.AddWithValue("@noteSeq", CInt(strSeq))
                ' Nothing becomes an empty string so that the parameter is sent; SqlClient leaves
                ' a parameter whose value is Nothing unsent, and the statement then fails.
                cmdNote.Parameters.AddWithValue("@noteTipName", If(strNoteTipName, ""))
                cmdNote.Parameters.AddWithValue("@noteGroup", strGroup)
                cmdNote.Parameters.AddWithValue("@noteTitle", strTitle)
                ' An empty document, so that the new tip opens like any other.
                cmdNote.Parameters.Add("@noteFile", SqlDbType.Binary).Value = New Byte() {}
                cmdNote.ExecuteNonQuery()

                m_frmParent.AddTreeItem(strSeq, strGroup, strTitle, "")
            Else
                Dim tnItem As TreeNode = m_frmParent.treeContents.SelectedNode
                ' The group is renamed for every tip of it in this collection, as the tree shows.
                Dim cmdNote As New SqlClient.SqlCommand("UPDATE tblNote SET noteTitle = @noteTitle WHERE noteSeq = @noteSeq;" &
                                                        " UPDATE tblNote SET noteGroup = @noteGroup WHERE noteTipName = @noteTipName AND noteGroup = @oldGroup", g_strCon)
                cmdNote.Parameters.AddWithValue("@noteTitle", strTitle)
                ' Tag is used as the tip's noteSeq. For example, renaming 그룹 with tips 하나 and 둘 to
                ' 바뀐그룹 retitles one row with the first statement and moves both rows with the
                ' second.
                cmdNote.Parameters.AddWithValue("@noteSeq", tnItem.Tag)
                cmdNote.Parameters.AddWithValue("@noteGroup", strGroup)
                cmdNote.Parameters.AddWithValue("@noteTipName", If(strNoteTipName, ""))
                cmdNote.Parameters.AddWithValue("@oldGroup", tnItem.Parent.Text)
                cmdNote.ExecuteNonQuery()

                m_frmParent.UpdateTreeItem(strGroup, strTitle)
            End If
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
            Exit Sub
        End Try

        Me.Close()
    End Sub
End Class
