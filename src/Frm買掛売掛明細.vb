Namespace Frm買掛売掛明細

    ''' <summary>
    ''' 買掛売掛明細：パラメータ（gPara基本・gPara明細・gPara取得・gParaヒント）から売掛明細(urtzm)を
    ''' 集計するSELECTを１本組み立てて実行し、結果を gudtOutTable_1 に置く。
    ''' ShowDialog は gblnFrmDisp のとき「データ抽出中」を表示して抽出し、終われば自分で閉じる。
    ''' 一度作ったフォームを何度でも使う（モーダルで閉じたフォームは破棄されない）。
    ''' </summary>
    Public Class mFrm買掛売掛明細

#Region "***** 変数定義　******"

        '//条件・グループ項目（lngFrom～lngTo で絞り込み、intGroup 0,1,2… の順にグループ化。-1:グループしない）
        Public Structure 基本項目
            ''' <summary>
            ''' When True, the item adds a range condition from lngFrom to lngTo. For the date item
            ''' with carried-forward totals, the condition is only sdate &lt; lngFrom.
            ''' </summary>
            Dim blnWhereFlag As Boolean
            Dim lngFrom As Long
            Dim lngTo As Long
            ''' <summary>
            ''' Positions 0 to 9 are the ones subData_Get loops over. −1, the reset value, or any
            ''' value outside that range leaves the item out of SELECT and GROUP BY.
            ''' </summary>
            Dim intGroup As Integer
        End Structure

        '//明細項目（集計列）
        Public Structure 明細項目
            Dim blnGetFlag As Boolean
        End Structure

        '//取得項目（intTotal41 = n：前残として TOTn_KURI へ合計する）
        Public Structure 取得項目
            Dim blnGetFlag As Boolean
            ''' <summary>
            ''' This is a target from 1 to 41 in strTot. Retrieval items with the same target are
            ''' summed into one TOTn_KURI column; 0 means none.
            ''' </summary>
            Dim intTotal41 As Integer
        End Structure

        '//ソート項目
        Public Structure ソート項目
            Dim intSort As Integer
        End Structure

        '//ヒント項目（SELECT の直後へそのまま入れる）
        Public Structure ヒント項目
            ''' <summary>
            ''' This text is appended right after SELECT with no separator, so it must begin with a
            ''' space.
            ''' </summary>
            Dim strHinto As String
        End Structure

        Public gcnnMate As OracleClient.OracleConnection             '//データベース接続
        Public gintDataTableNo As Integer                           '//結果テーブルNo（1:gudtOutTable_1）
        Public gintBaraType As Integer                              '//0:基本 1:バラ
        Public gblnFrmDisp As Boolean                               '//抽出中画面を表示するか
        ''' <summary>
        ''' ShowDialog sets this to True at the start; only a successful query sets it to False.
        ''' </summary>
        Public gblnCancel As Boolean                                '//True:抽出できなかった
        ''' <summary>
        ''' A successful query replaces this with a new table; after a failure the previous table
        ''' stays.
        ''' </summary>
        Public gudtOutTable_1 As DataTable = New DataTable          '//抽出結果

        ''' <summary>
        ''' With a 1 ms interval, the first tick comes soon after the dialog's message loop starts,
        ''' so extraction runs with the dialog on screen.
        ''' </summary>
        Private WithEvents tmr抽出 As New Timer With {.Interval = 1}   '//表示後の抽出開始

        Public gParaヒント(5) As ヒント項目
        Public gPara基本(9) As 基本項目
        Public gPara取得(41) As 取得項目
        Public gPara明細(16) As 明細項目

#End Region

#Region "***** 項目表（番号ごとの意味）　******"

        '//gPara基本：条件・グループの列と出力名 {列, 出力名}
        Private Function fnc基本列(ByVal intNo As Integer) As String()
            ' Item numbers without a column (0, 3, 7) give Nothing and are skipped for both
            ' conditions and groups.
            Select Case intNo
                Case 1 : Return {"sdate", "GDATE"}          '日付
                Case 2 : Return {"tenpo", "GTENPO"}         '店舗
                Case 4 : Return {"kyaku", "GKYAKU"}         '得意先
                Case 5 : Return {"kubn", "GKUBN"}           '伝票区分
                Case 6 : Return {"denp", "GDENP"}           '伝票番号
                Case 8 : Return {"dkubn", "GDKUBN"}         '明細区分
                Case 9 : Return {"regno", "GREGNO"}         'レジ
            End Select
            Return Nothing
        End Function

        '//gPara明細：集計列
        Private Function fnc明細列(ByVal intNo As Integer) As String
            Select Case intNo
                Case 1 : Return "COUNT(*) AS ""U_MEISAI_KENSU"""        '件数
                Case 3 : Return "SUM(uri) AS ""U_MEISAI_URI"""          '売上
                Case 7 : Return "SUM(henpin) AS ""U_MEISAI_HENPIN"""    '返品
                Case 8 : Return "SUM(nyukin) AS ""U_MEISAI_NYUKIN"""    '入金
                Case 16 : Return "MAX(biko) AS ""U_MEISAI_BIKOU"""      '備考
            End Select
            Return ""
        End Function

        '//gPara取得：前残の加減（intTotal41 の TOTn_KURI へ、日付条件の From より前を合計）
        Private Function fnc取得式(ByVal intNo As Integer) As String
            Select Case intNo
                ' Each expression starts with an operator, so several can be chained after the 0
                ' in SUM(0…).
                Case 11 : Return " + uri + henpin"          '前残 売上・返品
                Case 12 : Return " - nyukin"                '前残 入金
            End Select
            Return ""
        End Function

#End Region

#Region "***** パラメータ初期化　******"
        ''' <summary>
        ''' Call this before setting parameters for a new extraction. The arrays are reused between
        ''' runs, so leftover values would change the next query.
        ''' </summary>
        Public Sub subPara_new()

            Dim intI As Integer

            For intI = 0 To gParaヒント.Length - 1
                gParaヒント(intI).strHinto = ""
            Next

            For intI = 0 To gPara基本.Length - 1
                gPara基本(intI).blnWhereFlag = False
                gPara基本(intI).lngFrom = 0
                gPara基本(intI).lngTo = 0
                gPara基本(intI).intGroup = -1
            Next

            For intI = 0 To gPara取得.Length - 1
                gPara取得(intI).blnGetFlag = False
                gPara取得(intI).intTotal41 = 0
            Next

            For intI = 0 To gPara明細.Length - 1
                gPara明細(intI).blnGetFlag = False
            Next

        End Sub
#End Region

#Region "***** 表示・抽出　******"
        ''' <summary>
        ''' Because this shadows the base method, only calls made through this type extract. The
        ''' result is OK even when nothing was extracted, so callers read gblnCancel instead.
        ''' </summary>
        Public Shadows Function ShowDialog() As DialogResult

            gblnCancel = True

            '//表示しないときは画面を出さずに抽出だけ行う
            If gblnFrmDisp = False Then
                subData_Get()
                Return DialogResult.OK
            End If

            '//表示後にタイマーで抽出して閉じる（同じフォームを何度表示しても動くように Shown ではなくタイマー）
            tmr抽出.Start()

            Return MyBase.ShowDialog()

        End Function

        Private Sub tmr抽出_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr抽出.Tick

            ' The timer is stopped first so extraction runs once per display.
            tmr抽出.Stop()

            ' Refresh paints the dialog before the query blocks the UI thread.
            Me.Refresh()

            subData_Get()

            ' Closing ends MyBase.ShowDialog and returns control to the caller.
            Me.Close()

        End Sub

        Private Sub subData_Get()
            '------------------------------------------------------------------------------------------------------
            '　機能：パラメータからSELECTを組み立てて gudtOutTable_1 へ抽出する
            '------------------------------------------------------------------------------------------------------

            Dim lstSel As New List(Of String)
            Dim lstGrp As New List(Of String)
            Dim lstPrm As New List(Of Object)
            Dim strTot(41) As String
            Dim strWhere As String
            Dim str列() As String
            Dim strSQL As String = "SELECT"
            Dim bln前残 As Boolean = False
            Dim intI As Integer
            Dim intG As Integer

            '-----前残（TOTn_KURI）
            For intI = 0 To gPara取得.Length - 1
                ' Only flagged items with a target above 0 and a known expression contribute.
                If gPara取得(intI).blnGetFlag And gPara取得(intI).intTotal41 > 0 And fnc取得式(intI) <> "" Then
                    ' For example, items 11 and 12 with target 1 build " + uri + henpin - nyukin",
                    ' which is later emitted as SUM(0 + uri + henpin - nyukin) AS TOT1_KURI.
                    strTot(gPara取得(intI).intTotal41) &= fnc取得式(intI)
                    bln前残 = True
                End If
            Next

            '-----条件
            lstPrm.Add(gintIni会社)
            strWhere = " WHERE kaisya = @p0"

            For intI = 0 To gPara基本.Length - 1
                str列 = fnc基本列(intI)
                If gPara基本(intI).blnWhereFlag And str列 IsNot Nothing Then
                    '//前残は日付条件の From より前
                    If intI = 1 And bln前残 Then
                        strWhere &= " AND sdate < @p" & lstPrm.Count
                        lstPrm.Add(gPara基本(intI).lngFrom)
                    Else
                        ' For example, with only items 1 and 2 flagged and no carried-forward
                        ' totals, the conditions are sdate BETWEEN @p1 AND @p2, then tenpo BETWEEN
                        ' @p3 AND @p4.
                        strWhere &= " AND " & str列(0) & " BETWEEN @p" & lstPrm.Count & " AND @p" & (lstPrm.Count + 1)
                        lstPrm.Add(gPara基本(intI).lngFrom)
                        lstPrm.Add(gPara基本(intI).lngTo)
                    End If
                End If
            Next

            '-----グループ（intGroup の順）
            For intG = 0 To gPara基本.Length - 1
                For intI = 0 To gPara基本.Length - 1
                    str列 = fnc基本列(intI)
                    If gPara基本(intI).intGroup = intG And str列 IsNot Nothing Then
                        lstSel.Add(str列(0) & " AS """ & str列(1) & """")
                        lstGrp.Add(str列(0))
                    End If
                Next
            Next

            '-----集計列
            For intI = 0 To gPara明細.Length - 1
                If gPara明細(intI).blnGetFlag And fnc明細列(intI) <> "" Then
                    lstSel.Add(fnc明細列(intI))
                End If
            Next

            ' Index 0 is skipped. Each non-empty target becomes its own TOTn_KURI column after the
            ' detail columns.
            For intI = 1 To strTot.Length - 1
                If strTot(intI) <> "" Then
                    lstSel.Add("SUM(0" & strTot(intI) & ") AS ""TOT" & intI & "_KURI""")
                End If
            Next

            '-----ヒント
            For intI = 0 To gParaヒント.Length - 1
                strSQL &= gParaヒント(intI).strHinto
            Next

            ' The select columns come in the order groups, details, then carried-forward totals.
            strSQL &= " " & String.Join(", ", lstSel) & " FROM urtzm" & strWhere

            If lstGrp.Count > 0 Then
                ' Rows are sorted by the same columns as the grouping. With no group column, the
                ' query returns a single row of aggregates.
                strSQL &= " GROUP BY " & String.Join(", ", lstGrp) & " ORDER BY " & String.Join(", ", lstGrp)
            End If

            Try
                gudtOutTable_1 = fncSQL_Select(gcnnMate, strSQL, lstPrm.ToArray())
                gblnCancel = False

            Catch ex As Exception
                ' On failure the error text is shown and gblnCancel remains True.
                MsgBox(ex.Message)
                gblnCancel = True

            End Try

        End Sub
#End Region

    End Class

End Namespace
