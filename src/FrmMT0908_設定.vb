' Sets up the accounts-receivable inquiry settings screen. On first display it initialises the
' header and function-key panels, labels and colours F1, F3 and F12, and then asks for the super
' password before the screen can be used. Physical F1–F12 presses are passed to the key panel,
' which raises cntFkey_Down with the key number that the Select Case dispatches on.
Imports MT0908.ModMT0908_Main
Imports cntHaedPanel86
Imports cntFkeyPanel86
Imports MT0908.cntFkeyPanel.cntFkeyPanel

Public Class FrmMT0908_設定
    ''' <summary>
    ''' Holds which panel slots 1 to 24 are enabled, copied after the three keys are configured;
    ''' index 0 is left unset.
    ''' </summary>
    Dim Fkey(24) As Boolean

    Const F終了 = 1
    Const F中止 = 3
    Const F実行 = 12

    Private Sub FrmMT0908_設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'ヘッダー初期処理
        CntHP.mcntHP_Init()
        'Ｆキーパネル初期処理
        CntFP.mcntFP_Init()

        'ヘッダータイトル
        CntHP.mcntHP_NAME(0) = "売掛問合せ 設定"

        'ヘッダー表示
        CntHP.mcntHP_Disp()

        'Ｆキー初期表示 共通初期表示
        CntFP.mcntFPintF_FUNC(0) = True
        'Ｆキー初期表示 終了
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black
        'Ｆキー初期表示 中止
        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red
        'Ｆキー初期表示 実行
        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        Dim intCnt As Integer
        For intCnt = 1 To 24
            Fkey(intCnt) = CntFP.mcntFPintF_FUNC(intCnt)
        Next
        'Ｆキー表示
        CntFP.cntsubFP_Disp(C_Disp_Fkey)
        '処理開始
        Call sub処理開始()
    End Sub

    Private Sub FrmMT0908_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys.F1 is 112, so subtracting 111 maps F1 to 1 and F12 to 12, matching the F終了, F中止 and
        ' F実行 slot numbers.
        If e.KeyCode >= System.Windows.Forms.Keys.F1 And e.KeyCode <= System.Windows.Forms.Keys.F12 Then
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If
    End Sub
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case F終了
                Me.Close()
            Case F中止
            Case F実行
        End Select
    End Sub

    ''' <summary>
    ''' Runs last in Shown, after the panels are drawn; a wrong password closes the form at once.
    ''' </summary>
    Private Sub sub処理開始()
        gobjPassWord.ShowDialog()
        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            MsgBox("パスワードが違います。処理を終了します。")
            Close()
        End If
    End Sub
End Class
