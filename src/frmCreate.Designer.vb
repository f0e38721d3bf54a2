<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreate
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.txtAcount = New System.Windows.Forms.TextBox()
        Me.lblAcount = New System.Windows.Forms.Label()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.lblRepeat = New System.Windows.Forms.Label()
        Me.txtRepeat = New System.Windows.Forms.TextBox()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.txtDbName = New System.Windows.Forms.TextBox()
        Me.lblDbName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtAcount
        '
        Me.txtAcount.Location = New System.Drawing.Point(140, 27)
        Me.txtAcount.Name = "txtAcount"
        Me.txtAcount.Size = New System.Drawing.Size(246, 21)
        Me.txtAcount.TabIndex = 1
        '
        'lblAcount
        '
        Me.lblAcount.AutoSize = True
        Me.lblAcount.Font = New System.Drawing.Font("굴림체", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblAcount.Location = New System.Drawing.Point(28, 32)
        Me.lblAcount.Name = "lblAcount"
        Me.lblAcount.Size = New System.Drawing.Size(76, 16)
        Me.lblAcount.TabIndex = 6
        Me.lblAcount.Text = "사용자명"
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Font = New System.Drawing.Font("굴림체", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblPwd.Location = New System.Drawing.Point(28, 71)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(76, 16)
        Me.lblPwd.TabIndex = 7
        Me.lblPwd.Text = "비밀번호"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(140, 66)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Size = New System.Drawing.Size(246, 21)
        Me.txtPwd.TabIndex = 8
        '
        'lblRepeat
        '
        Me.lblRepeat.AutoSize = True
        Me.lblRepeat.Font = New System.Drawing.Font("굴림체", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblRepeat.Location = New System.Drawing.Point(28, 114)
        Me.lblRepeat.Name = "lblRepeat"
        Me.lblRepeat.Size = New System.Drawing.Size(76, 16)
        Me.lblRepeat.TabIndex = 9
        Me.lblRepeat.Text = "비번확인"
        '
        'txtRepeat
        '
        Me.txtRepeat.Location = New System.Drawing.Point(140, 109)
        Me.txtRepeat.Name = "txtRepeat"
        Me.txtRepeat.Size = New System.Drawing.Size(246, 21)
        Me.txtRepeat.TabIndex = 10
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(31, 194)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(355, 23)
        Me.btnCreate.TabIndex = 11
        Me.btnCreate.Text = "사용자 생성"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'txtDbName
        '
        Me.txtDbName.Location = New System.Drawing.Point(139, 149)
        Me.txtDbName.Name = "txtDbName"
        Me.txtDbName.Size = New System.Drawing.Size(246, 21)
        Me.txtDbName.TabIndex = 13
        '
        'lblDbName
        '
        Me.lblDbName.AutoSize = True
        Me.lblDbName.Font = New System.Drawing.Font("굴림체", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblDbName.Location = New System.Drawing.Point(27, 154)
        Me.lblDbName.Name = "lblDbName"
        Me.lblDbName.Size = New System.Drawing.Size(68, 16)
        Me.lblDbName.TabIndex = 12
        Me.lblDbName.Text = "팁 이름"
        '
        'frmCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 239)
        Me.Controls.Add(Me.txtDbName)
        Me.Controls.Add(Me.lblDbName)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.txtRepeat)
        Me.Controls.Add(Me.lblRepeat)
        Me.Controls.Add(Me.txtPwd)
        Me.Controls.Add(Me.lblPwd)
        Me.Controls.Add(Me.lblAcount)
        Me.Controls.Add(Me.txtAcount)
        Me.Name = "frmCreate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "사용자 생성"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAcount As TextBox
    Friend WithEvents lblAcount As Label
    Friend WithEvents lblPwd As Label
    Friend WithEvents txtPwd As TextBox
    Friend WithEvents lblRepeat As Label
    Friend WithEvents txtRepeat As TextBox
    Friend WithEvents btnCreate As Button
    Friend WithEvents txtDbName As TextBox
    Friend WithEvents lblDbName As Label
End Class
