''' <summary>
''' The main window of a note browser. It shows one collection of tblNote rows at a time as a
''' two-level tree: a root named after the collection, then group nodes, then tip nodes whose Tag
''' holds noteSeq. A selected tip's stored bytes are written to a file under the startup folder and
''' opened in hwpContents. On load the form shows the login dialog, reads the user's last
''' collection, fills the combo and the tree, and opens the shared connection g_strCon, which every
''' later command reuses. Add, rename, save, delete and search each change the database first,
''' mostly inside a local transaction, and then update the tree in place; picking another collection
''' in the combo stores the choice and rebuilds everything.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Tracks whether the bottom result panel is shown, so the shared toggle handler knows which
    ''' way to flip it. The search sets it True whenever it opens the panel.
    ''' </summary>
    Private m_bResultShow As Boolean
    ''' <summary>
    ''' These values serve as image indexes and also as the node kind. Groups use TI_PARENT (0) and
    ''' tips use TI_ITEM (1). The root is also created with image 0, so code that must tell the root
    ''' from a group checks for Nodes(0) directly.
    ''' </summary>
    Public Enum TREE_IMAGE
        TI_PARENT
        TI_ITEM
    End Enum
    Public Enum TOOL_SEQUENCE
        TS_NEW
        TS_UPDATE
        TS_DELETE
        TS_SEARCH
        TS_RESULT
        TS_SEP
        TS_SAVE
    End Enum
    ''' <summary>
    ''' The add handlers pass FM_INSERT to frmAdd.SetMode and the rename handler passes FM_UPDATE.
    ''' </summary>
    Public Enum FORM_MODE
        FM_INSERT
        FM_UPDATE
    End Enum

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' UBound gives the last index, so the window goes to the top-left of the last monitor:
        ' with two screens that is index 1, with one it is the primary screen.
        Dim lastMonitor As Integer = UBound(Screen.AllScreens)
        Me.Location = Screen.AllScreens(lastMonitor).Bounds.Location
        Dim temp As Size = SystemInformation.PrimaryMonitorSize
        ' Both sizes come from the primary monitor even when the window sits on another one. A
        ' 1920x1080 primary gives 1280 wide (1920 / 1.5) and 1045 high (1080 - 35); a fractional
        ' width such as 1366 / 1.5 = 910.67 is rounded to 911 on assignment.
        Me.Width = temp.Width / 1.5
        Me.Height = temp.Height - 35

        ' The module is registered once, before any tip file is opened into the control.
        hwpContents.RegisterModule("FilePathCheckDLL", "FilePathCheckerModuleExample")

        Dim login As New frmLogin
        ' The dialog is modal, so the steps below run only after it closes, and they query by
        ' g_userName.
        login.ShowDialog(Me)
        ' The form starts with the result panel hidden, which matches m_bResultShow starting as
        ' False.
        ShowResultList(False)

        ' NoteTipName must run first: iniCombobox puts strNoteTipName in the combo, InitTree names
        ' the root after it, and InitDatabase filters tblNote by it. InitDatabase comes last
        ' because it fills the tree that InitTree has just cleared.
        Call NoteTipName()
        Call iniCombobox()
        Call InitTree()
        Call InitList()

        ' If the connection cannot be made, a notice is shown and End terminates the whole process
        ' at once.
        If InitDatabase() = False Then
            MsgBox("데이터베이스에 연결 실패하여 프로그램을 종료합니다.", MsgBoxStyle.Information, "알림")
            End
        End If
    End Sub

    ''' <summary>
    ''' Appends the text of each group node under the root to strGroup, with a semicolon after each,
    ''' then drops the final separator. Starting from "", groups A and B give "A;B".
    ''' </summary>
    Public Sub GetGroupNameList(ByRef strGroup As String)
        Dim nd As TreeNode = treeContents.Nodes(0)
        Dim nodeDetailPos As TreeNode = Nothing
        nodeDetailPos = nd.FirstNode

        Do Until nodeDetailPos Is Nothing
            ' Lets the window process pending messages while the groups are walked.
            Application.DoEvents()

            Dim strItem As String = nodeDetailPos.Text
            strGroup = strGroup & strItem
            strGroup = strGroup & ";"

            nodeDetailPos = nodeDetailPos.NextNode
        Loop

        ' Only the last semicolon is cut, so a group name that itself contains one stays intact.
        If strGroup <> "" Then
            Dim nEndPos As Integer = strGroup.Length - 1
            strGroup = strGroup.Substring(0, nEndPos)
        End If

    End Sub

    ''' <summary>
    ''' Returns one more than the highest noteSeq in tblNote as a string, counted over all
    ''' collections, so a maximum of 41 gives "42". When the table is empty, MAX yields NULL and
    ''' CInt throws; the Catch then closes the reader and returns "1". The reader runs on the shared
    ''' connection, so no other reader may be open on it.
    ''' </summary>
    Public Function GetNextSeqNum() As String
        Dim cmdSelect As String = "SELECT MAX(noteSeq) AS MAX_SEQ FROM tblNote"
        Dim strMaxNum As String
        Dim sdrNote As SqlClient.SqlDataReader

        Dim cmdNote As New SqlClient.SqlCommand(cmdSelect, g_strCon)
        sdrNote = cmdNote.ExecuteReader

        Try
            If sdrNote.Read() Then
                Dim nMaxNum As Integer = CInt(sdrNote.Item("MAX_SEQ")) + 1
                strMaxNum = CStr(nMaxNum)
            End If
            sdrNote.Close()
        Catch ex As Exception
            sdrNote.Close()
            ' The Integer 1 is converted implicitly, so the function returns "1".
            strMaxNum = 1

            Return strMaxNum
        End Try

        Return strMaxNum
    End Function

    ''' <summary>
    ''' Works like SetTreeNode for one row: it adds the tip under its group and creates the group
    ''' under the root when GetGroupNodePos finds none. A new node has no context menu until
    ''' tvContextMenuStrip runs again.
    ''' </summary>
    Public Sub AddTreeItem(ByVal strSeq As String, ByVal strGroup As String, ByVal strTitle As String, ByVal strNote As String)
        Dim tnGroup As TreeNode = GetGroupNodePos(strGroup)
        Dim tnItem As TreeNode
        Dim tnDetail As TreeNode

        If tnGroup Is Nothing Then
            tnItem = New TreeNode(strGroup, TREE_IMAGE.TI_PARENT, TREE_IMAGE.TI_PARENT)
            treeContents.Nodes(0).Nodes.Add(tnItem)
            tnDetail = New TreeNode(strTitle, TREE_IMAGE.TI_ITEM, TREE_IMAGE.TI_ITEM)
            tnItem.Nodes.Add(tnDetail)
            tnDetail.Tag = strSeq
        Else
            tnDetail = New TreeNode(strTitle, TREE_IMAGE.TI_ITEM, TREE_IMAGE.TI_ITEM)
            tnDetail.Tag = strSeq    'Item Tag Seq
            tnGroup.Nodes.Add(tnDetail)
        End If

        hwpContents.Text = ""
        ' Selecting the new node raises AfterSelect, which loads that tip's stored bytes into the
        ' control that was just cleared.
        treeContents.SelectedNode = tnDetail
    End Sub

    ''' <summary>
    ''' Renames the selected tip and its parent group node. A new group name therefore renames the
    ''' whole group node for every sibling too; the tip is not moved under another existing group.
    ''' </summary>
    Public Sub UpdateTreeItem(ByVal strGroup As String, ByVal strTitle As String)
        Dim tnItem As TreeNode = treeContents.SelectedNode
        Dim tnGroupItem As TreeNode = tnItem.Parent

        tnItem.Text = strTitle
        tnGroupItem.Text = strGroup

        treeContents.Refresh()
    End Sub

    ''' <summary>
    ''' When shown, the splitter and bottom panel appear and panRight docks to the top, which leaves
    ''' the lower part to the list; when hidden, panRight fills the form. The caller keeps
    ''' m_bResultShow in step.
    ''' </summary>
    Public Sub ShowResultList(ByVal bShow As Boolean)
        If bShow = True Then
            wndHorizontalSplitter.Visible = bShow
            panBottom.Visible = bShow
            panRight.Dock = DockStyle.Top

        Else
            wndHorizontalSplitter.Visible = bShow
            panBottom.Visible = bShow
            panRight.Dock = DockStyle.Fill

        End If
        결과창ToolStripMenuItem.Checked = bShow
    End Sub

    ''' <summary>
    ''' One handler serves two menu items, a toolbar button and the panel's close picture. All of
    ''' them flip the panel according to m_bResultShow.
    ''' </summary>
    Private Sub 결과창ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 결과창ToolStripMenuItem.Click, 검색결과ToolStripMenuItem.Click, ToolStripButton5.Click, picResultClose.Click
        If m_bResultShow = True Then
            ShowResultList(False)
            m_bResultShow = False
        Else
            ShowResultList(True)
            m_bResultShow = True
        End If
    End Sub

    ''' <summary>
    ''' Leaves only the root node, named strNoteTipName. Every other method treats Nodes(0) as this
    ''' root and hangs groups directly beneath it.
    ''' </summary>
    Private Sub InitTree()

        treeContents.Nodes.Clear()
        treeContents.ShowRootLines = True
        treeContents.HideSelection = False
        treeContents.Nodes.Add(New TreeNode(strNoteTipName, 0, 0))
        wndStatusBar.Text = treeContents.Nodes(0).Text
    End Sub

    'db 콤보박스 초기화
    Private Sub iniCombobox()

        ' Lists every collection name in tblTipName owned by g_userName. Apostrophes are doubled
        ' so the name stays inside the quoted SQL literal.
        cmbLastDB.Items.Clear()
        Dim db As New CDB(g_strPath)
        Dim dt As DataTable

        dt = db.GetDataTable("select noteTipName from tblTipName where noteUser = '" & Replace(g_userName, "'", "''") & "'")

        For Each row As DataRow In dt.Rows

            cmbLastDB.Items.Add(row("noteTipName"))

        Next
        ' Setting Text to the current collection name can select the matching item.
        cmbLastDB.Text = strNoteTipName

    End Sub

    'lastDB가져오기
    Private Sub NoteTipName()

        ' Loads the user's lastDB into strNoteTipName, trimmed of padding from the fixed-width
        ' NChar value written by the combo handler.
        Dim db As New CDB(g_strPath)
        Dim dt As DataTable

        dt = db.GetDataTable("select * from tblUser where noteUser = '" & Replace(g_userName, "'", "''") & "'")

        Try
            ' This line throws when the user has no tblUser row or lastDB is NULL. The Catch then
            ' leaves strNoteTipName unchanged and only puts one of two notices into the combo,
            ' chosen by whether the user owns any collection.
            strNoteTipName = Trim(dt.Rows(0)("lastDB"))
        Catch
            dt = db.GetDataTable("select noteTipName from tblTipName where noteUser = '" & Replace(g_userName, "'", "''") & "'")
            If dt.Rows.Count = 0 Then
                cmbLastDB.Text = "팁이 없습니다."
                Exit Sub
            End If
            cmbLastDB.Text = "팁2이 없습니다."

            Exit Sub
        End Try

    End Sub


    Private Sub InitList()
        lstResult.View = View.Details
        lstResult.MultiSelect = False
        lstResult.FullRowSelect = True
        ' With TwoClick activation, ItemActivate fires the selection of the result's tip in the
        ' tree.
        lstResult.Activation = ItemActivation.TwoClick '2번 클릭하면 실행(여기서는 결과리스트 클릭하면 pushed)
        lstResult.HeaderStyle = ColumnHeaderStyle.Nonclickable

        lstResult.Columns.Add("그룹", 80, HorizontalAlignment.Left)
        ' The title column takes the list width at load time minus 90, so a 400-pixel list gives a
        ' 310-pixel title column. It is not resized later.
        lstResult.Columns.Add("제목", lstResult.Width - 90, HorizontalAlignment.Left)
    End Sub

    Private Function InitDatabase() As Boolean
        Try
            ' This connection stays open and every later command shares it. Any reader on it must
            ' be closed before another command runs. The one it replaces is closed first.
            If TypeOf g_strCon Is SqlClient.SqlConnection Then g_strCon.Close()
            ' GetConnectionStr returns g_strPath, the same string the CDB instances are built
            ' with.
            g_strCon = New SqlClient.SqlConnection(GetConnectionStr())
            Dim sdrNote As SqlClient.SqlDataReader
            Dim cmdNote As New SqlClient.SqlCommand("SELECT * FROM tblNote where noteTipName = @noteTipName", g_strCon)
            ' The If gives the parameter an empty name when no collection was read, so the
            ' parameter always has a value.
            cmdNote.Parameters.AddWithValue("@noteTipName", If(strNoteTipName, ""))
            g_strCon.Open()
            sdrNote = cmdNote.ExecuteReader()
            SetTreeNode(sdrNote)
            sdrNote.Close()
            ' Context menus are set after the nodes exist, because tvContextMenuStrip only visits
            ' nodes already in the tree.
            Call tvContextMenuStrip()
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
            Return False
        End Try

        Return True
    End Function

    Public Function GetConnectionStr() As String
        Return g_strPath
    End Function

    ''' <summary>
    ''' Builds the tree from the rows in the order they arrive; there is no ORDER BY. Title and
    ''' group are trimmed, and rows whose trimmed group text is equal share one group node. For
    ''' example, rows (1,A), (2,B), (3,A) give A with tips 1 and 3, then B with tip 2. Tag holds
    ''' noteSeq converted to a string.
    ''' </summary>
    Private Sub SetTreeNode(ByVal sqlDR As SqlClient.SqlDataReader)
        Do While sqlDR.Read()
            Dim strSeq As String = sqlDR.Item("noteSeq")
            Dim strTitle As String = Trim(sqlDR.Item("noteTitle"))
            Dim strGroup As String = Trim(sqlDR.Item("noteGroup"))

            Dim tnGroup As TreeNode = GetGroupNodePos(strGroup)

            If tnGroup Is Nothing Then
                Dim tnItem As TreeNode
                tnItem = New TreeNode(strGroup, TREE_IMAGE.TI_PARENT, TREE_IMAGE.TI_PARENT)
                treeContents.Nodes(0).Nodes.Add(tnItem)
                Dim tnDetail As TreeNode
                tnDetail = New TreeNode(strTitle, TREE_IMAGE.TI_ITEM, TREE_IMAGE.TI_ITEM)
                tnItem.Nodes.Add(tnDetail)
                tnDetail.Tag = strSeq
            Else
                Dim tnDetail As TreeNode
                tnDetail = New TreeNode(strTitle, TREE_IMAGE.TI_ITEM, TREE_IMAGE.TI_ITEM)
                tnDetail.Tag = strSeq
                tnGroup.Nodes.Add(tnDetail)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Walks only the root's direct children and compares text with String.Equals, which is exact
    ''' and case-sensitive. It returns the first match, or Nothing once the walk passes the last
    ''' group.
    ''' </summary>
    Private Function GetGroupNodePos(ByVal strGroup As String) As TreeNode
        Dim nd As TreeNode = treeContents.Nodes(0)
        Dim nodeDetailPos As TreeNode = Nothing

        nodeDetailPos = nd.FirstNode

        Do Until nodeDetailPos Is Nothing
            Dim strItem As String = nodeDetailPos.Text
            If strItem.Equals(strGroup) Then
                Exit Do
            End If
            nodeDetailPos = nodeDetailPos.NextNode
        Loop

        Return nodeDetailPos
    End Function

    Private Sub 팁ToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Reloads the selected tip from the database into the control and shows "group/title" in the
    ''' status bar. A missing row or NULL noteFile gives Nothing, and BinaryToFile then throws on
    ''' Length; that exception lands in the same message box as any open failure. The selected node
    ''' must be a tip, because GetStatusText reads its Parent.
    ''' </summary>
    Private Sub SelectedContents()
        Dim tnItem As TreeNode = treeContents.SelectedNode
        wndStatusBar.Text = GetStatusText(tnItem)
        Dim strSeq As String = tnItem.Tag
        Dim tmpFileName As String
        Try
            tmpFileName = BinaryToFile(GetTipNote(strSeq))
            hwpContents.Open(tmpFileName)
        Catch
            MsgBox("와우~!!")
        End Try


    End Sub

    ''' <summary>
    ''' The root only shows its text. A tip node loads its content the same way SelectedContents
    ''' does. A group node matches no Case, so the status bar keeps its previous text.
    ''' </summary>
    Private Sub treeContents_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treeContents.AfterSelect
        If e.Node IsNot treeContents.Nodes(0) Then
            Dim nIndex As Integer = e.Node.ImageIndex

            Select Case nIndex
                Case TREE_IMAGE.TI_ITEM
                    Dim tnItem As TreeNode = treeContents.SelectedNode
                    wndStatusBar.Text = GetStatusText(tnItem)
                    Dim strSeq As String = tnItem.Tag
                    Dim tmpFileName As String
                    Try
                        tmpFileName = BinaryToFile(GetTipNote(strSeq))
                        hwpContents.Open(tmpFileName)
                    Catch
                        MsgBox("와우~!!")
                    End Try

            End Select
        Else
            wndStatusBar.Text = e.Node.Text
        End If
    End Sub

    ''' <summary>
    ''' Joins parent and node text with a slash: tip B under group A gives "A/B". The node must have
    ''' a parent, which is why AfterSelect handles the root separately.
    ''' </summary>
    Private Function GetStatusText(ByVal tnItem As TreeNode) As String
        Dim tnPItem As TreeNode = tnItem.Parent
        Dim strStatusText As String

        strStatusText = tnPItem.Text
        strStatusText = strStatusText & "/"
        strStatusText = strStatusText & tnItem.Text

        Return strStatusText
    End Function

    '누트 임시추출
    Public Function BinaryToFile(ByVal bnryRtf As Byte()) As String
        ' Every opened tip reuses the single file tmpRead.hwp in the startup folder.
        ' FileMode.Create truncates it before the new bytes are written, and the path is returned
        ' for hwpContents.Open.
        hwpContents.Clear()
        Dim strFileName As String = Application.StartupPath & "\tmpRead.hwp"
        Using fsReadFile As New IO.FileStream(strFileName, IO.FileMode.Create)
            fsReadFile.Write(bnryRtf, 0, bnryRtf.Length)
        End Using
        Return strFileName     'path만 return
    End Function


    ''' <summary>
    ''' Returns the noteFile bytes for one noteSeq. It returns Nothing when no row matches, when the
    ''' column is NULL, or after a SqlException has been shown. The reader runs on the shared
    ''' connection and is closed before returning on the normal path.
    ''' </summary>
    Public Function GetTipNote(ByVal strSeq As String) As Byte()
        Dim binaryRtf As Byte() = Nothing
        Dim cmdSelect As String = "SELECT noteFile FROM tblNote WHERE noteSeq = @noteSeq"

        Dim sdrNote As SqlClient.SqlDataReader
        Try
            Dim cmdNote As New SqlClient.SqlCommand(cmdSelect, g_strCon)
            cmdNote.Parameters.AddWithValue("@noteSeq", strSeq)
            sdrNote = cmdNote.ExecuteReader

            If sdrNote.Read Then
                If IsDBNull(sdrNote.Item("noteFile")) = True Then
                    binaryRtf = Nothing
                Else
                    binaryRtf = CType(sdrNote.Item("noteFile"), Byte())
                End If
            End If
            sdrNote.Close()
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
        End Try

        Return binaryRtf
    End Function

    ''' <summary>
    ''' Stores the chosen collection as the user's lastDB, then rereads it through NoteTipName and
    ''' rebuilds the root and tree. If the update fails, the reread still returns the old value, so
    ''' the tree reloads the previous collection.
    ''' </summary>
    Private Sub cmbLastDB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLastDB.SelectedIndexChanged

        Dim cmdString As String = "UPDATE tblUser SET lastDB = @lastDB WHERE noteUser = @noteUser"
        Dim cmdBook As SqlClient.SqlCommand
        Dim sqlTran As SqlClient.SqlTransaction

        ' At load, iniCombobox can select the collection before InitDatabase has opened the shared
        ' connection; g_strCon is then still a string, and that collection is the one loading.
        If Not TypeOf g_strCon Is SqlClient.SqlConnection Then Exit Sub

        Try
            cmdBook = New SqlClient.SqlCommand(cmdString, g_strCon)
            ' The value is trimmed here, but an NChar column pads it, which is why NoteTipName
            ' trims again on reading.
            cmdBook.Parameters.Add("@lastDB", SqlDbType.NChar).Value = Trim(cmbLastDB.Text)
            cmdBook.Parameters.AddWithValue("@noteUser", If(g_userName, ""))
            '' Begin a local transaction.
            sqlTran = g_strCon.BeginTransaction()
            '' Enlist the insert command in the local transaction.
            cmdBook.Transaction = sqlTran
            '' Execute the command.
            cmdBook.ExecuteNonQuery()
            sqlTran.Commit()
        Catch ex As SqlClient.SqlException
            sqlTran.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
        End Try

        ' InitDatabase closes the current shared connection and opens a new one, so this must come
        ' after the transaction above has finished.
        Call NoteTipName()
        Call InitTree()
        Call InitDatabase()

    End Sub

    ''' <summary>
    ''' The form opens frmAdd modally in insert mode with this form as its parent.
    ''' </summary>
    Private Sub 팁추가ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 팁추가ToolStripMenuItem.Click, ToolStripMenuItem4.Click
        Dim frmadd As New frmAdd
        frmadd.SetParent(Me)
        frmadd.SetMode(FORM_MODE.FM_INSERT)
        frmadd.ShowDialog(Me)

        '트리뷰 컨텍스트메뉴설정
        Call tvContextMenuStrip()
    End Sub

    ''' <summary>
    ''' Gives cmsGroup to every group node and cmsItem to every tip node; the root gets none. Nodes
    ''' added later stay without a menu until this runs again, which is why the load, add and delete
    ''' paths call it.
    ''' </summary>
    Private Sub tvContextMenuStrip()
        For Each obj As TreeNode In treeContents.Nodes(0).Nodes
            obj.ContextMenuStrip = cmsGroup
            For Each node As TreeNode In obj.Nodes
                node.ContextMenuStrip = cmsItem
            Next
        Next

    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Call SaveContent()
    End Sub

    'Content 변경 저장
    Private Sub SaveContent()
        Dim tmpFileName As String = Application.StartupPath & "\temp.hwp"
        Dim binaryRtf As Byte()
        hwpContents.SaveAs(tmpFileName)
        Dim tnItem As TreeNode = treeContents.SelectedNode

        ' Tip nodes are created with TI_ITEM as both their image and selected-image index, so
        ' checking SelectedImageIndex gives the same result as checking ImageIndex.
        If tnItem.SelectedImageIndex = TREE_IMAGE.TI_ITEM Then
            hwpContents.Clear()
            Dim reader As New IO.FileStream(tmpFileName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim buffReader As New IO.BinaryReader(reader)
            ' Convert.ToInt32 throws an OverflowException for a file longer than Int32.MaxValue
            ' bytes.
            binaryRtf = buffReader.ReadBytes(Convert.ToInt32(reader.Length))
            buffReader.Close()
            reader.Close()

            Dim cmdString As String = "UPDATE tblNote SET noteFile = @noteFile WHERE noteSeq = @noteSeq"
            Dim sqlTran As SqlClient.SqlTransaction
            Try
                Dim cmdBook As New SqlClient.SqlCommand(cmdString, g_strCon)
                cmdBook.Parameters.Add("@noteFile", SqlDbType.Binary).Value = binaryRtf
                cmdBook.Parameters.AddWithValue("@noteSeq", tnItem.Tag)
                '' Begin a local transaction.
                sqlTran = g_strCon.BeginTransaction()

                '' Enlist the insert command in the local transaction.
                cmdBook.Transaction = sqlTran

                '' Execute the command.
                cmdBook.ExecuteNonQuery()
                sqlTran.Commit()
            Catch ex As SqlClient.SqlException
                sqlTran.Rollback()
                MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
            End Try

            Call SelectedContents()
        Else
            MsgBox("트리 아이템에서 팁 제목을 선택하신 후, 변경된 팁 내용을 저장하셔야 합니다.", MsgBoxStyle.Information, "알림")
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the database row before touching the tree, so a failed
    ''' delete leaves the tree unchanged.
    ''' </summary>
    Private Sub 팁삭제ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 팁삭제ToolStripMenuItem.Click, ToolStripMenuItem3.Click
        Dim tnItem As TreeNode = treeContents.SelectedNode

        If tnItem.ImageIndex = TREE_IMAGE.TI_ITEM Then
            Dim nReturn As Integer = MsgBox("선택한 아이템을 삭제하시겠습니까?", MsgBoxStyle.YesNo, "알림")
            If nReturn = vbYes Then
                Dim tnGItem As TreeNode = tnItem.Parent
                If DeleteItem(tnItem.Tag) = False Then Exit Sub
                tnItem.Remove()
                ' A group left empty is removed as well. Otherwise the first remaining tip is
                ' selected: for a group with tips X and Y, deleting X selects Y, and deleting Y
                ' then removes the group. Selecting raises AfterSelect, which opens the tip, and
                ' the lines below open it once more.
                If tnGItem.LastNode Is Nothing Then
                    tnGItem.Remove()
                Else
                    Dim tnNextItem As TreeNode
                    tnNextItem = tnGItem.FirstNode
                    treeContents.SelectedNode = tnNextItem
                    Dim tmpFileName As String
                    Try
                        tmpFileName = BinaryToFile(GetTipNote(tnNextItem.Tag))
                        hwpContents.Open(tmpFileName)
                    Catch
                        MsgBox("와우~!!")
                    End Try

                End If
            End If
        Else

            MsgBox("삭제할 아이템(팁 제목)을 선택해주세요.", MsgBoxStyle.Information, "알림")
        End If

        '트리뷰 컨텍스트메뉴설정
        Call tvContextMenuStrip()
    End Sub

    ''' <summary>
    ''' Deletes one tblNote row by noteSeq in its own transaction and returns True. On an
    ''' SqlException it rolls back, shows the message and returns False.
    ''' </summary>
    Private Function DeleteItem(ByVal strSeq As String) As Boolean
        Dim cmdString As String = "DELETE FROM tblNote WHERE noteSeq = @noteSeq"

        Dim sqlTran As SqlClient.SqlTransaction
        Try
            Dim cmdNote As New SqlClient.SqlCommand(cmdString, g_strCon)
            cmdNote.Parameters.AddWithValue("@noteSeq", strSeq)

            '' Begin a local transaction.
            sqlTran = g_strCon.BeginTransaction()

            '' Enlist the insert command in the local transaction.
            cmdNote.Transaction = sqlTran

            '' Execute the command.
            cmdNote.ExecuteNonQuery()
            sqlTran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            sqlTran.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
        End Try

    End Function

    Private Sub 내용저장ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 내용저장ToolStripMenuItem.Click
        Call SaveContent()
    End Sub

    Private Sub 새팁파일만들기ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 새팁파일만들기ToolStripMenuItem.Click
        Dim frmDB As New frmCreateDB
        frmDB.ShowDialog(Me)
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim frmadd As New frmAdd
        frmadd.SetParent(Me)
        frmadd.SetMode(FORM_MODE.FM_INSERT)
        frmadd.ShowDialog(Me)
        Call tvContextMenuStrip()
    End Sub

    'Tree Item Delete
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' Same steps as the delete menu handler above, with the same order of database delete
        ' before node removal.
        Dim tnItem As TreeNode = treeContents.SelectedNode

        If tnItem.ImageIndex = TREE_IMAGE.TI_ITEM Then
            Dim nReturn As Integer = MsgBox("선택한 아이템을 삭제하시겠습니까?", MsgBoxStyle.YesNo, "알림")
            If nReturn = vbYes Then
                Dim tnGItem As TreeNode = tnItem.Parent
                If DeleteItem(tnItem.Tag) = False Then Exit Sub
                ' Parent was taken before Remove, since a detached node no longer has one. The
                ' node's own Remove takes it out of its parent's collection.
                tnItem.Remove()
                If tnGItem.LastNode Is Nothing Then
                    tnGItem.Remove()
                Else
                    Dim tnNextItem As TreeNode
                    tnNextItem = tnGItem.FirstNode
                    treeContents.SelectedNode = tnNextItem
                    Dim tmpFileName As String
                    Try
                        tmpFileName = BinaryToFile(GetTipNote(tnNextItem.Tag))
                        hwpContents.Open(tmpFileName)
                    Catch
                        MsgBox("와우~!!")
                    End Try

                End If
            End If
        Else

            MsgBox("삭제할 아이템(팁 제목)을 선택해주세요.", MsgBoxStyle.Information, "알림")
        End If

        '트리뷰 컨텍스트메뉴설정
        Call tvContextMenuStrip()
    End Sub

    ''' <summary>
    ''' Deletes the whole current collection, but only when tblTipName lists g_userName as its
    ''' owner. First all its tblNote rows go, then its tblTipName row, each in its own transaction.
    ''' The tree, combo and strNoteTipName are left as they are.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim db As New CDB(g_strPath)
        Dim temp As SqlClient.SqlDataReader
        Dim cmdString As String

        temp = db.ExecuteReader("select noteUser from tblTipName where noteTipName = '" & Replace(strNoteTipName, "'", "''") & "'")

        ' AndAlso ensures the owner column is read only when a row exists.
        If temp.Read() AndAlso temp.Item("noteUser") = g_userName Then
            If (MsgBox("정말 데이터베이스 전체를 삭제하시겠습니까?", MsgBoxStyle.YesNo, "알림") = MsgBoxResult.Yes) Then
                cmdString = "DELETE FROM tblNote WHERE noteTipName = @noteTipName"
                Dim sqlTran As SqlClient.SqlTransaction
                Try
                    Dim cmdNote As New SqlClient.SqlCommand(cmdString, g_strCon)
                    cmdNote.Parameters.AddWithValue("@noteTipName", If(strNoteTipName, ""))
                    '' Begin a local transaction.
                    sqlTran = g_strCon.BeginTransaction()
                    '' Enlist the insert command in the local transaction.
                    cmdNote.Transaction = sqlTran
                    '' Execute the command.
                    cmdNote.ExecuteNonQuery()
                    sqlTran.Commit()
                Catch ex As SqlClient.SqlException
                    sqlTran.Rollback()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "오류1")
                End Try

                ' This second delete runs whether or not the first one committed.
                cmdString = "DELETE FROM tblTipName WHERE noteTipName = @noteTipName"

                Try
                    Dim cmdNote As New SqlClient.SqlCommand(cmdString, g_strCon)
                    cmdNote.Parameters.AddWithValue("@noteTipName", If(strNoteTipName, ""))
                    '' Begin a local transaction.
                    sqlTran = g_strCon.BeginTransaction()
                    '' Enlist the insert command in the local transaction.
                    cmdNote.Transaction = sqlTran
                    '' Execute the command.
                    cmdNote.ExecuteNonQuery()
                    sqlTran.Commit()
                Catch ex As SqlClient.SqlException
                    sqlTran.Rollback()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "오류2")
                End Try

            End If
        End If
    End Sub

    Private Sub 팁명변경ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 팁명변경ToolStripMenuItem.Click, ToolStripButton2.Click, 팁수정ToolStripMenuItem.Click
        ' UpdateTreeItem renames the selected node and its parent, so a tip must be selected.
        If treeContents.SelectedNode.ImageIndex = TREE_IMAGE.TI_ITEM Then
            ' Update mode is chosen only after the check above has ensured a tip is selected.
            Dim frmadd As New frmAdd
            frmadd.SetParent(Me)
            frmadd.SetMode(FORM_MODE.FM_UPDATE)
            frmadd.ShowDialog(Me)
        Else
            MsgBox("변경할 아이템(팁 제목)을 선택해주세요.", MsgBoxStyle.Information, "알림")
        End If
    End Sub

    Private Sub 종료ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 종료ToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lists the collection's tips whose title holds the word, with noteSeq in each item's Tag.
    ''' </summary>
    Private Sub 검색ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 검색ToolStripMenuItem1.Click, 검색ToolStripMenuItem.Click, ToolStripButton4.Click
        Dim strWord As String = Trim(InputBox("검색할 팁 제목을 입력해주세요.", "검색"))
        ' Trim makes blank input count as empty. InputBox returns "" on Cancel, so a cancelled
        ' prompt is rejected here too.
        If strWord = "" Then
            MsgBox("검색어를 입력해주세요.", MsgBoxStyle.Information, "알림")
            Exit Sub
        End If

        lstResult.Items.Clear()
        Try
            Dim cmdNote As New SqlClient.SqlCommand("SELECT noteSeq, noteGroup, noteTitle FROM tblNote WHERE noteTipName = @noteTipName AND noteTitle LIKE @noteTitle", g_strCon)
            cmdNote.Parameters.AddWithValue("@noteTipName", If(strNoteTipName, ""))
            ' Wrapping the word in % makes this a contains match: "ab" finds "xaby". Any % or _
            ' typed by the user also acts as a wildcard.
            cmdNote.Parameters.AddWithValue("@noteTitle", "%" & strWord & "%")
            Dim sdrNote As SqlClient.SqlDataReader = cmdNote.ExecuteReader()
            Do While sdrNote.Read()
                Dim lvItem As ListViewItem = lstResult.Items.Add(Trim(sdrNote.Item("noteGroup")))
                lvItem.SubItems.Add(Trim(sdrNote.Item("noteTitle")))
                ' The Tag is stored as a string, like the tree Tags set by SetTreeNode, so the
                ' comparison in lstResult_ItemActivate matches equal values such as "42" and "42".
                lvItem.Tag = CStr(sdrNote.Item("noteSeq"))
            Loop
            sdrNote.Close()
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "오류")
        End Try

        ' The panel opens even when nothing matched or an error was shown. The flag is set with it
        ' so the toggle hides the panel next time.
        ShowResultList(True)
        m_bResultShow = True
    End Sub

    ''' <summary>
    ''' Selects the result's tip in the tree, and AfterSelect opens it.
    ''' </summary>
    Private Sub lstResult_ItemActivate(sender As Object, e As EventArgs) Handles lstResult.ItemActivate
        For Each tnGroup As TreeNode In treeContents.Nodes(0).Nodes
            For Each tnItem As TreeNode In tnGroup.Nodes
                ' Only the two tree levels under the root are searched, and the loop does not stop
                ' at a match. A result whose tip is no longer in the tree selects nothing.
                If tnItem.Tag = lstResult.SelectedItems(0).Tag Then
                    treeContents.SelectedNode = tnItem
                End If
            Next
        Next
    End Sub
End Class
