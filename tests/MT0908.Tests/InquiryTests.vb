Imports MT0908.Frmプリント範囲

Public Class InquiryTests

    Public Sub New()
        TestData.Load()
    End Sub

    <Fact>
    Public Sub F12_ShowsTheSlipsWithRunningBalanceAndTotals()
        Dim lstRows As New List(Of String)
        Dim strTotals As String = "", strCustomer As String = ""
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Query(f, "9001"))
        s.On(Of FrmMT0908_問合せ)(Sub(f)
                                      For Each r As DataGridViewRow In f.dgvMT0908.Rows
                                          lstRows.Add(String.Join("|", r.Cells("SDATE").Value, r.Cells("KUBNNM").Value, r.Cells("URI").Value, r.Cells("HENPIN").Value, r.Cells("NYUKIN").Value, r.Cells("ZAN").Value, r.Cells("詳細").Value))
                                      Next
                                      strTotals = String.Join("|", f.lblZan_S.Text, f.lblUri.Text, f.lblHenpin.Text, f.lblNyukin.Text, f.lblZan_E.Text)
                                      strCustomer = String.Join("|", f.txtKmf.Text, f.lblKmfNm.Text, f.lblZip.Text, f.lblAddr1.Text, f.lblAddr2.Text, f.lblSime1.Text, f.lblSime2.Visible)
                                      Session.Press(f, Keys.F1)
                                  End Sub)
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
        s.Run()
        Assert.Equal({"20261005|掛売上|5000|0|0|25000|詳細", "20261012|掛返品|0|-1200|0|23800|詳細", "20261020|振込入金|0|0|8000|15800|"}, lstRows)
        Assert.Equal("20,000|5,000|-1,200|8,000|15,800", strTotals)
        Assert.Equal("9001|テスト一商店|100-9001|東京都港区9-1|九ビル|20|False", strCustomer)
        Dim strLog As String = IO.File.ReadAllText(IO.Path.Combine("LOG", "MT0908_" & Format(Now, "yyyyMMdd") & ".log"), Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("売掛問合せ表示を表示しました。,得意先 : 9001,担当者 : 1", strLog)
    End Sub

End Class
