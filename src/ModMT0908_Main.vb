''' <summary>
''' Holds the program's shared state as public module fields. These cover settings kept under
''' gintIni and gstrIni names, the report date range and title, fixed-size arrays of layout
''' structures from the print-range and detail forms, display colours, master DataTables, and single
''' shared instances of data classes, forms and an Oracle connection. Because module fields are
''' shared, every form and report sees one copy of each value; RptMT0908_Out, for example, reads
''' gstrPGMID, gstrVER, gHeaderTitle and gobjCommDB while its data initializes. Fields with New
''' initializers are built when the module is first accessed, not when a screen opens.
''' </summary>
Module ModMT0908_Main

    Public gintIni会社 As Integer                            '//会社ＣＤ
    Public gintIni店舗 As Integer                            '//店舗ＣＤ
    Public gstrIni名称 As String                             '//会社名
    Public gintIni端末 As Integer                            '//端末CD
    Public gstrIni端末名称 As String                         '//端末名称
    Public glngIni担当者 As Long                             '//担当者No
    Public gintIni複数起動 As Integer                        '//複数起動するか否か
    Public gstrIniオラクル As String                         '//オラクルユーザー
    Public gstrIniCSV_READ_PATH As String                    '//CSVﾌｧｲﾙ読み込みパス
    Public gstrIniCSV_READ_PATHLast As String                '//CSVﾌｧｲﾙ読み込みパス(最後)
    Public gintIniCSV_READ_Last As Integer   '//CSVﾌｧｲﾙ読み込みパスSAVE判定 1:SAVEする 0:SAVEしない
    Public gstrIniCSV_WRITE_PATH As String                    '//CSVﾌｧｲﾙ読み込みパス
    Public gstrIniCSV_WRITE_PATHLast As String                '//CSVﾌｧｲﾙ読み込みパス(最後)
    Public gintIniCSV_WRITE_Last As Integer   '//CSVﾌｧｲﾙ読み込みパスSAVE判定 1:SAVEする 0:SAVEしない
    Public gstrIniEXCEL_PATH As String                       '//EXCELﾌｧｲﾙ読み込みパス
    Public gstrIniPDF_PATH As String                         '//PDF保存先パス
    Public gstrIniLOG_PATH As String                         '//LOG保存先パス
    Public gstrIniLOG As String                              '//LOG出力ON OFF
    Public gintIni端末Level As Integer                       '//端末LEVEL
    Public gintIni担当Level As Integer                       '//担当者LEVEL
    Public gintIniメンテMode As Integer                      '//メンテナンスモード
    Public gblnIni実行chk As Boolean                         '//パラメーターチェック
    Public gintIniSuperPassWord As Integer                   '//スーパーパスワード
    Public gintIniPrintNo As Integer                         '//プリントシリアル
    Public gintIni検索 As Integer                            '//検索モード
    Public gintIni処理店舗 As Integer   '//0=常に選択画面  1=自動取得  2=自動取得で一般ユーザは固定
    Public gstrIniプリンター As String                         '//プリンター名
    Public gintIni週開始曜日 As Integer
    Public gstrオラクルPassWord As String = "<ORACLE_PASSWORD>"          '//オラクルパスワード
    Public gstrAPL_PATH As String                            'アプリケーションパス
    Public gintSTART_Date As Integer           '//開始処理日付
    Public gintSTART_Time As Integer           '//開始処理時刻
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gintPrintType As Integer                          '//プレビュー時印字を行うと　ファイルが壊れるのTypeデータを入れておく
    Public gblnItemTenpo As Boolean
    Public gblnAllTenpo As Boolean
    Public glngKyaku As Long
    Public gItemData As UriData

    ''' <summary>
    ''' Date fields hold Date.MinValue until assigned, so check that they have been set before using
    ''' them as a range.
    ''' </summary>
    Public gdtmS_Date As Date
    Public gdtmE_Date As Date
    ''' <summary>
    ''' Copied into the report's TITLE field during DataInitialize, so it must be set before the
    ''' report runs.
    ''' </summary>
    Public gHeaderTitle As String
    Public gintRbnFlag As Integer                           'プレビュー時の店舗か取引先選択
    Public gstrPrinterNm As String                           'ストおリポート時用のプリンター名称格納


    Public gHandle As IntPtr
    ''' <summary>
    ''' Starts empty, so the report's VER field prints blank unless this is assigned before the
    ''' report runs.
    ''' </summary>
    Public gstrVER As String = ""      '//Ver

    Public gintParTenpoFlag As Integer = 0                    '//CS 再印刷の店舗名称表示

    Public mblnFromTo As Boolean               '初期値は、FROM TO モード

    ''' <summary>
    ''' Sent to the report's PGMID field as well.
    ''' </summary>
    Public gstrPGMID As String = "MT0908"      '//PGMID
    '//各画面プリント範囲
    Public gudtCommandData(5) As Frmプリント範囲.mFrmプリント範囲.Command項目
    '//ヘッダー項目格納
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目
    ''' <summary>
    ''' In VB an array bound is the top index, not a count: (2) gives three elements, 0 to 2.
    ''' Likewise gudtCommandData(5) holds six elements and gudt帳票ヘッダー項目Data(4) holds five, each of
    ''' those with thirty name strings.
    ''' </summary>
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    ''' <summary>
    ''' Radio items reuse the チェックボックス項目 structure, so both kinds share one shape; (3) gives four
    ''' entries.
    ''' </summary>
    Public gudtラジオボックス項目Data(3) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    ''' <summary>
    ''' Indexes run 0 to 20 (21 entries); index 21 raises IndexOutOfRangeException.
    ''' </summary>
    Public gudt項目Data(20) As Frmプリント範囲.mFrmプリント範囲.項目





    '//背景色定数
    Public gcolF表示 As Color = Color.FromArgb(&H28, &HFF, &H28)
    ''' <summary>
    ''' FromArgb with three arguments sets alpha to 255, so every colour here is fully opaque.
    ''' </summary>
    Public gcolF即印字 As Color = Color.FromArgb(&HFF, &H82, 0)
    Public gcolFＰＤＦ As Color = Color.FromArgb(&HFF, 0, &H82)
    Public gcolFＣＳＶ As Color = Color.FromArgb(0, &H82, &HFF)
    ''' <summary>
    ''' Each gcolB colour keeps one or two channels at &amp;HFF and raises the rest to &amp;HBE, so
    ''' it is paler than the gcolF colours. For example, gcolF表示 is &amp;H28,&amp;HFF,&amp;H28,
    ''' while gcolB表示 is &amp;HBE,&amp;HFF,&amp;HBE.
    ''' </summary>
    Public gcolB表示 As Color = Color.FromArgb(&HBE, &HFF, &HBE)
    Public gcolB即印字 As Color = Color.FromArgb(&HFF, &HFF, &HBE)
    Public gcolBＰＤＦ As Color = Color.FromArgb(&HFF, &HBE, &HFF)
    Public gcolBＣＳＶ As Color = Color.FromArgb(&HBE, &HFF, &HFF)

    '//マスタ用
    Public gdtbMain As DataTable = New DataTable
    Public gcntFP As cntFkeyPanel.cntFkeyPanel = New cntFkeyPanel.cntFkeyPanel


    ''' <summary>
    ''' These tables start with no columns or rows; they gain a schema only when filled, so reading
    ''' columns before a load finds none.
    ''' </summary>
    Public gdtbTenpo As DataTable = New DataTable
    Public gdtbDbnri As DataTable = New DataTable
    Public gdtbBunri As DataTable = New DataTable
    Public gdtbBumon As DataTable = New DataTable
    Public gdtbSiire As DataTable = New DataTable
    Public gdtbMaker As DataTable = New DataTable
    Public gdtbTanto As DataTable = New DataTable
    Public gdtbSyohn As DataTable = New DataTable
    Public gdtbKmf As DataTable = New DataTable
    Public gdtbClass As DataTable = New DataTable


    ''' <summary>
    ''' Each object is created once and shared. State kept on it persists across screens, such as
    ''' gobjCommDB.mintPrintSEQ_999, which the report prints.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB = New clsCommDB.mclsCommDB '//共通関数
    Public gobjTenpo As clsTENPO.mclsTENPO = New clsTENPO.mclsTENPO
    Public gobjBumon As clsBUMON.mclsBUMON = New clsBUMON.mclsBUMON
    Public gobjSystm As clsSYSTM.mclsSYSTM = New clsSYSTM.mclsSYSTM   '//ユーザー情報マスタ
    Public gobjKmf As clsKMF.mclsKMF = New clsKMF.mclsKMF
    Public gobjSyohn As clsSYOHN.mclsSYOHN = New clsSYOHN.mclsSYOHN   '//単品マスター
    Public gobjSname As clsSNAME.mclsSNAME = New clsSNAME.mclsSNAME   '//売上伝票ヘッダーD


    Public gobjPassWord As cls共通.mFrmPassWord = New cls共通.mFrmPassWord
    Public gobj日付管理 As cls共通.mCls日付管理 = New cls共通.mCls日付管理
    Public gFrmMs_Get As frmMASTER_GET.mfrmMASTER_GET = New frmMASTER_GET.mfrmMASTER_GET
    Public gFrm買掛売掛明細 As Frm買掛売掛明細.mFrm買掛売掛明細 = New Frm買掛売掛明細.mFrm買掛売掛明細
    Public gFrmプリント範囲 As Frmプリント範囲.mFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
    ''' <summary>
    ''' A single form instance is created at module load, so its field values carry over between
    ''' showings unless reset.
    ''' </summary>
    Public Frm問合せ As FrmMT0908_問合せ = New FrmMT0908_問合せ
    ''' <summary>
    ''' A second instance of mCls日付管理, separate from gobj日付管理, so state set on one is not visible
    ''' through the other.
    ''' </summary>
    Public g日付管理 As cls共通.mCls日付管理 = New cls共通.mCls日付管理
    ''' <summary>
    ''' Created with no connection string and not opened here; it must be configured and opened
    ''' before any command uses it.
    ''' </summary>
    Public mcnnMate As New OracleClient.OracleConnection
    ''' <summary>
    ''' Dim members of a Structure are Public. Because it is a value type, assigning gItemData
    ''' copies every field, and a new value holds zeros and a Nothing strBiko.
    ''' </summary>
    Public Structure UriData
        Dim intDate As Integer
        Dim intTenpo As Integer
        Dim intREGNO As Integer
        Dim intDENP As Integer
        Dim intKubn As Integer
        Dim intDKubn As Integer
        Dim decUri As Decimal
        Dim decHenpin As Decimal
        Dim decNyukin As Decimal
        Dim strBiko As String
        Dim decZan_E As Decimal
    End Structure


    ''' <summary>
    ''' Thirty string fields, all Nothing on a new value until filled.
    ''' </summary>
    Public Structure 帳票ヘッダー項目
        Dim mstrHeaderNm1 As String       '//部課名称
        Dim mstrHeaderNm2 As String       '//代表者名称
        Dim mstrHeaderNm3 As String       '//項目名称
        Dim mstrHeaderNm4 As String       '//項目名称
        Dim mstrHeaderNm5 As String       '//項目名称
        Dim mstrHeaderNm6 As String       '//項目名称
        Dim mstrHeaderNm7 As String       '//項目名称
        Dim mstrHeaderNm8 As String       '//項目名称
        Dim mstrHeaderNm9 As String       '//項目名称
        Dim mstrHeaderNm10 As String       '//項目名称
        Dim mstrHeaderNm11 As String       '//項目名称
        Dim mstrHeaderNm12 As String       '//項目名称
        Dim mstrHeaderNm13 As String       '//項目名称
        Dim mstrHeaderNm14 As String       '//項目名称
        Dim mstrHeaderNm15 As String       '//項目名称
        Dim mstrHeaderNm16 As String       '//項目名称
        Dim mstrHeaderNm17 As String       '//項目名称
        Dim mstrHeaderNm18 As String       '//項目名称
        Dim mstrHeaderNm19 As String       '//項目名称
        Dim mstrHeaderNm20 As String       '//項目名称
        Dim mstrHeaderNm21 As String       '//項目名称
        Dim mstrHeaderNm22 As String       '//項目名称
        Dim mstrHeaderNm23 As String       '//項目名称
        Dim mstrHeaderNm24 As String       '//項目名称
        Dim mstrHeaderNm25 As String       '//項目名称
        Dim mstrHeaderNm26 As String       '//項目名称
        Dim mstrHeaderNm27 As String       '//項目名称
        Dim mstrHeaderNm28 As String       '//項目名称
        Dim mstrHeaderNm29 As String       '//項目名称
        Dim mstrHeaderNm30 As String       '//項目名称
    End Structure

    '//各画面ポイント用

    Public gPara基本明細(20) As Frm買掛売掛明細.mFrm買掛売掛明細.基本項目
    ''' <summary>
    ''' Sized 13, 51 and 6 entries respectively (bounds 12, 50 and 5), using structure types defined
    ''' in Frm買掛売掛明細.
    ''' </summary>
    Public gpara明細明細(12) As Frm買掛売掛明細.mFrm買掛売掛明細.明細項目
    Public gpara取得明細(50) As Frm買掛売掛明細.mFrm買掛売掛明細.取得項目
    Public gparaソート明細(5) As Frm買掛売掛明細.mFrm買掛売掛明細.ソート項目

End Module
