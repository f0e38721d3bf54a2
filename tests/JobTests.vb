''' <summary>
''' One test a job of the program (jobs as ../shared/JOBS.md numbers them), through its own
''' forms as a user drives them. Each test has a user of its own in the shared test database.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit disposes each test's instance after the test, so Finish runs at the end of every test,
    ''' including tests that called it earlier to restart.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Finish()
    End Sub

    ''' <summary>
    ''' Lists the root's groups in tree order as "group[title,title]", joined by spaces; a
    ''' collection with no groups gives "". For example, 그룹 holding 하나 and 둘 plus 새그룹 holding 셋
    ''' gives "그룹[하나,둘] 새그룹[셋]".
    ''' </summary>
    Private Shared Function Tree(ByVal main As frmMain) As String
        Return String.Join(" ", main.treeContents.Nodes(0).Nodes.Cast(Of TreeNode)().Select(
            Function(g) g.Text & "[" & String.Join(",", g.Nodes.Cast(Of TreeNode)().Select(Function(t) t.Text)) & "]"))
    End Function

    ''' <summary>
    ''' Indexes count from 0 under the root, so Tip(main, 0, 0) is the first tip of the first group;
    ''' an index past the end throws.
    ''' </summary>
    Private Shared Function Tip(ByVal main As frmMain, ByVal group As Integer, ByVal title As Integer) As TreeNode
        Return main.treeContents.Nodes(0).Nodes(group).Nodes(title)
    End Function

    <Fact>
    Public Sub Job01_StartOpensLoginFirst()
        CreateUser("job1", "pw", "tips1")
        Dim owner As Form = Nothing
        ' The handler reads the login form's owner before logging in, so the assert below shows
        ' that the login was shown over the main form.
        Expect(Of frmLogin)(Sub(f)
                                owner = f.Owner
                                LogIn(f, "job1", "pw")
                            End Sub)
        Dim main As frmMain = StartMain()
        Assert.Same(main, owner)
        Assert.True(main.Visible)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Job02_LoginRefusesEmptyUnknownAndWrongPassword()
        CreateUser("job2", "right", "tips2")
        ' Each attempt and its Reply are set up before StartMain, which shows the login form.
        ' frmLogin stops at the first failing check, so the click with both boxes empty gives only
        ' the name message.
        Expect(Of frmLogin)(Sub(f) f.btnLogin.PerformClick())
        Reply(DialogResult.OK)
        Expect(Of frmLogin)(Sub(f) LogIn(f, "job2", ""))
        Reply(DialogResult.OK)
        Expect(Of frmLogin)(Sub(f) LogIn(f, "nobody", "right"))
        Reply(DialogResult.OK)
        Expect(Of frmLogin)(Sub(f) LogIn(f, "job2", "wrong"))
        Reply(DialogResult.OK)
        ' The fifth attempt succeeds, and the messages list the four refusals in the order
        ' frmLogin checks them: empty name, empty password, unknown name, wrong password.
        StartMain("job2", "right")
        Assert.Equal({"사용자명을 입력해주세요.", "비밀번호를 입력해주세요.", "존재하지 않는 사용자명입니다.", "비밀번호가 일치하지 않습니다."}, Messages)
        Assert.Equal("job2", g_userName)
    End Sub

    <Fact>
    Public Sub Job03_CreateUserFromLoginRefusesEmptyMismatchAndExisting()
        Expect(Of frmLogin)(Sub(f) f.btnCreate.PerformClick())
        Expect(Of frmCreate)(Sub(f) f.btnCreate.PerformClick())
        Reply(DialogResult.OK)
        Expect(Of frmCreate)(Sub(f)
                                 f.txtAcount.Text = "job3"
                                 f.btnCreate.PerformClick()
                             End Sub)
        Reply(DialogResult.OK)
        Expect(Of frmCreate)(Sub(f)
                                 f.txtPwd.Text = "a"
                                 f.txtRepeat.Text = "b"
                                 f.txtDbName.Text = "tips3"
                                 f.btnCreate.PerformClick()
                             End Sub)
        Reply(DialogResult.OK)
        ' Only txtRepeat changes here, and the earlier values stay in the same open form. This
        ' click therefore registers job3 with password a and collection tips3, which the login at
        ' the end uses.
        Expect(Of frmCreate)(Sub(f)
                                 f.txtRepeat.Text = "a"
                                 f.btnCreate.PerformClick()
                             End Sub)
        Reply(DialogResult.OK)
        ' A second frmCreate handles the duplicate checks. job3 is refused as an existing name,
        ' and job3b with the taken name tips3 fails and, as asserted below, leaves no tblUser row.
        Expect(Of frmLogin)(Sub(f) f.btnCreate.PerformClick())
        Expect(Of frmCreate)(Sub(f)
                                 f.txtAcount.Text = "job3"
                                 f.txtPwd.Text = "c"
                                 f.txtRepeat.Text = "c"
                                 f.txtDbName.Text = "tips3b"
                                 f.btnCreate.PerformClick()
                             End Sub)
        Reply(DialogResult.OK)
        Expect(Of frmCreate)(Sub(f)
                                 f.txtAcount.Text = "job3b"
                                 f.txtDbName.Text = "tips3"
                                 f.btnCreate.PerformClick()
                             End Sub)
        Reply(DialogResult.OK)
        Expect(Of frmCreate)(Sub(f) f.Close())
        Dim main As frmMain = StartMain("job3", "a")
        Assert.Equal({"사용할 사용자명을 입력해주세요.", "사용할 비밀번호를 입력해주세요.", "비밀번호와 비밀번호확인이 일치하지 않습니다.",
                      "등록 되었습니다.", "이미 존재하는 사용자명입니다.", "등록에 실패했습니다."}, Messages)
        Assert.Equal("tips3", main.treeContents.Nodes(0).Text)
        Assert.Equal("job3", Query("select noteUser from tblTipName where noteTipName = 'tips3'").Rows(0)(0))
        Assert.Equal(0, Query("select * from tblUser where noteUser = 'job3b'").Rows.Count)
        ' This only checks that the stored password is not the typed text a.
        Assert.NotEqual("a", Query("select notePwd from tblUser where noteUser = 'job3'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Job04_LoginLoadsLastCollection()
        CreateUser("job4", "pw", "tips4")
        AddTip(StartMain("job4", "pw"), "그룹", "제목")
        Finish()
        Dim main As frmMain = StartMain("job4", "pw")
        Assert.Equal("tips4", main.treeContents.Nodes(0).Text)
        Assert.Equal("그룹[제목]", Tree(main))
        ' Trim removes padding that a fixed-width column may add; the test server pads nchar(N)
        ' and char(N) values with spaces to N, and the same holds for lastDB below.
        Assert.Equal({"tips4"}, main.cmbLastDB.Items.Cast(Of String)().Select(Function(s) Trim(s)))
        Assert.Equal("tips4", main.wndStatusBar.Text)
        Assert.Same(main.cmsGroup, main.treeContents.Nodes(0).Nodes(0).ContextMenuStrip)
        Assert.Same(main.cmsItem, Tip(main, 0, 0).ContextMenuStrip)
        Finish()
        ' A 50-character non-ASCII collection name checks that the whole name is stored and
        ' reloaded into the tree unshortened.
        CreateUser("job4b", "pw", New String("팁"c, 50))
        Assert.Equal(New String("팁"c, 50), StartMain("job4b", "pw").treeContents.Nodes(0).Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Job05_SwitchCollectionUpdatesLastDBAndReloads()
        CreateUser("job5", "pw", "tips5a")
        Dim main As frmMain = StartMain("job5", "pw")
        Expect(Of frmCreateDB)(Sub(f)
                                   f.txtDBName.Text = "tips5b"
                                   f.btnAdd.PerformClick()
                               End Sub)
        Reply(DialogResult.OK)
        ' The tip is added after tips5b is made, yet tips5b is empty once selected, so the test
        ' expects that making a collection leaves the open one unchanged.
        main.새팁파일만들기ToolStripMenuItem.PerformClick()
        AddTip(main, "그룹", "제목")
        Finish()
        main = StartMain("job5", "pw")
        ' Choosing a collection in cmbLastDB both stores it as the user's lastDB and reloads the
        ' tree, as the next three asserts check.
        main.cmbLastDB.SelectedIndex = main.cmbLastDB.FindString("tips5b")
        Assert.Equal("tips5b", Trim(Query("select lastDB from tblUser where noteUser = 'job5'").Rows(0)(0)))
        Assert.Equal("tips5b", main.treeContents.Nodes(0).Text)
        Assert.Equal("", Tree(main))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Job06_NewCollectionRefusesExistingName()
        CreateUser("job6", "pw", "tips6")
        Dim main As frmMain = StartMain("job6", "pw")
        ' The same name is given twice: the first registers and the second is refused. As the
        ' expected messages show, the refusal leaves the dialog open for the third handler, which
        ' closes it, so two menu clicks use all three handlers.
        For Each name As String In {"tips6b", "tips6b"}
            Expect(Of frmCreateDB)(Sub(f)
                                       f.txtDBName.Text = name
                                       f.btnAdd.PerformClick()
                                   End Sub)
            Reply(DialogResult.OK)
        Next
        Expect(Of frmCreateDB)(Sub(f) f.Close())
        main.새팁파일만들기ToolStripMenuItem.PerformClick()
        main.새팁파일만들기ToolStripMenuItem.PerformClick()
        Assert.Equal({"등록 되었습니다.", "이미 존재하는 데이터베이스 입니다. 다른 이름을 사용해주세요."}, Messages)
        Assert.Equal("job6", Query("select noteUser from tblTipName where noteTipName = 'tips6b'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Job07_DeleteCollectionAfterYes()
        CreateUser("job7", "pw", "tips7")
        Dim main As frmMain = StartMain("job7", "pw")
        AddTip(main, "그룹", "제목")
        ' Answering No keeps the tip's row, and Yes removes the collection's tips and its
        ' tblTipName row; the two messages counted are the two questions answered here.
        Reply(DialogResult.No)
        main.ToolStripMenuItem2.PerformClick()
        Assert.Equal(1, Query("select * from tblNote where noteTipName = 'tips7'").Rows.Count)
        Reply(DialogResult.Yes)
        main.ToolStripMenuItem2.PerformClick()
        Assert.Equal(0, Query("select * from tblNote where noteTipName = 'tips7'").Rows.Count)
        Assert.Equal(0, Query("select * from tblTipName where noteTipName = 'tips7'").Rows.Count)
        Assert.Equal(2, Messages.Count)
    End Sub

    <Fact>
    Public Sub Job08_AddTipInNewAndExistingGroup()
        CreateUser("job8", "pw", "tips8")
        Dim main As frmMain = StartMain("job8", "pw")
        AddTip(main, "그룹", "하나")
        ' This handler saves with a group but no title, which frmAdd refuses without closing, so
        ' the next handler acts on the same open dialog. ToolStripButton1 opens that dialog, and
        ' ToolStripMenuItem4 opens the one for the third tip.
        Expect(Of frmAdd)(Sub(f)
                              Assert.Equal({"그룹"}, f.cmbGroup.Items.Cast(Of String)())
                              f.cmbGroup.SelectedIndex = 0
                              f.btnSave.PerformClick()
                          End Sub)
        Reply(DialogResult.OK)
        Expect(Of frmAdd)(Sub(f)
                              f.txtTitle.Text = "둘"
                              f.btnSave.PerformClick()
                          End Sub)
        main.ToolStripButton1.PerformClick()
        Expect(Of frmAdd)(Sub(f)
                              f.cmbGroup.Text = "새그룹"
                              f.txtTitle.Text = "셋"
                              f.btnSave.PerformClick()
                          End Sub)
        main.ToolStripMenuItem4.PerformClick()
        Assert.Equal({"제목을 입력해주세요."}, Messages)
        Assert.Equal("그룹[하나,둘] 새그룹[셋]", Tree(main))
        Assert.Equal("새그룹/셋", main.wndStatusBar.Text)
        Assert.Equal(3, Query("select * from tblNote where noteTipName = 'tips8'").Rows.Count)
    End Sub

    <Fact>
    Public Sub Job09_ChangeTipTitleAndGroupName()
        CreateUser("job9", "pw", "tips9")
        Dim main As frmMain = StartMain("job9", "pw")
        AddTip(main, "그룹", "하나")
        AddTip(main, "그룹", "둘")
        Reply(DialogResult.OK)
        ' With a group node selected, the edit button only shows the message that the Reply above
        ' answers.
        main.treeContents.SelectedNode = main.treeContents.Nodes(0).Nodes(0)
        main.ToolStripButton2.PerformClick()
        main.treeContents.SelectedNode = Tip(main, 0, 0)
        Expect(Of frmAdd)(Sub(f)
                              Assert.Equal("그룹", f.cmbGroup.Text)
                              Assert.Equal("하나", f.txtTitle.Text)
                              f.cmbGroup.Text = "바뀐그룹"
                              f.txtTitle.Text = "바뀐하나"
                              f.btnSave.PerformClick()
                          End Sub)
        main.팁수정ToolStripMenuItem.PerformClick()
        Assert.Equal({"변경할 아이템(팁 제목)을 선택해주세요."}, Messages)
        Finish()
        ' Both tips move to 바뀐그룹 though only 하나 was edited, because frmAdd's second UPDATE renames
        ' the group for every tip of this collection that had it; 둘 keeps its title.
        Assert.Equal("바뀐그룹[바뀐하나,둘]", Tree(StartMain("job9", "pw")))
    End Sub

    <Fact>
    Public Sub Job10_SelectingTipOpensItsDocument()
        CreateUser("job10", "pw", "tips10")
        Dim main As frmMain = StartMain("job10", "pw")
        AddTip(main, "그룹", "하나")
        main.hwpContents.Text = "하나의 내용"
        main.내용저장ToolStripMenuItem.PerformClick()
        AddTip(main, "그룹", "둘")
        ' A new tip is inserted with an empty noteFile, so opening it leaves the editor empty.
        Assert.Equal("", main.hwpContents.Text)
        main.treeContents.SelectedNode = Tip(main, 0, 0)
        Assert.Equal("하나의 내용", main.hwpContents.Text)
        Assert.Equal("그룹/하나", main.wndStatusBar.Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Job11_SaveStoresEditorContentAndNeedsATip()
        CreateUser("job11", "pw", "tips11")
        Dim main As frmMain = StartMain("job11", "pw")
        AddTip(main, "그룹", "하나")
        main.hwpContents.Text = "저장할 내용"
        main.ToolStripButton6.PerformClick()
        Dim stored As Byte() = Query("select noteFile from tblNote where noteTipName = 'tips11'").Rows(0)(0)
        Assert.Equal("저장할 내용", Text.Encoding.UTF8.GetString(stored))
        Assert.Equal("저장할 내용", main.hwpContents.Text)
        Reply(DialogResult.OK)
        ' Saving with a group node selected, and below with the root, is refused with the same
        ' message, and the unsaved editor text stays in place.
        main.treeContents.SelectedNode = main.treeContents.Nodes(0).Nodes(0)
        main.hwpContents.Text = "저장 안 된 내용"
        main.ToolStripButton6.PerformClick()
        Assert.Equal("저장 안 된 내용", main.hwpContents.Text)
        Reply(DialogResult.OK)
        main.treeContents.SelectedNode = main.treeContents.Nodes(0)
        main.ToolStripButton6.PerformClick()
        Assert.Equal(Enumerable.Repeat("트리 아이템에서 팁 제목을 선택하신 후, 변경된 팁 내용을 저장하셔야 합니다.", 2), Messages)
    End Sub

    <Fact>
    Public Sub Job12_DeleteTipAndEmptiedGroup()
        CreateUser("job12", "pw", "tips12")
        Dim main As frmMain = StartMain("job12", "pw")
        AddTip(main, "그룹", "하나")
        AddTip(main, "그룹", "둘")
        main.treeContents.SelectedNode = Tip(main, 0, 0)
        Reply(DialogResult.Yes)
        main.ToolStripMenuItem3.PerformClick()
        Assert.Equal("그룹[둘]", Tree(main))
        Assert.Same(Tip(main, 0, 0), main.treeContents.SelectedNode)
        Reply(DialogResult.Yes)
        ' Deleting the last tip of a group removes the group node too, leaving an empty tree.
        main.ToolStripButton3.PerformClick()
        Assert.Equal("", Tree(main))
        Assert.Equal(0, Query("select * from tblNote where noteTipName = 'tips12'").Rows.Count)
        Reply(DialogResult.OK)
        main.treeContents.SelectedNode = main.treeContents.Nodes(0)
        main.팁삭제ToolStripMenuItem.PerformClick()
        Assert.Equal("삭제할 아이템(팁 제목)을 선택해주세요.", Messages.Last())
    End Sub

    <Fact>
    Public Sub Job13_SearchListsMatchingTipsAndOpensOne()
        CreateUser("job13", "pw", "tips13")
        Dim main As frmMain = StartMain("job13", "pw")
        AddTip(main, "과일", "사과 파이")
        main.hwpContents.Text = "파이 만드는 법"
        main.ToolStripButton6.PerformClick()
        AddTip(main, "과일", "바나나")
        AddTip(main, "후식", "사과 주스")
        ' Titles containing 사과 are listed as group and title in tree order, and 바나나 is left out.
        Type("사과")
        main.검색ToolStripMenuItem1.PerformClick()
        Assert.Equal({"과일 사과 파이", "후식 사과 주스"}, main.lstResult.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text))
        Assert.True(main.panBottom.Visible)
        main.lstResult.Items(0).Selected = True
        ' ListView has no public way to raise ItemActivate, so the protected OnItemActivate is
        ' called through reflection, as activating the selected result would.
        main.lstResult.GetType().GetMethod("OnItemActivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.lstResult, {EventArgs.Empty})
        Assert.Equal("사과 파이", main.treeContents.SelectedNode.Text)
        Assert.Equal("파이 만드는 법", main.hwpContents.Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Job13_SearchWithEmptyWordIsTold()
        CreateUser("job13b", "pw", "tips13b")
        Dim main As frmMain = StartMain("job13b", "pw")
        ' A word of only spaces counts as empty, and the result pane stays hidden.
        Type(" ")
        Reply(DialogResult.OK)
        main.ToolStripButton4.PerformClick()
        Assert.Equal({"검색어를 입력해주세요."}, Messages)
        Assert.False(main.panBottom.Visible)
    End Sub

    <Fact>
    Public Sub Job14_ResultPaneShowsAndHides()
        CreateUser("job14", "pw", "tips14")
        Dim main As frmMain = StartMain("job14", "pw")
        Assert.False(main.panBottom.Visible)
        main.검색결과ToolStripMenuItem.PerformClick()
        Assert.True(main.panBottom.Visible)
        main.ToolStripButton5.PerformClick()
        Assert.False(main.panBottom.Visible)
        main.결과창ToolStripMenuItem.PerformClick()
        Assert.True(main.결과창ToolStripMenuItem.Checked)
        ' PictureBox has no PerformClick, so its protected OnClick is invoked to raise Click.
        main.picResultClose.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.picResultClose, {EventArgs.Empty})
        Assert.False(main.panBottom.Visible)
    End Sub

    <Fact>
    Public Sub Job15_ExitClosesTheWindow()
        CreateUser("job15", "pw", "tips15")
        Dim main As frmMain = StartMain("job15", "pw")
        main.종료ToolStripMenuItem.PerformClick()
        ' Exit leaves the main form disposed, not just hidden.
        Assert.True(main.IsDisposed)
    End Sub
End Class
