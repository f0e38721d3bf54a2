''' <summary>
''' Plays the user at the dialogs and message boxes that the program opens. A WinForms timer,
''' started before the modal call, ticks inside its loop and hands the newest open form to the
''' next queued answer that fits it. A form that no answer fits for ten seconds is closed, so a
''' failing test ends instead of waiting.
''' </summary>
Module UI
    Private ReadOnly s_answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents s_timer As Timer
    Private s_waitingSince As Date
    Private s_seen As Form
    ''' <summary>The texts of the message boxes answered, then of any closed unanswered.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Sub Expect(Of T As Form)(ByVal action As Action(Of T))
        s_answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T))))
    End Sub

    ''' <summary>Answers the next message box with the given button.</summary>
    Public Sub Reply(ByVal result As DialogResult)
        s_answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType().Name = "MessageBoxForm",
            Sub(f)
                Messages.Add(MessageText(f))
                f.DialogResult = result
            End Sub))
    End Sub

    ''' <summary>Types the text into the next InputBox and confirms it.</summary>
    Public Sub Type(ByVal text As String)
        s_answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType() Is GetType(Form),
            Sub(f)
                f.Controls.OfType(Of TextBox)().Single().Text = text
                f.AcceptButton.PerformClick()
            End Sub))
    End Sub

    Private Function MessageText(ByVal f As Form) As String
        Return f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    Private Sub s_timer_Tick(sender As Object, e As EventArgs) Handles s_timer.Tick
        Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
        If top Is Nothing OrElse Not top.Modal Then
            s_waitingSince = Now
        ElseIf top IsNot s_seen Then
            ' A form is answered from the tick after the one that first sees it, since its Load
            ' may still be running (GetGroupNameList calls DoEvents).
            s_seen = top
        ElseIf s_answers.Count > 0 AndAlso s_answers(0).Key(top) Then
            Dim answer As Action(Of Form) = s_answers(0).Value
            s_answers.RemoveAt(0)
            s_waitingSince = Now
            s_seen = Nothing
            ' Run after this tick, since a timer does not tick again inside its own handler.
            top.BeginInvoke(Sub()
                                Try
                                    answer(top)
                                Catch ex As Exception
                                    Messages.Add("error: " & ex.Message)
                                End Try
                            End Sub)
        ElseIf (Now - s_waitingSince).TotalSeconds > 10 Then
            Messages.Add("unanswered: " & If(top.GetType().Name = "MessageBoxForm", MessageText(top), top.Text))
            s_waitingSince = Now
            top.Close()
        End If
    End Sub

    ''' <summary>
    ''' Starts the program as a new process would, logging in through the login dialog, and
    ''' leaves the answers queued before it for what the test does next.
    ''' </summary>
    Public Function StartMain(ByVal user As String, ByVal password As String) As frmMain
        Expect(Of frmLogin)(Sub(f) LogIn(f, user, password))
        Return StartMain()
    End Function

    Public Function StartMain() As frmMain
        Dim main As New frmMain
        Begin()
        main.Show()
        Return main
    End Function

    Public Sub LogIn(ByVal f As frmLogin, ByVal user As String, ByVal password As String)
        f.txtAcount.Text = user
        f.txtPwd.Text = password
        f.btnLogin.PerformClick()
    End Sub

    ''' <summary>Makes the user and the first collection through the create-user dialog.</summary>
    Public Sub CreateUser(ByVal user As String, ByVal password As String, ByVal tipName As String)
        Expect(Of frmCreate)(Sub(f)
                                 f.txtAcount.Text = user
                                 f.txtPwd.Text = password
                                 f.txtRepeat.Text = password
                                 f.txtDbName.Text = tipName
                                 f.btnCreate.PerformClick()
                             End Sub)
        Reply(DialogResult.OK)
        Begin()
        Call New frmCreate().ShowDialog()
        Messages.Clear()
    End Sub

    ''' <summary>
    ''' Sets the program's globals as a new process has them, and starts the timer on the test's
    ''' thread, whose modal loops it then ticks in.
    ''' </summary>
    Public Sub Begin()
        g_strCon = g_strPath
        g_userName = Nothing
        strNoteTipName = Nothing
        If s_timer Is Nothing Then s_timer = New Timer With {.Interval = 50}
        s_waitingSince = Now
        s_timer.Start()
    End Sub

    ''' <summary>Adds a tip through 팁 추가, as the user fills in the dialog.</summary>
    Public Sub AddTip(ByVal main As frmMain, ByVal group As String, ByVal title As String)
        Expect(Of frmAdd)(Sub(f)
                              f.cmbGroup.Text = group
                              f.txtTitle.Text = title
                              f.btnSave.PerformClick()
                          End Sub)
        main.팁추가ToolStripMenuItem.PerformClick()
    End Sub

    Public Function Query(ByVal sql As String) As DataTable
        Return New CDB(g_strPath).GetDataTable(sql)
    End Function

    ''' <summary>Ends a test: closes what it left open and forgets its answers and messages.</summary>
    Public Sub Finish()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        s_answers.Clear()
        Messages.Clear()
    End Sub
End Module
