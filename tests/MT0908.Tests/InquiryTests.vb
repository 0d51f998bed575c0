Imports MT0908.Frmプリント範囲

''' <summary>
''' Tests of the inquiry screen, each reached by typing customer 9001's conditions on the condition
''' screen (Session.Query) and pressing F12, then backed out with F1 on each screen until the
''' program ends.
''' </summary>
Public Class InquiryTests

    Public Sub New()
        ' TestData.Load guards itself with a flag, so every test instance can call it and the rows
        ' are inserted only once per run.
        TestData.Load()
    End Sub

    <Fact>
    Public Sub F12_ShowsTheSlipsWithRunningBalanceAndTotals()
        ' The log's length before the run is kept so that only lines this test adds are checked
        ' through Substring; Log gives "" when the file does not exist yet, so the start is then
        ' 0.
        Dim intLog As Integer = Session.Log().Length
        Dim lstRows As New List(Of String)
        Dim strTotals As String = "", strCustomer As String = ""
        Dim s As New Session
        ' Steps match in order: the condition screen queries, the inquiry screen is read and
        ' closed, and the condition screen's F1 ends the program so Run returns.
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Query(f, "9001"))
        s.On(Of FrmMT0908_問合せ)(Sub(f)
                                      For Each r As DataGridViewRow In f.dgvMT0908.Rows
                                          ' Cells are joined in a fixed order: date, kind name,
                                          ' sale, return, payment, running balance and the 詳細
                                          ' cell.
                                          lstRows.Add(String.Join("|", r.Cells("SDATE").Value, r.Cells("KUBNNM").Value, r.Cells("URI").Value, r.Cells("HENPIN").Value, r.Cells("NYUKIN").Value, r.Cells("ZAN").Value, r.Cells("詳細").Value))
                                      Next
                                      strTotals = String.Join("|", f.lblZan_S.Text, f.lblUri.Text, f.lblHenpin.Text, f.lblNyukin.Text, f.lblZan_E.Text)
                                      strCustomer = String.Join("|", f.txtKmf.Text, f.lblKmfNm.Text, f.lblZip.Text, f.lblAddr1.Text, f.lblAddr2.Text, f.lblSime1.Text, f.lblSime2.Visible)
                                      ' F1 closes the inquiry screen, so the condition screen
                                      ' comes to the front again for the step below.
                                      Session.Press(f, Keys.F1)
                                  End Sub)
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
        s.Run()
        ' Running balance: 20,000 + 5,000 = 25,000, then 25,000 − 1,200 = 23,800, then 23,800 −
        ' 8,000 = 15,800. The payment row carries no 詳細 text, unlike the two slip rows.
        Assert.Equal({"20261005|掛売上|5000|0|0|25000|詳細", "20261012|掛返品|0|-1200|0|23800|詳細", "20261020|振込入金|0|0|8000|15800|"}, lstRows)
        ' Totals come formatted with thousands separators while the row cells do not: opening
        ' 20,000, then 20,000 + 5,000 − 1,200 − 8,000 = 15,800 closing.
        Assert.Equal("20,000|5,000|-1,200|8,000|15,800", strTotals)
        ' The second closing-day label is hidden because 9001's second closing day is 0 in
        ' TestData.
        Assert.Equal("9001|テスト一商店|100-9001|東京都港区9-1|九ビル|20|False", strCustomer)
        Assert.Contains("売掛問合せ表示を表示しました。,得意先 : 9001,担当者 : 1", Session.Log().Substring(intLog))
    End Sub

    <Fact>
    Public Sub SlipRows_OpenTheSlipDisplay_RegisterRowsDoNot()
        Dim lstShown As New List(Of String)
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Query(f, "9001"))
        s.On(Of FrmMT0908_問合せ)(Sub(f)
                                      ' Row 2 is the register payment; Enter on it must open no
                                      ' slip display, and Open returns Nothing unless that display
                                      ' is the front form.
                                      f.dgvMT0908.CurrentCell = f.dgvMT0908.Rows(2).Cells("SDATE")
                                      Session.Press(f.dgvMT0908, Keys.Enter)
                                      lstShown.Add("register row: " & (Session.Open(Of frmDENP_DISP.mFrmDENP_DISP)() IsNot Nothing))
                                      f.dgvMT0908.CurrentCell = f.dgvMT0908.Rows(0).Cells("SDATE")
                                      ' Row 0 is sale slip 511; the slip display opens modally,
                                      ' and the next step runs inside its message loop.
                                      Session.Press(f.dgvMT0908, Keys.Enter)
                                  End Sub)
        s.On(Of frmDENP_DISP.mFrmDENP_DISP)(Sub(f)
                                                lstShown.Add(String.Join("|", f.lblSdate.Text, f.lblTenpo.Text, f.lblDenp.Text, f.lblKubn.Text, f.lblTanto.Text, f.lblTotal.Text))
                                                For Each r As DataGridViewRow In f.dgvMeisai.Rows
                                                    ' Formatted cell values are joined per detail line,
                                                    ' so slip 511's two lines become lstShown(2) and
                                                    ' lstShown(3).
                                                    lstShown.Add(String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue)))
                                                Next
                                                Session.Press(f, Keys.F1)
                                            End Sub)
        s.On(Of FrmMT0908_問合せ)(Sub(f)
                                      f.dgvMT0908.CurrentCell = f.dgvMT0908.Rows(1).Cells("詳細")
                                      ' The cell-content click is raised directly with the 詳細
                                      ' column index and row 1 (return slip 512), as a click on
                                      ' that cell would.
                                      Session.Fire(f.dgvMT0908, "OnCellContentClick", New DataGridViewCellEventArgs(f.dgvMT0908.Columns("詳細").Index, 1))
                                  End Sub)
        s.On(Of frmDENP_DISP.mFrmDENP_DISP)(Sub(f)
                                                lstShown.Add(f.lblKubn.Text & " lines " & f.dgvMeisai.Rows.Count)
                                                Session.Press(f, Keys.F1)
                                            End Sub)
        s.On(Of FrmMT0908_問合せ)(Sub(f) Session.Press(f, Keys.F1))
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
        s.Run()
        Assert.Equal("register row: False", lstShown(0))
        Assert.Equal(5, lstShown.Count)
        Assert.Contains("2026/10/05", lstShown(1))
        Assert.Contains("本店", lstShown(1))
        Assert.Contains("511", lstShown(1))
        Assert.Contains("掛売上", lstShown(1))
        Assert.Contains("佐藤", lstShown(1))
        Assert.Contains("5,000", lstShown(1))
        Assert.Contains("醤油 1L|100 東京食品|10 食品|6", lstShown(2))
        Assert.Contains("洗剤|200 大阪物産|20 雑貨|2", lstShown(3))
        Assert.Contains("掛返品 lines 0", lstShown(4))
    End Sub

    <Fact>
    Public Sub FailingQuery_StopsWithTheErrorMessages()
        ' Renaming the table makes every query on it fail; the Finally renames it back even when
        ' Run throws, so later tests find it.
        Session.Sql("ALTER TABLE urtzm RENAME TO urtzm_off")
        Dim s As New Session
        Try
            s.On(Of mFrmプリント範囲)(Sub(f) Session.Query(f, "9001"))
            ' Three message boxes are expected, and each text is kept in s.Messages in order.
            s.Answer().Answer().Answer()
            s.On(Of FrmMT0908_問合せ)(Sub(f) Session.Press(f, Keys.F1))
            s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
            s.Run()
        Finally
            Session.Sql("ALTER TABLE urtzm_off RENAME TO urtzm")
        End Try
        ' The opening balance fails first: the slips are not fetched after it.
        Assert.Equal({"エラーが発生しましたので、処理を中止してください。", "エラーが発生しました。条件を確認してください。"}, s.Messages.Skip(1))
        ' Only the first message holds the database's error text, so it is checked just for the
        ' table's name.
        Assert.Contains("urtzm", s.Messages(0))
    End Sub

End Class
