Imports MT0908.Frmプリント範囲

''' <summary>
''' xUnit makes a new instance for every test, so the constructor's TestData.Load runs before each
''' one.
''' </summary>
Public Class ConditionTests

    Public Sub New()
        TestData.Load()
    End Sub

    ''' <summary>Types into a box and leaves it for the next one, as the user does.</summary>
    Private Shared Sub Enter(ByVal txt As TextBox, ByVal strText As String, ByVal nextBox As Control)
        ' The text is set while the box has focus, and then focus moves on, so the form's leave
        ' handling for that box runs with the new value.
        txt.Focus()
        txt.Text = strText
        nextBox.Focus()
    End Sub

    <Fact>
    Public Sub StoreRange_ShowsTheStoreNames_AndTheListPutsTheCode()
        Dim lstNames As New List(Of String)
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  Enter(f.txt店舗From, "1", f.txt店舗To)
                                  Enter(f.txt店舗To, "3", f.txt年月From)
                                  lstNames.Add(f.lbl店舗NmFrom.Text & "～" & f.lbl店舗NmTo.Text)
                                  f.cbo店舗To.SelectedIndex = 1
                                  ' Setting SelectedIndex in code does not raise
                                  ' SelectionChangeCommitted in WinForms, so the handler is fired
                                  ' explicitly to act like a user's pick.
                                  Session.Fire(f.cbo店舗To, "OnSelectionChangeCommitted", EventArgs.Empty)
                                  lstNames.Add(f.txt店舗To.Text & " " & f.lbl店舗NmTo.Text)
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        ' Index 1 of the store list is expected to put code 2 and its name into the To side.
        Assert.Equal({"本店～港店", "2 駅前店"}, lstNames)
    End Sub

    <Fact>
    Public Sub LeavingTheCustomer_SetsTheRangeOfItsClosingDay()
        Dim lstRanges As New List(Of String)
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  Enter(f.txt年月From, "2026/10", f.txtレポートFrom)
                                  Enter(f.txtレポートFrom, "20", f.txt得意先From)
                                  Enter(f.txt得意先From, "9001", f.txt日付From)
                                  ' With month 2026/10 and closing day 20, the expected range is
                                  ' 2026/09/21 to 2026/10/20, which runs from the day after the
                                  ' previous closing up to this one.
                                  lstRanges.Add(f.txt日付From.Text & "-" & f.txt日付To.Text)
                                  Enter(f.txtレポートFrom, "25", f.txt得意先From)
                                  Enter(f.txt得意先From, "9004", f.txt日付From)
                                  lstRanges.Add(f.txt日付From.Text & "-" & f.txt日付To.Text)
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        ' For customer 9004 with day 25, the expected start is 2026/10/11 and not 09/26, so the
        ' start is not simply one month before the end.
        Assert.Equal({"2026/09/21-2026/10/20", "2026/10/11-2026/10/25"}, lstRanges)
    End Sub

    <Fact>
    Public Sub LeavingTheCustomer_KeepsTheCursorOnAnUnknownCustomerOrClosingDay()
        Dim lstMsg As New List(Of String)
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  ' 8888 is expected to be unknown; the message and the focus
                                  ' staying on the customer box are checked together.
                                  Enter(f.txt得意先From, "8888", f.txt日付From)
                                  lstMsg.Add(f.CntFP.mcntFPstrMsg & "|" & (f.ActiveControl Is f.txt得意先From))
                                  Enter(f.txtレポートFrom, "15", f.txt得意先From)
                                  ' 9001 is accepted in the other tests, so here the refusal comes
                                  ' from closing day 15 alone.
                                  Enter(f.txt得意先From, "9001", f.txt日付From)
                                  lstMsg.Add(f.CntFP.mcntFPstrMsg & "|" & (f.ActiveControl Is f.txt得意先From))
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        Assert.Equal({"入力された得意先は マスターに登録されていません。|True", "入力された得意先は その締日がありません。|True"}, lstMsg)
    End Sub

    <Fact>
    Public Sub F12_RefusesWithTheMessageOfTheRuleItBreaks()
        Dim lstMsg As New List(Of String)
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  For Each strCase As String In {"0", "9002", "9003", "9001"}
                                      ' The text is assigned directly, so no leave handling runs
                                      ' and only the checks made by F12 see these values.
                                      f.txt得意先From.Text = strCase
                                      ' 9001 passes the customer checks, so the impossible end
                                      ' date, set only for this case, is what makes F12 refuse,
                                      ' giving the general input-error message.
                                      If strCase = "9001" Then f.txt日付To.Text = "2026/13/45"
                                      Session.Press(f, Keys.F12)
                                      lstMsg.Add(f.CntFP.mcntFPstrMsg)
                                  Next
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        Assert.Equal({"得意先:を入力してください。", "得意先:掛売停止中の得意先です。", "9001 : の子口座です。親口座で問合せてください。", "入力エラーがあります。確認してください。"}, lstMsg)
    End Sub

    <Fact>
    Public Sub F3_PutsTheConditionsBack()
        Dim strAfter As String = "", strStart As String = ""
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  ' This takes a snapshot of the defaults before any edits; after
                                  ' F3, every field must match it again.
                                  strStart = String.Join("|", f.txt店舗From.Text, f.txt店舗To.Text, f.txt年月From.Text, f.txt日付From.Text, f.txt日付To.Text, f.txt得意先From.Text, f.txtレポートFrom.Text)
                                  Enter(f.txt店舗From, "2", f.txt年月From)
                                  Enter(f.txt得意先From, "9001", f.txt日付From)
                                  f.txt日付To.Text = "2026/10/05"
                                  Session.Press(f, Keys.F3)
                                  strAfter = String.Join("|", f.txt店舗From.Text, f.txt店舗To.Text, f.txt年月From.Text, f.txt日付From.Text, f.txt日付To.Text, f.txt得意先From.Text, f.txtレポートFrom.Text)
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        Assert.Equal(strStart, strAfter)
        ' The defaults checked directly are the store range 0 to 99999, the current month and its
        ' first day; the other fields are only compared with the snapshot.
        Assert.StartsWith("0|99999|" & Format(Now, "yyyy/MM") & "|" & Format(Now, "yyyy/MM") & "/01|", strAfter)
    End Sub

    <Fact>
    Public Sub StoreLock_FixesTheStoreToThisTerminal_AlsoAfterF3()
        Dim lstState As New List(Of String)
        ' This turns on the setting row that the store-lock case depends on; Finally resets it so
        ' that later tests run without the lock.
        Session.Sql("UPDATE sname SET value1 = 1 WHERE kaisya = 1 AND main = 999 AND sub = 234")
        Try
            Dim s As New Session
            s.On(Of mFrmプリント範囲)(Sub(f)
                                      lstState.Add(String.Join("|", f.txt店舗From.Text, f.lbl店舗NmFrom.Text, f.txt店舗From.Enabled, f.txt店舗To.Visible))
                                      ' Writing 3 before F3 checks that F3 brings back the fixed
                                      ' store 1 instead of keeping or clearing the box.
                                      f.txt店舗From.Text = "3"
                                      Session.Press(f, Keys.F3)
                                      lstState.Add(String.Join("|", f.txt店舗From.Text, f.lbl店舗NmFrom.Text, f.txt店舗From.Enabled, f.txt店舗To.Visible))
                                      Session.Press(f, Keys.F1)
                                  End Sub)
            s.Run()
        Finally
            Session.Sql("UPDATE sname SET value1 = 0 WHERE kaisya = 1 AND main = 999 AND sub = 234")
        End Try
        Assert.Equal({"1|本店|False|False", "1|本店|False|False"}, lstState)
    End Sub

    <Fact>
    Public Sub ShiftF1_ChangesTheStaff_AndF1_WritesTheSettingsBack()
        Dim lstState As New List(Of String)
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1 Or Keys.Shift))
        ' Each Shift+F1 takes the next queued reply: 77 is refused with a message, and then 2 is
        ' taken and shown zero-padded as 00002.
        s.Reply("77")
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  lstState.Add(f.CntFP.mcntFPstrMsg)
                                  Session.Press(f, Keys.F1 Or Keys.Shift)
                              End Sub)
        s.Reply("2")
        s.On(Of mFrmプリント範囲)(Sub(f)
                                  lstState.Add(f.CntHP.mcntHP_NAME(8))
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.Run()
        Assert.Equal({"担当者 77 は登録されていません。", "00002"}, lstState)
        ' The settings file is read as Shift_JIS and checked for the staff, level and CSV path
        ' that F1 wrote.
        Dim strIni As String = IO.File.ReadAllText(Session.Ini("共通初期設定.xml"), Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("<Xml担当者>00002</Xml担当者>", strIni)
        Assert.Contains("<Xml担当Level>9</Xml担当Level>", strIni)
        Assert.Contains("<XmlCSV_WRITE_PATHLast>CSV</XmlCSV_WRITE_PATHLast>", strIni)
        ' The shared connection is expected to be closed once the form has ended.
        Assert.Equal(ConnectionState.Closed, mcnnMate.State)
    End Sub

    <Fact>
    Public Sub ShiftF5_OpensTheSettingsOnlyWithTheSupervisorPassword()
        Dim blnOpen As Boolean
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F5 Or Keys.Shift))
        s.On(Of cls共通.mFrmPassWord)(Sub(f)
                                         ' s.Messages must hold only the one message from this
                                         ' first, wrong password; the second password is expected
                                         ' to open the settings form and leave no message.
                                         f.txtPassWord.Text = "99"
                                         f.btnOK.PerformClick()
                                     End Sub)
        s.Answer()
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F5 Or Keys.Shift))
        s.On(Of cls共通.mFrmPassWord)(Sub(f)
                                         f.txtPassWord.Text = "1234"
                                         f.btnOK.PerformClick()
                                     End Sub)
        s.On(Of FrmMT0908_設定)(Sub(f)
                                  blnOpen = True
                                  Session.Press(f, Keys.F1)
                              End Sub)
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
        s.Run()
        Assert.Equal({"パスワードが違います。処理を終了します。"}, s.Messages)
        Assert.True(blnOpen)
    End Sub

End Class
