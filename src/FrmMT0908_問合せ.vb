' Runs an inquiry screen that sets up a title panel and a function-key panel when the form is
' shown, then turns F-key presses into either closing the form or raising Frmプリント範囲_Out with the
' key number for the owner to act on. Rows of dgvMT0908 open a modal detail dialog through Enter,
' double-click or a click in the 詳細 column. That dialog gets its own copies of four master tables
' held by gFrmプリント範囲, plus key values from the current row.
Imports MT0908.cntFkeyPanel.cntFkeyPanel

Public Class FrmMT0908_問合せ
    Public gstrTitleName As String
    Public gintIni週開始曜日 As Integer

    Public mint期首 As Integer
    Public mint締日 As Integer
    Public mintPType As Integer
    ''' <summary>
    ''' Carries the function-key number (5, 6 or 7) so the listener can tell display, immediate
    ''' print and PDF apart. This form itself does no printing.
    ''' </summary>
    Public Event Frmプリント範囲_Out(ByVal e As Integer)
    ''' <summary>
    ''' Sized for indexes 0 to 24. Only 1 to 24 are filled: in Shown, from the panel's enabled flags
    ''' after they are set.
    ''' </summary>
    Private Fkey(24) As Boolean

    Private mobj共通日付 As New cls共通.mCls日付管理
    Private mobj4OUT5IN As New cls共通.mcls4Out5in

    Private mdtmS_Date As DateTime
    Private mdtmE_Date As DateTime

    Private mintS_E_DateSa As Integer
    Private mint開始場所 As Integer
    Private mint終了場所 As Integer

    '********************************************************************************
    '   定義
    '********************************************************************************
    Private Const C_F終了 As Integer = 1
    Private Const C_F中止 As Integer = 3
    Private Const C_F即印刷 As Integer = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_F印刷 As Integer = 5

    Private Const C_F実行 As Integer = 12
    Private Const C_P部門売上 As Integer = 1
    Private Const C_P商品売上 As Integer = 1
    Private Const C_Pメーカー売上 As Integer = 1

    '********************************************************************************
    '   入力部
    '********************************************************************************

    '********************************************************************************
    '   初期処理開始
    '********************************************************************************

    '*****************************************************************************************
    '*　機能　  ：   フォームが閉じられたときのｲﾍﾞﾝﾄ
    '*　戻り値  ：無し
    '*　引数　　：無し
    '*　備考　　：無し
    '******************************************************************************************
    Private Sub FrmMT0908_問合せ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    '*****************************************************************************************
    '*　機能　  ：   フォームがShowされたときのｲﾍﾞﾝﾄ
    '*　戻り値  ：無し
    '*　引数　　：無し
    '*　備考　　：無し
    '******************************************************************************************
    Private Sub FrmMT0908_問合せ_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Both panels are initialized first, and only then are their title, labels, colors and
        ' enabled flags assigned.
        Call CntHP.mcntHP_Init()
        Call CntFP.mcntFP_Init()

        CntHP.mcntHP_NAME(0) = gstrTitleName
        CntHP.mcntHP_Disp()

        ' Index 0 and keys 1, 5, 6 and 7 are enabled. The key whose constant is C_F印刷 is labelled
        ' 表示 on screen.
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(C_F終了) = True
        CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
        CntFP.mcntFPstrB_NAME(C_F終了) = "戻る"
        CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(C_F終了) = Color.Black

        CntFP.mcntFPintF_FUNC(C_F印刷) = True
        CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
        CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
        CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示
        CntFP.mcntFPintF_FUNC(C_F即印刷) = True
        CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
        CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
        CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字
        CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
        CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
        CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
        CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

        Dim intCnt As Integer
        ' Takes a snapshot of the enabled flags before the panel is drawn with C_Disp_Fkey.
        For intCnt = 1 To 24
            Fkey(intCnt) = CntFP.mcntFPintF_FUNC(intCnt)
        Next
        CntFP.cntsubFP_Disp(C_Disp_Fkey)

        ' sub処理開始 is empty. After it, focus goes to the grid so that Enter reaches
        ' dgvMT0908_KeyDown.
        Call sub処理開始()

        dgvMT0908.Focus()
    End Sub

    '*****************************************************************************************
    '*　機能　  ：   フォームイベント
    '*　戻り値  :無し
    '*　引数　　：無し
    '*　備考　　：無し
    '******************************************************************************************

    Private Sub FrmMT0908_問合せ_KeyDown(
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs _
                ) Handles Me.KeyDown

        ' Keys.F1 is 112 and Keys.F12 is 123, so subtracting 111 maps F1 to 1 and F12 to 12, which
        ' matches the C_F constants. For example, F5 (116) becomes 5. The panel then handles the
        ' number.
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If
    End Sub

    '*****************************************************************************************
    '*　機能　  ：   クリックされたFキーに該当する処理を実行する
    '*　戻り値  :無し
    '*　引数　　：e As Integer クリックされたキー番号（F1=1, F12=12）
    '*　備考　　：無し
    '******************************************************************************************
    '参照第３章　３．５．３　該当するファンクションキーが押された時の処理
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        ' Only 1, 5, 6 and 7 are handled. Any other key number, including 12 (C_F実行), does nothing
        ' here.
        Select Case e
            '参照第３章　３．５．２　共通業務ルール（キーの押され順序）１）表示タイミング
            Case Is = C_F終了   'Ｆ１　終了
                Me.Close()
            Case Is = C_F即印刷
                RaiseEvent Frmプリント範囲_Out(C_F即印刷)
            Case Is = C_F印刷   '印刷
                RaiseEvent Frmプリント範囲_Out(C_F印刷)
            Case Is = C_FＰＤＦ   'ＰＤＦ
                RaiseEvent Frmプリント範囲_Out(C_FＰＤＦ)
        End Select
    End Sub

    ''' <summary>
    ''' Called once from Shown. It has no body.
    ''' </summary>
    Private Sub sub処理開始()
    End Sub


    Private Sub dgvMT0908_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvMT0908.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call sub詳細表示処理()
        End If
    End Sub

    Private Sub dgvMT0908_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvMT0908.DoubleClick
        Call sub詳細表示処理()
    End Sub

    Private Sub dgvMT0908_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMT0908.CellContentClick
        ' Only clicks on the 詳細 column's content open the detail. Content clicks in other columns
        ' are ignored.
        If e.ColumnIndex = 詳細.Index Then
            Call sub詳細表示処理()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the Enter, double-click and 詳細-click handlers. All of them act on the grid's
    ''' CurrentRow, not the clicked cell.
    ''' </summary>
    Private Sub sub詳細表示処理()
        Dim intKbn As Integer
        Dim objDENP_DISP As frmDENP_DISP.mFrmDENP_DISP

        ' An empty grid or no selected row leaves nothing to show.
        If dgvMT0908.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' The cell value is converted to Integer. Only values below 3 open the dialog; for
        ' example, KUBN 2 opens it and 3 or higher does nothing.
        intKbn = dgvMT0908.CurrentRow.Cells("KUBN").Value

        If intKbn < 3 Then
            objDENP_DISP = New frmDENP_DISP.mFrmDENP_DISP()
            objDENP_DISP.mcnnMate = gobjCommDB.mcnnMate
            objDENP_DISP.gobjCommDB = gobjCommDB

            ' Clone copies only the columns and constraints. Each row visible through DefaultView
            ' is then imported, so the dialog gets a separate table holding just the rows that
            ' pass the source view's current filter, in its sort order.
            objDENP_DISP.gdtbTENPO = gFrmプリント範囲.gdtbTenpo.Clone()                     '店舗マスタ
            Dim view_TENPO As DataView = gFrmプリント範囲.gdtbTenpo.DefaultView
            For Each RowView As DataRowView In view_TENPO
                objDENP_DISP.gdtbTENPO.ImportRow(RowView.Row)
            Next

            objDENP_DISP.gdtbSIIRE = gFrmプリント範囲.gdtbSiire.Clone()                     '仕入先マスタ
            Dim view_SIIRE As DataView = gFrmプリント範囲.gdtbSiire.DefaultView
            For Each RowView As DataRowView In view_SIIRE
                objDENP_DISP.gdtbSIIRE.ImportRow(RowView.Row)
            Next

            objDENP_DISP.gdtbTANTO = gFrmプリント範囲.gdtbTanto.Clone()                     '入力者マスタ
            Dim view_TANTO As DataView = gFrmプリント範囲.gdtbTanto.DefaultView
            For Each RowView As DataRowView In view_TANTO
                objDENP_DISP.gdtbTANTO.ImportRow(RowView.Row)
            Next

            objDENP_DISP.gdtbBUMON = gFrmプリント範囲.gdtbBumon.Clone()             '部門マスタ
            Dim view_BUMON As DataView = gFrmプリント範囲.gdtbBumon.DefaultView
            For Each RowView As DataRowView In view_BUMON
                objDENP_DISP.gdtbBUMON.ImportRow(RowView.Row)
            Next

            With objDENP_DISP
                ' Mode and slip type are fixed at 1 and 34 for every row. The other inputs come
                ' from the global company value, the KUBN read above and the row's SDATE, TENPO,
                ' REGNO and DENP cells.
                .gintInMode = 1
                .gintInDenpNo = 34
                .gintInKaisya = gintIni会社
                .gintInSdate = dgvMT0908.CurrentRow.Cells("SDATE").Value
                .gintInTenpo = dgvMT0908.CurrentRow.Cells("TENPO").Value
                .gintInKubn = intKbn
                .gintInREGNO = dgvMT0908.CurrentRow.Cells("REGNO").Value
                .gintInDenp = dgvMT0908.CurrentRow.Cells("DENP").Value
                ' ShowDialog blocks until the detail form closes, so the grid cannot change
                ' underneath it.
                .ShowDialog()
            End With
            ' A form shown with ShowDialog is not disposed when it closes, so it is released
            ' explicitly here.
            objDENP_DISP.Dispose()
            objDENP_DISP = Nothing

        End If
    End Sub

End Class
