<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.wndMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.파일ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.새팁파일만들기ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.종료ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.편집ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.팁추가ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.팁삭제ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.팁명변경ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.내용저장ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.보기ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.검색ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.결과창ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.찾기ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.검색ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.검색결과ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.wndToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.wndStatusBar = New System.Windows.Forms.StatusBar()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.treeContents = New System.Windows.Forms.TreeView()
        Me.wndVerticalSplitter = New System.Windows.Forms.Splitter()
        Me.panRight = New System.Windows.Forms.Panel()
        Me.hwpContents = New AxHWPCONTROLLib.AxHwpCtrl()
        Me.wndHorizontalSplitter = New System.Windows.Forms.Splitter()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.panSearch = New System.Windows.Forms.Panel()
        Me.lstResult = New System.Windows.Forms.ListView()
        Me.panBottomTitle = New System.Windows.Forms.Panel()
        Me.picResultClose = New System.Windows.Forms.PictureBox()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.cmbLastDB = New System.Windows.Forms.ComboBox()
        Me.cmsItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.팁수정ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsGroup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.wndMenuStrip.SuspendLayout()
        Me.wndToolStrip.SuspendLayout()
        Me.panLeft.SuspendLayout()
        Me.panRight.SuspendLayout()
        CType(Me.hwpContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBottom.SuspendLayout()
        Me.panSearch.SuspendLayout()
        Me.panBottomTitle.SuspendLayout()
        CType(Me.picResultClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsItem.SuspendLayout()
        Me.cmsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'wndMenuStrip
        '
        Me.wndMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.파일ToolStripMenuItem, Me.편집ToolStripMenuItem, Me.보기ToolStripMenuItem, Me.찾기ToolStripMenuItem})
        Me.wndMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.wndMenuStrip.Name = "wndMenuStrip"
        Me.wndMenuStrip.Size = New System.Drawing.Size(924, 24)
        Me.wndMenuStrip.TabIndex = 0
        Me.wndMenuStrip.Text = "MenuStrip1"
        '
        '파일ToolStripMenuItem
        '
        Me.파일ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.새팁파일만들기ToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripMenuItem1, Me.종료ToolStripMenuItem})
        Me.파일ToolStripMenuItem.Name = "파일ToolStripMenuItem"
        Me.파일ToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.파일ToolStripMenuItem.Text = "파일"
        '
        '새팁파일만들기ToolStripMenuItem
        '
        Me.새팁파일만들기ToolStripMenuItem.Name = "새팁파일만들기ToolStripMenuItem"
        Me.새팁파일만들기ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.새팁파일만들기ToolStripMenuItem.Text = "새 데이터베이스"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(171, 6)
        '
        '종료ToolStripMenuItem
        '
        Me.종료ToolStripMenuItem.Name = "종료ToolStripMenuItem"
        Me.종료ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.종료ToolStripMenuItem.Text = "종료"
        '
        '편집ToolStripMenuItem
        '
        Me.편집ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.팁추가ToolStripMenuItem, Me.팁삭제ToolStripMenuItem, Me.팁명변경ToolStripMenuItem, Me.ToolStripSeparator2, Me.내용저장ToolStripMenuItem})
        Me.편집ToolStripMenuItem.Name = "편집ToolStripMenuItem"
        Me.편집ToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.편집ToolStripMenuItem.Text = "편집"
        '
        '팁추가ToolStripMenuItem
        '
        Me.팁추가ToolStripMenuItem.Name = "팁추가ToolStripMenuItem"
        Me.팁추가ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.팁추가ToolStripMenuItem.Text = "팁 추가"
        '
        '팁삭제ToolStripMenuItem
        '
        Me.팁삭제ToolStripMenuItem.Name = "팁삭제ToolStripMenuItem"
        Me.팁삭제ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.팁삭제ToolStripMenuItem.Text = "팁 삭제"
        '
        '팁명변경ToolStripMenuItem
        '
        Me.팁명변경ToolStripMenuItem.Name = "팁명변경ToolStripMenuItem"
        Me.팁명변경ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.팁명변경ToolStripMenuItem.Text = "팁명 변경"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        '내용저장ToolStripMenuItem
        '
        Me.내용저장ToolStripMenuItem.Name = "내용저장ToolStripMenuItem"
        Me.내용저장ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.내용저장ToolStripMenuItem.Text = "내용 저장"
        '
        '보기ToolStripMenuItem
        '
        Me.보기ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.검색ToolStripMenuItem, Me.결과창ToolStripMenuItem})
        Me.보기ToolStripMenuItem.Name = "보기ToolStripMenuItem"
        Me.보기ToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.보기ToolStripMenuItem.Text = "보기"
        '
        '검색ToolStripMenuItem
        '
        Me.검색ToolStripMenuItem.Name = "검색ToolStripMenuItem"
        Me.검색ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.검색ToolStripMenuItem.Text = "검색"
        '
        '결과창ToolStripMenuItem
        '
        Me.결과창ToolStripMenuItem.Name = "결과창ToolStripMenuItem"
        Me.결과창ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.결과창ToolStripMenuItem.Text = "결과창"
        '
        '찾기ToolStripMenuItem
        '
        Me.찾기ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.검색ToolStripMenuItem1, Me.검색결과ToolStripMenuItem})
        Me.찾기ToolStripMenuItem.Name = "찾기ToolStripMenuItem"
        Me.찾기ToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.찾기ToolStripMenuItem.Text = "찾기"
        '
        '검색ToolStripMenuItem1
        '
        Me.검색ToolStripMenuItem1.Name = "검색ToolStripMenuItem1"
        Me.검색ToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.검색ToolStripMenuItem1.Text = "검색"
        '
        '검색결과ToolStripMenuItem
        '
        Me.검색결과ToolStripMenuItem.Name = "검색결과ToolStripMenuItem"
        Me.검색결과ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.검색결과ToolStripMenuItem.Text = "검색결과"
        '
        'wndToolStrip
        '
        Me.wndToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripSeparator1, Me.ToolStripButton6})
        Me.wndToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.wndToolStrip.Name = "wndToolStrip"
        Me.wndToolStrip.Size = New System.Drawing.Size(924, 25)
        Me.wndToolStrip.TabIndex = 1
        Me.wndToolStrip.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        '
        'wndStatusBar
        '
        Me.wndStatusBar.Location = New System.Drawing.Point(0, 797)
        Me.wndStatusBar.Name = "wndStatusBar"
        Me.wndStatusBar.Size = New System.Drawing.Size(924, 22)
        Me.wndStatusBar.TabIndex = 2
        Me.wndStatusBar.Text = "StatusBar1"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.treeContents)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 49)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(200, 748)
        Me.panLeft.TabIndex = 3
        '
        'treeContents
        '
        Me.treeContents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeContents.Location = New System.Drawing.Point(0, 0)
        Me.treeContents.Name = "treeContents"
        Me.treeContents.Size = New System.Drawing.Size(200, 748)
        Me.treeContents.TabIndex = 0
        '
        'wndVerticalSplitter
        '
        Me.wndVerticalSplitter.Location = New System.Drawing.Point(200, 49)
        Me.wndVerticalSplitter.Name = "wndVerticalSplitter"
        Me.wndVerticalSplitter.Size = New System.Drawing.Size(3, 748)
        Me.wndVerticalSplitter.TabIndex = 4
        Me.wndVerticalSplitter.TabStop = False
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.hwpContents)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.panRight.Location = New System.Drawing.Point(203, 49)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(721, 286)
        Me.panRight.TabIndex = 5
        '
        'hwpContents
        '
        Me.hwpContents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hwpContents.Enabled = True
        Me.hwpContents.Location = New System.Drawing.Point(0, 0)
        Me.hwpContents.Name = "hwpContents"
        Me.hwpContents.OcxState = CType(resources.GetObject("hwpContents.OcxState"), System.Windows.Forms.AxHost.State)
        Me.hwpContents.Size = New System.Drawing.Size(721, 286)
        Me.hwpContents.TabIndex = 0
        '
        'wndHorizontalSplitter
        '
        Me.wndHorizontalSplitter.Dock = System.Windows.Forms.DockStyle.Top
        Me.wndHorizontalSplitter.Location = New System.Drawing.Point(203, 335)
        Me.wndHorizontalSplitter.Name = "wndHorizontalSplitter"
        Me.wndHorizontalSplitter.Size = New System.Drawing.Size(721, 3)
        Me.wndHorizontalSplitter.TabIndex = 6
        Me.wndHorizontalSplitter.TabStop = False
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.panSearch)
        Me.panBottom.Controls.Add(Me.panBottomTitle)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBottom.Location = New System.Drawing.Point(203, 338)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(721, 459)
        Me.panBottom.TabIndex = 7
        '
        'panSearch
        '
        Me.panSearch.Controls.Add(Me.lstResult)
        Me.panSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSearch.Location = New System.Drawing.Point(0, 20)
        Me.panSearch.Name = "panSearch"
        Me.panSearch.Size = New System.Drawing.Size(721, 439)
        Me.panSearch.TabIndex = 1
        '
        'lstResult
        '
        Me.lstResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResult.Location = New System.Drawing.Point(0, 0)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(721, 439)
        Me.lstResult.TabIndex = 0
        Me.lstResult.UseCompatibleStateImageBehavior = False
        '
        'panBottomTitle
        '
        Me.panBottomTitle.Controls.Add(Me.picResultClose)
        Me.panBottomTitle.Controls.Add(Me.lblResult)
        Me.panBottomTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.panBottomTitle.Location = New System.Drawing.Point(0, 0)
        Me.panBottomTitle.Name = "panBottomTitle"
        Me.panBottomTitle.Size = New System.Drawing.Size(721, 20)
        Me.panBottomTitle.TabIndex = 0
        '
        'picResultClose
        '
        Me.picResultClose.Location = New System.Drawing.Point(453, 0)
        Me.picResultClose.Name = "picResultClose"
        Me.picResultClose.Size = New System.Drawing.Size(16, 20)
        Me.picResultClose.TabIndex = 1
        Me.picResultClose.TabStop = False
        '
        'lblResult
        '
        Me.lblResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblResult.Location = New System.Drawing.Point(0, 0)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(721, 20)
        Me.lblResult.TabIndex = 0
        Me.lblResult.Text = "Result"
        '
        'cmbLastDB
        '
        Me.cmbLastDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbLastDB.FormattingEnabled = True
        Me.cmbLastDB.Location = New System.Drawing.Point(791, 4)
        Me.cmbLastDB.Name = "cmbLastDB"
        Me.cmbLastDB.Size = New System.Drawing.Size(121, 20)
        Me.cmbLastDB.TabIndex = 8
        '
        'cmsItem
        '
        Me.cmsItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.팁수정ToolStripMenuItem, Me.ToolStripMenuItem3})
        Me.cmsItem.Name = "ContextMenuStrip3"
        Me.cmsItem.Size = New System.Drawing.Size(111, 48)
        '
        '팁수정ToolStripMenuItem
        '
        Me.팁수정ToolStripMenuItem.Name = "팁수정ToolStripMenuItem"
        Me.팁수정ToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.팁수정ToolStripMenuItem.Text = "팁수정"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem3.Text = "팁삭제"
        '
        'cmsGroup
        '
        Me.cmsGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4})
        Me.cmsGroup.Name = "ContextMenuStrip2"
        Me.cmsGroup.Size = New System.Drawing.Size(111, 26)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem4.Text = "팁추가"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(174, 22)
        Me.ToolStripMenuItem2.Text = "데이터베이스 삭제"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 819)
        Me.Controls.Add(Me.cmbLastDB)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.wndHorizontalSplitter)
        Me.Controls.Add(Me.panRight)
        Me.Controls.Add(Me.wndVerticalSplitter)
        Me.Controls.Add(Me.panLeft)
        Me.Controls.Add(Me.wndStatusBar)
        Me.Controls.Add(Me.wndToolStrip)
        Me.Controls.Add(Me.wndMenuStrip)
        Me.MainMenuStrip = Me.wndMenuStrip
        Me.Name = "frmMain"
        Me.Text = "Red Note"
        Me.wndMenuStrip.ResumeLayout(False)
        Me.wndMenuStrip.PerformLayout()
        Me.wndToolStrip.ResumeLayout(False)
        Me.wndToolStrip.PerformLayout()
        Me.panLeft.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        CType(Me.hwpContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBottom.ResumeLayout(False)
        Me.panSearch.ResumeLayout(False)
        Me.panBottomTitle.ResumeLayout(False)
        CType(Me.picResultClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsItem.ResumeLayout(False)
        Me.cmsGroup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents wndMenuStrip As MenuStrip
    Friend WithEvents 파일ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents wndToolStrip As ToolStrip
    Friend WithEvents wndStatusBar As StatusBar
    Friend WithEvents panLeft As Panel
    Friend WithEvents treeContents As TreeView
    Friend WithEvents wndVerticalSplitter As Splitter
    Friend WithEvents panRight As Panel
    Friend WithEvents hwpContents As AxHWPCONTROLLib.AxHwpCtrl
    Friend WithEvents wndHorizontalSplitter As Splitter
    Friend WithEvents panBottom As Panel
    Friend WithEvents panSearch As Panel
    Friend WithEvents lstResult As ListView
    Friend WithEvents panBottomTitle As Panel
    Friend WithEvents picResultClose As PictureBox
    Friend WithEvents lblResult As Label
    Friend WithEvents 편집ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 보기ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 검색ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 결과창ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 찾기ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 새팁파일만들기ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents 종료ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 검색ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 검색결과ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmbLastDB As ComboBox
    Friend WithEvents 팁추가ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 팁삭제ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmsItem As ContextMenuStrip
    Friend WithEvents 팁수정ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents cmsGroup As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripButton5 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents 팁명변경ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents 내용저장ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
End Class
