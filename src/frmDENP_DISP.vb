Imports MT0908.cntFkeyPanel.cntFkeyPanel

Namespace frmDENP_DISP

    ''' <summary>
    ''' 伝票表示：伝票明細(urdenm)の１伝票分をヘッダーと明細で表示する（モード1：表示のみ）。
    ''' 名称は受け取った店舗・仕入先・担当者・部門テーブル（CD, NAME）から引く。F1 戻る で閉じる。
    ''' </summary>
    Public Class mFrmDENP_DISP

#Region "***** 変数定義　******"

        ''' <summary>
        ''' Must be set before the form loads, because the Load handler queries with it.
        ''' </summary>
        Public mcnnMate As OracleClient.OracleConnection             '//データベース接続
        Public gobjCommDB As clsCommDB.mclsCommDB                   '//共通関数

        ''' <summary>
        ''' Each of these tables needs CD and NAME columns for fncCdName, and CD must convert with
        ''' CLng.
        ''' </summary>
        Public gdtbTENPO As DataTable                               '//店舗マスタ
        Public gdtbSIIRE As DataTable                               '//仕入先マスタ
        Public gdtbTANTO As DataTable                               '//担当者マスタ
        Public gdtbBUMON As DataTable                               '//部門マスタ

        Public gintInMode As Integer                                '//1:表示のみ
        Public gintInDenpNo As Integer                              '//伝票No
        Public gintInKaisya As Integer
        Public gintInSdate As Integer                               '//日付 yyyymmdd
        Public gintInTenpo As Integer
        ''' <summary>
        ''' Only 1 and 2 set the class label; any other value leaves lblKubn with its designer text.
        ''' </summary>
        Public gintInKubn As Integer                                '//1:掛売上 2:掛返品
        Public gintInREGNO As Integer
        Public gintInDenp As Integer

        ''' <summary>
        ''' Slot 1 in CntFP, which is reached by the F1 key or by clicking that button.
        ''' </summary>
        Private Const C_F戻る As Integer = 1

#End Region

#Region "***** フォーム初期表示ロード　******"
        ''' <summary>
        ''' Reads every line of one slip by its six keys, ordered by line number. It builds the grid
        ''' table, looks up supplier and section names, and totals kingaku.
        ''' </summary>
        Private Sub mFrmDENP_DISP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

            Dim dtbDenp As DataTable
            Dim dtbMeisai As New DataTable
            Dim decTotal As Decimal = 0

            ' When no rows match, the grid is empty, the total is 0, and the time and staff labels
            ' keep their designer text.
            dtbDenp = fncSQL_Select(mcnnMate, "SELECT gyo, stime, tanto, syocd, siire, bumon, name, suryo, tanka, nebiki, kingaku FROM urdenm" &
                                    " WHERE kaisya = @p0 AND sdate = @p1 AND tenpo = @p2 AND regno = @p3 AND denp = @p4 AND kubn = @p5 ORDER BY gyo",
                                    gintInKaisya, gintInSdate, gintInTenpo, gintInREGNO, gintInDenp, gintInKubn)

            '-----明細
            dtbMeisai.Columns.Add("行", GetType(Integer))
            dtbMeisai.Columns.Add("商品コード", GetType(Long))
            dtbMeisai.Columns.Add("名称", GetType(String))
            dtbMeisai.Columns.Add("仕入先", GetType(String))
            dtbMeisai.Columns.Add("部門", GetType(String))
            dtbMeisai.Columns.Add("数量", GetType(Decimal))
            dtbMeisai.Columns.Add("単価", GetType(Decimal))
            dtbMeisai.Columns.Add("値引", GetType(Decimal))
            dtbMeisai.Columns.Add("金額", GetType(Decimal))

            ' The product name comes from the slip line itself; supplier and section names are
            ' looked up in the passed tables.
            For Each drow As DataRow In dtbDenp.Rows
                dtbMeisai.Rows.Add(drow("gyo"), drow("syocd"), drow("name"), fncCdName(gdtbSIIRE, drow("siire")), fncCdName(gdtbBUMON, drow("bumon")),
                                   drow("suryo"), drow("tanka"), drow("nebiki"), drow("kingaku"))
                decTotal += CDec(drow("kingaku"))
            Next

            dgvMeisai.DataSource = dtbMeisai

            ' Only Decimal columns get the format and right alignment; "#,##0.##" shows 1234.5 as
            ' "1,234.5".
            For Each col As DataGridViewColumn In dgvMeisai.Columns
                If col.ValueType Is GetType(Decimal) Then
                    col.DefaultCellStyle.Format = "#,##0.##"
                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next

            '-----ヘッダー
            lblSdate.Text = "日付 : " & Format(gintInSdate, "0000/00/00")
            lblTenpo.Text = "店舗 : " & fncCdName(gdtbTENPO, gintInTenpo)
            lblRegno.Text = "レジ : " & gintInREGNO
            lblDenp.Text = "伝票番号 : " & gintInDenp

            Select Case gintInKubn
                Case 1 : lblKubn.Text = "区分 : 掛売上"
                Case 2 : lblKubn.Text = "区分 : 掛返品"
            End Select

            '//時刻・担当者は１行目から
            If dtbDenp.Rows.Count > 0 Then
                ' Restores the leading zero lost in the integer time, so 93015 becomes "09:30:15".
                lblTime.Text = "時刻 : " & Format(CInt(dtbDenp.Rows(0)("stime")), "00:00:00")
                lblTanto.Text = "担当者 : " & fncCdName(gdtbTANTO, dtbDenp.Rows(0)("tanto"))
            End If

            ' The total is shown without decimals.
            lblTotal.Text = "合計金額 : " & Format(decTotal, "#,##0")

        End Sub

        ''' <summary>
        ''' Keys are set up in Shown rather than Load, and only F1 is enabled: both the master
        ''' switch and slot 1 are True.
        ''' </summary>
        Private Sub mFrmDENP_DISP_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

            Call CntFP.mcntFP_Init()

            CntFP.mcntFPintF_FUNC(0) = True
            CntFP.mcntFPintF_FUNC(C_F戻る) = True
            CntFP.mcntFPstrL_NAME(C_F戻る) = "F1"
            CntFP.mcntFPstrB_NAME(C_F戻る) = "戻る"
            CntFP.mcntFPcolBColor(C_F戻る) = Color.LightCoral
            CntFP.mcntFPcolFColor(C_F戻る) = Color.Black
            CntFP.cntsubFP_Disp(C_Disp_Fkey)

            dgvMeisai.Focus()

        End Sub
#End Region

#Region "***** キー処理　******"
        ''' <summary>
        ''' Keys.F1 is 112, so subtracting 111 maps F1 to F12 onto slots 1 to 12. KeyCode excludes
        ''' modifiers, so Shift+F1 also gives 1.
        ''' </summary>
        Private Sub mFrmDENP_DISP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

            '//F1～F12 をキーパネルへ（F1=112 → 1）
            If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
                CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
            End If

        End Sub

        ''' <summary>
        ''' Only the F1 slot is acted on; other key numbers are ignored.
        ''' </summary>
        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

            If e = C_F戻る Then
                Me.Close()
            End If

        End Sub
#End Region

#Region "***** 名称取得　******"
        '//コード＋名称（テーブルに無ければコードのみ）
        Private Function fncCdName(ByVal dtb As DataTable, ByVal objCd As Object) As String

            ' Linear search in which the first matching row wins.
            For Each drow As DataRow In dtb.Rows
                ' CLng throws if either the CD value or objCd is DBNull or not numeric.
                If CLng(drow("CD")) = CLng(objCd) Then
                    ' Gives the code, a space and the name; for example, code 12 with name "A"
                    ' gives "12 A".
                    Return objCd & " " & CStr(drow("NAME"))
                End If
            Next

            ' With no match only the code is shown.
            Return CStr(objCd)

        End Function
#End Region

    End Class

End Namespace
