' Runs a customer balance inquiry. On load it starts the shared database objects, copies saved
' settings into globals, reads or creates the screen-definition XML, parses its comma-separated
' records into global definition tables and builds the columns of gdtbMain. When shown it
' configures the range dialog gFrmプリント範囲, subscribes to its events and shows it modally, so the
' session runs inside that call. Function keys arrive through gFrmプリント範囲_Out. F12 validates the
' customer, fetches the opening balance and then the slip lines through gFrm買掛売掛明細, merges them
' into gdtbMain with a running balance held in gItemData.decZan_E, sorts the table and shows it in
' Frm問合せ.
Option Explicit On 

Imports MT0908.ModMT0908_Main
Imports MT0908.cntFkeyPanel.cntFkeyPanel

Imports System.Xml                 'Xmlを扱うには必要
Imports System.Xml.Serialization   'Xmlシリアル化に必要
Imports System.IO                  'ファイルを扱うのに必要

''' <summary>
''' The form's own window stays in the background. Its work is driven by the Load and Shown events
''' and by the events raised from gFrmプリント範囲 and Frm問合せ, which come back to the handlers further
''' down.
''' </summary>
Public Class mFrmMT0908

#Region "***** 共通変数定義　******"

    ''' <summary>
    ''' True only when Load opened the connection itself. FormClosed closes the connection only in
    ''' that case, so a connection that was already open in mcnnMate is left to whoever opened it.
    ''' </summary>
    Dim mblnDBOpen As Boolean

#End Region

#Region "***** 画面定義　******"

    ''' <summary>
    ''' Relative to the application folder. Load prefixes gstrAPL_PATH to it, and Shown passes the
    ''' same relative name on to the range dialog.
    ''' </summary>
    Dim mstr画面定義_File As String = "\INI\MT0908_売掛問合せ表.xml"

    Dim mstrXml画面定義_File As String
    ''' <summary>
    ''' The definition file is both read and written with this encoding, so Japanese labels written
    ''' by subXML_NoFile are read back unchanged on the next start.
    ''' </summary>
    Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Each field holds one comma-separated record. It is filled either by deserializing the file
    ''' or by subXML_NoFile, and subXml_to_項目Data then splits every field. The parsers skip element
    ''' 0 of each record, which only carries a marker such as "Use" or "Dummy".
    ''' </summary>
    Public mXml画面定義 As XmlData = New XmlData

    ''' <summary>
    ''' One serializer instance serves both the read in subXml_画面定義_Read and the write in
    ''' subXML_NoFile. It is typed to XmlData, so the file's root and element names follow that
    ''' structure.
    ''' </summary>
    ReadOnly serializer As XmlSerializer = New XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' Used as a success flag between the fetch steps. It is set to 1 after a dialog fetch
    ''' completes and set to 0 by subErr_Syori. sub問合せ実行処理 tests it to decide whether to fetch slip
    ''' lines and whether to show the no-data message.
    ''' </summary>
    Dim mdecRec_Cnt As Decimal = 0
    Dim mdecRec_Cnt_M As Decimal = 0
    Dim mdecRec_Cnt_T As Decimal = 0

    Dim mTxtBox As NnsTextBox.NnsTextBox

    Dim mintTag As Integer
    ''' <summary>
    ''' Receives the raw command line in Load. It must be set before subXml_画面定義_Read runs, because
    ''' that read ends by splitting this string on commas into gudtCommandData slots 1 to 5.
    ''' </summary>
    Dim mstrCommand As String

#End Region

#Region "***** xml定義  ******"

    ''' <summary>
    ''' XmlSerializer maps each public field to an XML element of the same name. Renaming or
    ''' removing a field therefore stops existing definition files from supplying that value; the
    ''' field is then left empty, and splitting it yields too few elements for the parsers.
    ''' </summary>
    Structure XmlData
        Public Xml名称 As String

        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String

        ''' <summary>
        ''' Check box records. Element 1 is the flag, 2 the group caption, 3 to 6 the group's X, Y,
        ''' width and height, then six groups of four elements: flag, X, Y and caption. That makes
        ''' 31 elements needed at least.
        ''' </summary>
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String

        ''' <summary>
        ''' Radio box records use the same 31-element layout as the check box records. Radio 2 is
        ''' also the target of the command-line selection in subCommand_処理.
        ''' </summary>
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String

        ''' <summary>
        ''' Report header rows A to D go to header slots 1 to 4. Elements 1 to 30 of each are
        ''' copied, so each record needs at least 31 elements.
        ''' </summary>
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String

        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String

        ''' <summary>
        ''' When not blank, shown in slot 11 of the range dialog's header panel. It is also copied
        ''' to gstrPrinterNm whether blank or not.
        ''' </summary>
        Public Xmlプリンター As String

    End Structure

#End Region

    ''' <summary>
    ''' Progress step for the fetch. sub問合せ実行処理 sets it to 1 and shows it against a bar maximum of
    ''' 3.
    ''' </summary>
    Private mintStepCo As Integer

    ''' <summary>
    ''' Opening balance: the sum of TOT1_KURI over the rows returned by the first fetch. It also
    ''' seeds the running balance in gItemData.decZan_E.
    ''' </summary>
    Private mintZan_S As Integer

    ''' <summary>
    ''' Column totals shown under the grid. sub問合せ実行 zeroes them immediately before sub合計を作成する adds
    ''' every row into them.
    ''' </summary>
    Private mintUri As Integer
    Private mintHenpin As Integer
    Private mintNyukin As Integer
    ''' <summary>
    ''' Ends up as the ZAN value of the last row of the sorted gdtbMain, which is taken as the
    ''' closing balance.
    ''' </summary>
    Private mintZan_E As Integer

    ''' <summary>
    ''' F1 sets it before closing the dialogs. gFrmプリント範囲_TxtIn checks it first and skips all field
    ''' checks once it is True, so focus changes during shutdown raise no messages.
    ''' </summary>
    Private mbln終了 As Boolean = False          '呼出し元に戻さない終了FLG

    ''' <summary>
    ''' Function-key numbers index the CntFP arrays and the dialog's Fkey array. For F1 to F12 the
    ''' number equals the key number. Entries 13 and 17 are a second set labelled "F1 " and "F5 "
    ''' for the staff and settings actions.
    ''' </summary>
    Const C_F終了 As Integer = 1
    Const C_F中止 As Integer = 3                '中止
    Const C_F印刷 As Integer = 5                'プリント
    Const C_F即印刷 As Integer = 6              '即印刷
    Const C_FＰＤＦ As Integer = 7
    Const C_FＣＳＶ As Integer = 8                'ＣＳＶ書出し

    Const C_F実行 As Integer = 12
    Const C_F担当 As Integer = 13               '担当者
    Const C_F設定 As Integer = 17               '設定


    Const C_RBN1_1 As Integer = 31
    Const C_RBN1_2 As Integer = 32
    Const C_RBN1_3 As Integer = 33
    Const C_RBN1_4 As Integer = 34
    Const C_RBN1_5 As Integer = 35
    Const C_RBN1_6 As Integer = 36


    Const C_RBN2_1 As Integer = 41
    Const C_RBN2_2 As Integer = 42
    Const C_RBN2_3 As Integer = 43
    Const C_RBN2_4 As Integer = 44
    Const C_RBN2_5 As Integer = 45
    Const C_RBN2_6 As Integer = 46

    Const C_RBN3_1 As Integer = 51
    Const C_RBN3_2 As Integer = 52
    Const C_RBN3_3 As Integer = 53
    Const C_RBN3_4 As Integer = 54
    Const C_RBN3_5 As Integer = 55
    Const C_RBN3_6 As Integer = 56

    ''' <summary>
    ''' Indexes into gudt項目Data. subXml_to_項目Data fills slot 0 with the title and slots 1 to 15 in
    ''' this order, so C_店舗 = 1 reaches the store record and C_レポート = 14 the record that carries the
    ''' closing-day field.
    ''' </summary>
    Const C_店舗 As Integer = 1
    Const C_年月 As Integer = 2
    Const C_日付 As Integer = 3
    Const C_大分 As Integer = 4
    Const C_分類 As Integer = 5
    Const C_部門 As Integer = 6
    Const C_仕入先 As Integer = 7
    Const C_メーカー As Integer = 8
    Const C_商品 As Integer = 9
    Const C_得意先 As Integer = 10
    Const C_担当者 As Integer = 11
    Const C_担当者変更 As Integer = 91
    Const C_クラス As Integer = 12
    Const C_委託 As Integer = 13
    Const C_レポート As Integer = 14
    Const C_レジ As Integer = 15
    Const C_締日 As Integer = 16

    ''' <summary>
    ''' Field numbers of the From text boxes, 2n - 1 for item n. For example the customer item 10
    ''' gives From field 19, the value gFrmプリント範囲_TxtIn reacts to.
    ''' </summary>
    Const C_店舗F As Integer = 1
    Const C_年月F As Integer = 3
    Const C_日付F As Integer = 5
    Const C_大分F As Integer = 7
    Const C_分類F As Integer = 9
    Const C_部門F As Integer = 11
    Const C_仕入先F As Integer = 13
    Const C_メーカーF As Integer = 15
    Const C_商品F As Integer = 17
    Const C_得意先F As Integer = 19
    Const C_担当者F As Integer = 21
    Const C_クラスF As Integer = 23
    Const C_委託F As Integer = 25
    Const C_レポートF As Integer = 27
    Const C_レジF As Integer = 29

    ''' <summary>
    ''' Field numbers of the To text boxes, 2n for item n. For example store item 1 gives To field
    ''' 2.
    ''' </summary>
    Const C_店舗T As Integer = 2
    Const C_年月T As Integer = 4
    Const C_日付T As Integer = 6
    Const C_大分T As Integer = 8
    Const C_分類T As Integer = 10
    Const C_部門T As Integer = 12
    Const C_仕入先T As Integer = 14
    Const C_メーカーT As Integer = 16
    Const C_商品T As Integer = 18
    Const C_得意先T As Integer = 20
    Const C_担当者T As Integer = 22
    Const C_クラスT As Integer = 24
    Const C_委託T As Integer = 26
    Const C_レポートT As Integer = 28
    Const C_レジT As Integer = 30

    ''' <summary>
    ''' Slot numbers in the check box and radio box tables. They start at 1, and each record is
    ''' written to the slot passed here.
    ''' </summary>
    Const C_チェック1 As Integer = 1
    Const C_チェック2 As Integer = 2

    Const C_ラジオ1 As Integer = 1
    Const C_ラジオ2 As Integer = 2
    Const C_ラジオ3 As Integer = 3

    ''' <summary>
    ''' Slot numbers 1 to 4 in the report header table, one for each of records A to D.
    ''' </summary>
    Const C_ヘッダー1 As Integer = 1
    Const C_ヘッダー2 As Integer = 2
    Const C_ヘッダー3 As Integer = 3
    Const C_ヘッダー4 As Integer = 4

    ''' <summary>
    ''' C_基本 = 0 is used both as gintBaraType and as the group number of the first grouped parameter
    ''' in the fetches.
    ''' </summary>
    Const C_基本 As Integer = 0
    Const C_バラ As Integer = 1

    Const C_P部門売上 As Integer = 1
    Const C_P商品売上 As Integer = 1
    Const C_Pメーカー売上 As Integer = 1

#Region "***** フォーム終了  ******"
    ''' <summary>
    ''' Copies the current staff code, staff level and last CSV write path back into the shared
    ''' settings object before psb共通終了 runs, so that routine sees the values changed during the
    ''' session. It then closes the connection only if this form opened it, and finally drops the
    ''' global helper and form references.
    ''' </summary>
    Private Sub mFrmMT0908_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Written as five zero-padded digits, so staff 42 becomes "00042". The level is written as
        ' a single digit.
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        gobjCommDB.psb共通終了()

        ' mblnDBOpen is False when Load reused a connection already in mcnnMate. Closing it here
        ' would take it away from its owner.
        If mblnDBOpen = True Then

            gobjCommDB.mcnnMate.Close()

        End If

        ' From here on gobjCommDB is Nothing. Any code that still runs afterwards and reaches the
        ' shared DB object fails, so these releases come after every use above.
        gobjCommDB = Nothing

        gobjTenpo = Nothing
        gobjBumon = Nothing
        gobjKmf = Nothing
        gobjSystm = Nothing
        gobjSname = Nothing

        gFrmMs_Get = Nothing
        gFrm買掛売掛明細 = Nothing
        gFrmプリント範囲 = Nothing

    End Sub
#End Region

#Region "***** フォーム初期表示ロード　******"
    ''' <summary>
    ''' The order of steps matters. pfc共通開始 must succeed before the database is opened. The
    ''' connection and the common DB object are handed to every helper before any lookup. The
    ''' settings are copied into globals before the screen definition is read. The store flag and
    ''' the system record are looked up before gdtbMain is built.
    ''' </summary>
    Private Sub mFrmMT0908_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The version string is later shown in slot 2 of the range dialog's header panel.
        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = Application.StartupPath

        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' The End statement stops the process at once, so neither this form's remaining Load steps
        ' nor FormClosed run after a failed start.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' A closed mcnnMate means no connection exists yet. This form then opens one and records
        ' ownership in mblnDBOpen; otherwise the existing connection is given to gobjCommDB and
        ' ownership stays False.
        If mcnnMate.State = ConnectionState.Closed Then

            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End

            Else
                mcnnMate = gobjCommDB.mcnnMate
                mblnDBOpen = True
            End If
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False

        End If

        ' Every helper object and both dialogs get the same connection, so all queries of the
        ' session run over it.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate

        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm買掛売掛明細.gcnnMate = gobjCommDB.mcnnMate

        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        '*****委譲定義******'

        gobjTenpo.mobjcommDB = gobjCommDB
        ' The helpers also get the common DB object, which supplies messages and settings to them.
        gobjBumon.mobjcommDB = gobjCommDB
        gobjKmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB

        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' Fills the session start date and time from the value returned by pfcGetSysdate.
        gobjCommDB.pfcGetSysdate()

        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' The settings are copied into globals here. The rest of the program reads these globals,
        ' not the settings object; FormClosed copies three of them back.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG


        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level

        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord

        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日

        '画面定義

        mstrCommand = Command()
        ' Reads the definition file, or writes the defaults, and parses everything including the
        ' command line just stored in mstrCommand.
        subXml_画面定義_Read()

        '店舗区分取得
        gintParTenpoFlag = 0
        ' The flag stays 0 unless the other-name record with main 999 and sub 234 is found, in
        ' which case VALUE1 becomes the flag. A value of 1 locks the store fields to the
        ' terminal's store in gFrmプリント範囲_ShownGo and on F3.
        With gobjSname

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 234

            If .fncその他名_get() = True Then
                gintParTenpoFlag = CInt(.mudtSNAME(0).mdecVALUE1)

            End If

        End With

        ' The system record is cleared, keyed by company and read. Its start month and closing day
        ' are kept in gint期首 and gint締日, which are later passed to Frm問合せ and to gobj日付管理.
        gobjSystm.subシステム_Clear_All()

        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()

        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME

        ' Defines the columns and key of gdtbMain once. sub問合せ実行処理 later replaces gdtbMain with a
        ' sorted clone that keeps the same columns and key.
        subMainDataTable_Set()

    End Sub
#End Region 'Form Load

#Region "***** 伝票チェック  ******"
    ''' <summary>
    ''' Everything the user does happens inside the ShowDialog call at the end. The dialog is set up
    ''' first, its events are wired to this form, and after it closes this form closes too.
    ''' </summary>
    Private Sub mFrmMT0908_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        With gFrmプリント範囲

            ' Out events from both the range dialog and the inquiry form go to the same handler. A
            ' function key pressed while the grid is open is therefore handled by gFrmプリント範囲_Out
            ' as well.
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler Frm問合せ.Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out

            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo

            ' Passes the definition file name so the dialog can refer to the same XML file.
            .mstr画面定義_File = mstr画面定義_File

            ' The dialog receives the command, check box, radio box and item tables parsed at
            ' load.
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData

            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data

            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data

            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data

            ' The report title is item 0's memo field with trailing spaces removed, such as "売 掛 問
            ' 合 せ 表 示" from the default record.
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd

            ' Both full-width and half-width spaces are removed for the window caption. The
            ' default title therefore becomes gstrPGMID followed by "売掛問合せ表示".
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            .CntHP.mcntHP_Init()

            ' The header panel slots 0 to 8 hold title, company name, version, then the labels and
            ' values for store, terminal and staff.
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrIni名称
            .CntHP.mcntHP_NAME(2) = gstrVER

            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")

            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")

            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

            ' The printer slot 11 is filled only when a printer is configured, so a blank setting
            ' leaves whatever mcntHP_Init put there.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If
            .CntHP.mcntHP_Disp()

            ' Each key gets its enable flag, its key label, its caption and its back and fore
            ' colours. The F5 key is captioned "表示" and shows a print preview.
            .CntFP.mcntFP_Init()

            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(C_F終了) = True

            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "終了"
            .CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F中止) = False
            .CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
            .CntFP.mcntFPstrB_NAME(C_F中止) = "中止"
            .CntFP.mcntFPcolBColor(C_F中止) = Color.LightPink
            .CntFP.mcntFPcolFColor(C_F中止) = Color.Red

            .CntFP.mcntFPintF_FUNC(C_F印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
            .CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
            .CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
            .CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示

            .CntFP.mcntFPintF_FUNC(C_F即印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
            .CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
            .CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
            .CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
            .CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
            .CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = False
            .CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
            .CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(C_F実行) = True
            .CntFP.mcntFPstrL_NAME(C_F実行) = "F12"
            .CntFP.mcntFPstrB_NAME(C_F実行) = "実行"
            .CntFP.mcntFPcolBColor(C_F実行) = Color.White
            .CntFP.mcntFPcolFColor(C_F実行) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F担当) = False
            ' The trailing space in the label tells this second-set entry apart from F1 on the
            ' panel.
            .CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
            .CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
            .CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F担当) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F設定) = False
            .CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
            .CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
            .CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F設定) = Color.Black

            Dim i As Integer

            ' The enable flags for indices 1 to 24 are copied into Fkey. The lines after this
            ' override the keys this screen uses.
            For i = 1 To 24
                .Fkey(i) = .CntFP.mcntFPintF_FUNC(i)
            Next

            ' Draws the panel with the flags copied above. The assignments to Fkey that follow
            ' change which keys respond without redrawing their captions.
            .CntFP.cntsubFP_Disp(C_Disp_Fkey)

            ' mblnChk_Cancel is cleared before the first event. gFrmプリント範囲_TxtIn sets it to True
            ' to reject a field, and gFrmプリント範囲_Out clears it again after every key.
            .mblnChk_Cancel = False

            ' Slot 8 is rewritten with five zero-padded digits, replacing the unpadded value set
            ' above.
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")

            .CntHP.mcntHP_Disp()

            ' Only F1, F3, F12 and the second-set staff and settings keys are active when the
            ' dialog opens. F5 to F8 are set to False here.
            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F印刷) = False
            .Fkey(C_F即印刷) = False
            .Fkey(C_FＰＤＦ) = False
            .Fkey(C_FＣＳＶ) = False

            .Fkey(C_F担当) = True
            .Fkey(C_F設定) = True

            ' subFkey_Function applies the Fkey flags just set.
            .subFkey_Function()

            ' Blocks until the dialog closes. The F1 branch of gFrmプリント範囲_Out closes it, which
            ' lets the lines below run.
            .ShowDialog()

        End With

        ' This is reached when the range dialog closes and ends this form. A disabled form is not
        ' closed under Mono, so it is enabled first.
        Me.Enabled = True
        Me.Close()

    End Sub
#End Region

#Region "Commandデータを設定する"
    ''' <summary>
    ''' Turns the first command-line element into a choice on radio box 2. It acts only when that
    ''' box's flag is 1. Elements 1 to 6 check that option. An empty element, a non-numeric one, 0,
    ''' or a number outside 1 to 6 check option 6.
    ''' </summary>
    Private Sub subCommand_処理()

        With gFrmプリント範囲

            If .gudtラジオボックス項目Data(C_ラジオ2).mintFlag = 1 Then

                ' VB compares an empty string as equal to Nothing. When no command line is given,
                ' Split returns one empty element, slot 1 holds "", and this branch selects option
                ' 6.
                If gudtCommandData(1).mstrConnand = Nothing Then
                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                Else

                    ' IsNumeric guards the CInt calls below, so text such as "A" selects option 6
                    ' instead of throwing.
                    If IsNumeric(gudtCommandData(1).mstrConnand) = False Then
                        .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                    Else
                        If CInt(gudtCommandData(1).mstrConnand) = 0 Then
                            .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True
                        Else

                            ' For example a command line of "3,x" puts "3" in slot 1 and checks
                            ' option 3. "9" falls to Case Else and checks option 6.
                            Select Case CInt(gudtCommandData(1).mstrConnand)
                                Case 1
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm1_Chk = True

                                Case 2
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm2_Chk = True

                                Case 3
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm3_Chk = True

                                Case 4
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm4_Chk = True

                                Case 5
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm5_Chk = True

                                Case 6
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True

                                Case Else
                                    .gudtラジオボックス項目Data(C_ラジオ2).mblnchkNm6_Chk = True

                            End Select


                        End If
                    End If

                End If

            End If

        End With

    End Sub
#End Region

#Region "Xml定義体をReadする"
    ''' <summary>
    ''' When the file exists it is deserialized and parsed. A deserialization failure shows the
    ''' fetched message and closes the form. When the file is missing, defaults are set, written to
    ''' the same path and then parsed.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        ' gstrAPL_PATH must already be set, which Load does first, or the path would be relative
        ' to the working directory.
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If File.Exists(mstrXml画面定義_File) Then

            Dim hReader As New StreamReader(mstrXml画面定義_File, Shift_JIS)

            Try

                'デシリアル化して、XMLファイルを読み込む
                mXml画面定義 = CType(serializer.Deserialize(hReader), XmlData)
                ' The reader is closed before parsing, so the file is not held open while
                ' subXml_to_項目Data runs.
                hReader.Close()

                ' A parse error inside subXml_to_項目Data, such as a record with too few elements,
                ' is also caught below because the call is inside the Try.
                subXml_to_項目Data()

            Catch ex As System.Exception

                With gobjCommDB

                    ' The message text is shown only when the lookup of message 90 succeeds;
                    ' otherwise nothing is displayed before the form closes.
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If

                End With
                hReader.Close()
                Me.Close()

            End Try

        Else
            ' Default definitions are written to disk first, so the next start finds and reads the
            ' file instead of writing it again.
            subXML_NoFile()                 'ディフォルト値の定義
            subXml_to_項目Data()           '画面項目の設定

        End If

    End Sub
#End Region

#Region "Xml定義体をReadする（ファイルが無い場合)"
    ''' <summary>
    ''' Sets every XmlData field to a default record and serializes the result to mstrXml画面定義_File.
    ''' Xml名称 is a header row naming the columns and is written but never parsed. The other records
    ''' follow the layouts that their converters expect.
    ''' </summary>
    Private Sub subXML_NoFile()

        ' Column names of the text item records. Name is element 1, Flag 2, Key 3, PosX 4, PosY 5,
        ' and so on up to Memo1 at 17 and Memo2 at 18, matching sub各項目定義変換処理.
        mXml画面定義.Xml名称 = "Dummy,Name              ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"

        ' The title record. Its Memo1 element becomes gHeaderTitle; its Flag is 1 and Home is 999.
        mXml画面定義.Xmlタイトル = "Use   ,             ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,売 掛 問 合 せ 表 示                                  ,                  ,"

        ' The store record: Flag 0001 turns the item on, InitFrom 0 and InitTo 99999 give the
        ' default range, and NnsMaxByte 5 allows five digits.
        mXml画面定義.Xml店舗 = "Use   　　,店舗コード*: ,0001,001,0220,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"

        ' Items whose Flag element is 0001 are in use. In these defaults those are the store,
        ' month, date, customer and closing-day records; the others carry 0000.
        mXml画面定義.Xml年月 = "Use       ,基準年月*:   ,0001,002,0220,0176,0002,0001,0900,00000,0002,年月                  ,000000000,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Use       ,範囲日付*:   ,0001,003,0220,0302,0005,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000099999999,0000000008,00000000,日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Notuse  ,大分類*:     ,0000,004,0220,0232,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Notuse    ,分類*:       ,0000,005,0220,0232,0000,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Notuse    ,部門*:       ,0000,006,0220,0282,0000,0001,0005,00001,0000,部門                  ,000000000,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "NotUse  ,仕入先*:     ,0000,007,0220,0252,0000,0001,0008,00001,0000,仕入先                ,000000000,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Notuse,メーカー*:   ,0000,008,0220,0382,0000,0001,0009,00001,0000,メーカー              ,000000000,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Notuse    ,商品*:       ,0000,009,0220,0332,0000,0001,0101,00001,0000,商品　　              ,000000000,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Use     ,得意先*:     ,0001,010,0220,0252,0004,0001,0022,00001,0000,得意先　              ,000000000,0000000000000,9999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Notuse  ,担当者*:   　,0000,011,0220,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Notuse  ,クラス*:   　,0000,012,0220,0432,0000,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"

        mXml画面定義.Xml委託 = "Notuse    ,委託   :     ,0000,013,0220,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"
        ' The closing-day field sits in the report slot. Its note says 00 ignores closing days and
        ' 99 means month end, and its maximum length is two. gFrmプリント範囲_TxtIn reads it from
        ' txtレポートFrom.
        mXml画面定義.Xmlレポート = "Use　 ,締日 :    　 ,0001,015,0220,0212,0003,0001,0999,00001,0002,00-締日無視 99-月末　 ,000000000,0000000000000,0000000009999,0000000002,00000001,締日を設定してください。０＝締日を見ない　？？＝締日　９９＝月末,                  ,"
        mXml画面定義.Xmlレジ = "NotUse    ,レジ番号 :   ,0000,015,0220,0480,0000,0001,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"

        ' Element 1 is "0", so both default check boxes are switched off. The remaining elements
        ' give position, size and the captions of up to six boxes.
        mXml画面定義.Xmlチェック1 = "使用禁止,0,プリント店舗  ,220,520,590,062,1,152,024,個別店舗  ,1,388,024,店舗合計  ,0,588,024,NotUse    ,0,788,024,NotUse    ,0,588,024,NotUse    ,0,588,024,box6    ,,,"
        mXml画面定義.Xmlチェック2 = "使用禁止,0,プリント店舗  ,222,400,590,062,1,152,024,個別店舗  ,1,388,024,店舗合計  ,0,588,024,NotUse    ,0,788,024,NotUse    ,0,588,024,NotUse    ,0,588,024,box6    ,,,"


        ' All three default radio boxes have flag 0. With these defaults subCommand_処理 therefore
        ' leaves radio box 2 unchanged whatever the command line holds.
        mXml画面定義.Xmlラジオ1 = "　使用禁止,0,対象項目  　  ,020,114,190,180,1,040,040,部門別    ,1,040,080,商品別    ,1,040,120,メーカー別,0,040,150,クラス別  ,0,588,024,NotUse    ,0,588,024,NotUse  ,,,"
        mXml画面定義.Xmlラジオ2 = "　使用禁止,0,対象カレンダー,020,114,190,220,1,040,040,部　門    ,1,040,080,商　品    ,1,040,120,メーカー  ,0,040,160,４半期    ,0,040,200,年　次    ,1,040,240,期間指定,,,"
        mXml画面定義.Xmlラジオ3 = "　使用禁止,0,月範囲は      ,220,480,590,062,1,152,024,カレンダー,1,338,024,締日単位  ,0,040,110,NotUse    ,0,040,150,NotUse    ,0,040,190,NotUse    ,0,060,240,NotUse  ,,,"

        ' Header records start with a "Dummy" element that the converter skips; elements 1 to 30
        ' become header names, and blank elements give blank headers.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,    ,        ,         ,        ,        ,      ,日売上,        ,        ,      ,週売上,        ,        ,      ,月売上,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,    ,        ,         ,        ,        ,      ,      ,        ,        ,      ,      ,        ,        ,      ,      ,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,商品,商品名称,売上数量,売上金額,構成比,前年比,売上数量,売上金額,構成比,前年比,売上数量,売上金額,構成比,前年比,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        ' A blank printer name means no printer is shown in the header panel.
        mXml画面定義.Xmlプリンター = ""


        ' False overwrites any existing file, so the written file holds exactly the defaults
        ' above.
        Dim sWriter As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)

        '書き込み
        serializer.Serialize(sWriter, mXml画面定義)

        sWriter.Close()

    End Sub
#End Region

#Region "Xml定義体を画面項目Dataへ格納する"
    ''' <summary>
    ''' The target slot of each record is fixed: title to item 0, then store to 1 through register
    ''' to 15, matching the C_ item constants. Check, radio and header records go to slots 1 and up.
    ''' The command line is parsed last.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        Dim strData As String()     ' 2011/09/26　*新システムリニューアル　インデックス数を１多くする。

        '文書名称

        gudt項目Data(0).mintHome = 14

        ' Split keeps empty elements, so ",," yields empty strings. Numeric fields that are blank
        ' fail when the converters assign them to numeric members.
        strData = Split(mXml画面定義.Xmlタイトル, ",")

        sub各項目定義変換処理(strData, 0)

        strData = Split(mXml画面定義.Xml店舗, ",")

        sub各項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml年月, ",")

        sub各項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml日付, ",")

        sub各項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml大分類, ",")

        sub各項目定義変換処理(strData, 4)

        strData = Split(mXml画面定義.Xml分類, ",")

        sub各項目定義変換処理(strData, 5)

        strData = Split(mXml画面定義.Xml部門, ",")

        sub各項目定義変換処理(strData, 6)

        strData = Split(mXml画面定義.Xml仕入先, ",")

        sub各項目定義変換処理(strData, 7)

        strData = Split(mXml画面定義.Xmlメーカー, ",")

        sub各項目定義変換処理(strData, 8)

        strData = Split(mXml画面定義.Xml商品, ",")

        sub各項目定義変換処理(strData, 9)

        strData = Split(mXml画面定義.Xml得意先, ",")

        sub各項目定義変換処理(strData, 10)

        strData = Split(mXml画面定義.Xml担当者, ",")

        sub各項目定義変換処理(strData, 11)

        strData = Split(mXml画面定義.Xmlクラス, ",")

        sub各項目定義変換処理(strData, 12)

        strData = Split(mXml画面定義.Xml委託, ",")

        sub各項目定義変換処理(strData, 13)

        strData = Split(mXml画面定義.Xmlレポート, ",")

        sub各項目定義変換処理(strData, 14)

        strData = Split(mXml画面定義.Xmlレジ, ",")

        sub各項目定義変換処理(strData, 15)

        strData = Split(mXml画面定義.Xmlチェック1, ",")

        subチェックボックス定義変換処理(strData, C_チェック1)

        strData = Split(mXml画面定義.Xmlチェック2, ",")
        subチェックボックス定義変換処理(strData, C_チェック2)

        strData = Split(mXml画面定義.Xmlラジオ1, ",")
        subラジオボックス定義変換処理(strData, C_ラジオ1)

        strData = Split(mXml画面定義.Xmlラジオ2, ",")
        subラジオボックス定義変換処理(strData, C_ラジオ2)

        strData = Split(mXml画面定義.Xmlラジオ3, ",")
        subラジオボックス定義変換処理(strData, C_ラジオ3)

        '帳票ヘッダー

        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")

        ' Header A goes to slot 1; B to D follow in slots 2 to 4.
        sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー1)

        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")

        sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー2)

        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")

        sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー3)

        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")

        sub帳票ヘッダー項目定義変換処理(strData, C_ヘッダー4)

        'Printer
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        'Command ヘッダー

        strData = Split(mstrCommand, ",")

        ' The command line is parsed like the records but without a marker element, so element 0
        ' is the first argument.
        subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub
#End Region

#Region "各項目設定値を変換する--Command"
    ''' <summary>
    ''' Copies at most five elements into command slots 1 to 5, element i into slot i + 1. Extra
    ''' elements are ignored and slot 0 is never written. A shorter array leaves the higher slots as
    ''' they were.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)


        Dim i As Integer

        ' For example "2,5" has upper bound 1, so only slots 1 and 2 are written.
        For i = 0 To strData.GetUpperBound(0)

            Select Case i

                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)

                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)

                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)

                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)

                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)

            End Select

        Next

    End Sub
#End Region

#Region " 各項目設定値を変換する--Title　→　gudt項目Data Setting"
    ''' <summary>
    ''' Copies elements 1 to 30 into header names 1 to 30 of slot p. A record with fewer than 31
    ''' elements throws IndexOutOfRangeException on the first missing index.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal p As Integer)

        gudt帳票ヘッダー項目Data(p).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(p).mstrHeaderNm30 = strData(30)

    End Sub

#End Region

#Region " 各項目設定値を変換する--チェックボックス  →　gudt項目Data Setting"
    ''' <summary>
    ''' Maps a 31-element check box record into slot p. Element 1 is the group flag, 2 the caption,
    ''' 3 to 6 position and size, and each following group of four is flag, X, Y and caption for
    ''' boxes 1 to 6. Numeric text such as "062" becomes 62 through VB's implicit conversion.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal p As Integer)

        gudtチェックボックス項目Data(p).mintFlag = strData(1)
        gudtチェックボックス項目Data(p).mstrGbxNm = strData(2)
        gudtチェックボックス項目Data(p).mintLocationX = strData(3)
        gudtチェックボックス項目Data(p).mintLocationY = strData(4)
        gudtチェックボックス項目Data(p).mintSizeWidth = strData(5)
        gudtチェックボックス項目Data(p).mintSizeHeight = strData(6)

        gudtチェックボックス項目Data(p).mblnchkNm1Flag = strData(7)
        gudtチェックボックス項目Data(p).mintchkNm1_X = strData(8)
        gudtチェックボックス項目Data(p).mintchkNm1_Y = strData(9)
        gudtチェックボックス項目Data(p).mstrchkNm1 = strData(10)

        gudtチェックボックス項目Data(p).mblnchkNm2Flag = strData(11)
        gudtチェックボックス項目Data(p).mintchkNm2_X = strData(12)
        gudtチェックボックス項目Data(p).mintchkNm2_Y = strData(13)
        gudtチェックボックス項目Data(p).mstrchkNm2 = strData(14)

        gudtチェックボックス項目Data(p).mblnchkNm3Flag = strData(15)
        gudtチェックボックス項目Data(p).mintchkNm3_X = strData(16)
        gudtチェックボックス項目Data(p).mintchkNm3_Y = strData(17)
        gudtチェックボックス項目Data(p).mstrchkNm3 = strData(18)

        gudtチェックボックス項目Data(p).mblnchkNm4Flag = strData(19)
        gudtチェックボックス項目Data(p).mintchkNm4_X = strData(20)
        gudtチェックボックス項目Data(p).mintchkNm4_Y = strData(21)
        gudtチェックボックス項目Data(p).mstrchkNm4 = strData(22)

        gudtチェックボックス項目Data(p).mblnchkNm5Flag = strData(23)
        gudtチェックボックス項目Data(p).mintchkNm5_X = strData(24)
        gudtチェックボックス項目Data(p).mintchkNm5_Y = strData(25)
        gudtチェックボックス項目Data(p).mstrchkNm5 = strData(26)

        gudtチェックボックス項目Data(p).mblnchkNm6Flag = strData(27)
        gudtチェックボックス項目Data(p).mintchkNm6_X = strData(28)
        gudtチェックボックス項目Data(p).mintchkNm6_Y = strData(29)
        gudtチェックボックス項目Data(p).mstrchkNm6 = strData(30)

    End Sub
#End Region

#Region " 各項目設定値を変換する--ラジオボックス  →　gudt項目Data Setting"
    ''' <summary>
    ''' Uses the same element layout as the check box converter but fills the radio box table. The
    ''' per-option checked state, such as mblnchkNm6_Chk, is not set here; subCommand_処理 sets it.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal p As Integer)

        gudtラジオボックス項目Data(p).mintFlag = strData(1)
        gudtラジオボックス項目Data(p).mstrGbxNm = strData(2)
        gudtラジオボックス項目Data(p).mintLocationX = strData(3)
        gudtラジオボックス項目Data(p).mintLocationY = strData(4)
        gudtラジオボックス項目Data(p).mintSizeWidth = strData(5)
        gudtラジオボックス項目Data(p).mintSizeHeight = strData(6)

        gudtラジオボックス項目Data(p).mblnchkNm1Flag = strData(7)
        gudtラジオボックス項目Data(p).mintchkNm1_X = strData(8)
        gudtラジオボックス項目Data(p).mintchkNm1_Y = strData(9)
        gudtラジオボックス項目Data(p).mstrchkNm1 = strData(10)

        gudtラジオボックス項目Data(p).mblnchkNm2Flag = strData(11)
        gudtラジオボックス項目Data(p).mintchkNm2_X = strData(12)
        gudtラジオボックス項目Data(p).mintchkNm2_Y = strData(13)
        gudtラジオボックス項目Data(p).mstrchkNm2 = strData(14)

        gudtラジオボックス項目Data(p).mblnchkNm3Flag = strData(15)
        gudtラジオボックス項目Data(p).mintchkNm3_X = strData(16)
        gudtラジオボックス項目Data(p).mintchkNm3_Y = strData(17)
        gudtラジオボックス項目Data(p).mstrchkNm3 = strData(18)

        gudtラジオボックス項目Data(p).mblnchkNm4Flag = strData(19)
        gudtラジオボックス項目Data(p).mintchkNm4_X = strData(20)
        gudtラジオボックス項目Data(p).mintchkNm4_Y = strData(21)
        gudtラジオボックス項目Data(p).mstrchkNm4 = strData(22)

        gudtラジオボックス項目Data(p).mblnchkNm5Flag = strData(23)
        gudtラジオボックス項目Data(p).mintchkNm5_X = strData(24)
        gudtラジオボックス項目Data(p).mintchkNm5_Y = strData(25)
        gudtラジオボックス項目Data(p).mstrchkNm5 = strData(26)

        gudtラジオボックス項目Data(p).mblnchkNm6Flag = strData(27)
        gudtラジオボックス項目Data(p).mintchkNm6_X = strData(28)
        gudtラジオボックス項目Data(p).mintchkNm6_Y = strData(29)
        gudtラジオボックス項目Data(p).mstrchkNm6 = strData(30)

    End Sub
#End Region

#Region " 各項目設定値を変換する--TextBox　→　gudt項目Data Setting"
    ''' <summary>
    ''' Maps a text item record into slot p using element positions 1 to 18 as named by the Xml名称
    ''' header row. Zero-padded text converts by value, so "0001" gives 1 and "0000000099999" gives
    ''' 99999.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal p As Integer)

        gudt項目Data(p).mstrName = strData(1)
        gudt項目Data(p).mintFlag = strData(2)
        gudt項目Data(p).mintKey = strData(3)
        gudt項目Data(p).mintPosX = strData(4)
        gudt項目Data(p).mintPosY = strData(5)
        gudt項目Data(p).mintIndex = strData(6)
        gudt項目Data(p).mintTabStop = strData(7)
        gudt項目Data(p).mintHome = strData(8)
        gudt項目Data(p).mintOrder = strData(9)
        gudt項目Data(p).mintNoteFlag = strData(10)
        gudt項目Data(p).mstrNoteContents = strData(11)
        gudt項目Data(p).mintToTxtFlag = strData(12)
        ' InitFrom and InitTo carry the default range of the field, such as 0 to 99999 for the
        ' store.
        gudt項目Data(p).mlngInitFrom = strData(13)
        gudt項目Data(p).mlngInitTo = strData(14)
        gudt項目Data(p).mintNnsMaxByte = strData(15)
        gudt項目Data(p).mintCopyFlag = strData(16)
        gudt項目Data(p).mstrMemo1 = strData(17)
        gudt項目Data(p).mstrMemo2 = strData(18)

    End Sub
#End Region

#Region "店舗名称を取得する"
    ''' <summary>
    ''' Looks up a store name through the range dialog. The dialog's store item flag is forced to 1
    ''' for the call and afterwards set back to the flag from the global definitions, so the lookup
    ''' runs even when the store item is switched off.
    ''' </summary>
    Public Function FncTenpo_Nm_Get(ByVal intCd As Integer) As String

        Dim strTenpo_Nm As String
        strTenpo_Nm = ""

        With gFrmプリント範囲

            .gudt項目Data(C_店舗).mintFlag = 1
            strTenpo_Nm = .fncTenpo_Nm_Get(intCd)
            .gudt項目Data(C_店舗).mintFlag = gudt項目Data(C_店舗).mintFlag

        End With

        Return strTenpo_Nm

    End Function
#End Region

#Region " フォームイベント定義 "

    ''' <summary>
    ''' Asks for a file through pfcCSV_Write_Main and acts on the status it leaves. Status 0 writes
    ''' the header and the rows; on success the chosen folder is remembered in
    ''' gstrIniCSV_WRITE_PATHLast, which FormClosed copies back into the settings. Other statuses
    ''' only show their messages.
    ''' </summary>
    Private Sub subＣＳＶ書出処理()
        '------------------------------------------------------------------------------------------------------
        '   機能：ＣＳＶ書出処理
        '   備考：
        '------------------------------------------------------------------------------------------------------

        Dim strFILE_NAME As String
        Dim intFileSTATUS As Integer

        With gobjCommDB
            ' Message 26 is shown before the file dialog opens.
            If .FncGET_MSG(26, 26) Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1

            End If
        End With

        gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        ' Only full-width spaces are removed here, so half-width spaces in the title remain in the
        ' dialog title and file name.
        gobjCommDB.mstrCSV_Write_Title = (Replace(gHeaderTitle, "　", "") & "ＣＳＶ書出し")

        ' A setting of 1 starts the file dialog in the last folder written to; any other value
        ' uses the fixed CSV folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        ' For example a title "売 掛 問 合 せ 表 示" keeps its half-width spaces and becomes that title,
        ' "_", gstrPGMID and ".csv".
        gobjCommDB.mstrCSV_Write_Name = (Replace(gHeaderTitle, "　", "") & "_" & gstrPGMID & ".csv")
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        ' pfcCSV_Write_Main leaves the chosen file name and a status in mstrCSV_Write_File_Name
        ' and mintCSV_Write_Status, read just below.
        gobjCommDB.pfcCSV_Write_Main()

        strFILE_NAME = gobjCommDB.mstrCSV_Write_File_Name
        intFileSTATUS = gobjCommDB.mintCSV_Write_Status

        ' Status 0 means a file was chosen. Statuses 1 and 2 are other outcomes, each with its own
        ' message.
        If intFileSTATUS = 0 Then

            ' The header and title lines are written before any data row, and a failure in either
            ' stops before rows are attempted.
            If fncCSV_Write_Head() = True Then

                If fncCSV_Write_Item() = True Then

                    With gobjCommDB
                        If .FncGET_MSG(27, 27) Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1

                        End If
                    End With

                    gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)
                    ' The folder is remembered only after both header and rows were written.
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path

                End If

            End If


        ElseIf intFileSTATUS = 1 Then

            With gobjCommDB
                If .FncGET_MSG(21, 21) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1

                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        ElseIf intFileSTATUS = 2 Then

            With gobjCommDB
                If .FncGET_MSG(22, 22) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1

                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        Else

            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1

                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)


        End If


    End Sub

    ''' <summary>
    ''' Writes a first line of title and program id in brackets, ending with a newline, then the
    ''' column title row. The second argument is False for this first write and True for the column
    ''' row. Returns True only when both writes succeed; a failed first write shows message 20.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean
        '------------------------------------------------------------------------------------------------------
        '   機能：ＣＳＶ書出し
        '   備考：ＣＳＶタイトル書き込み
        '------------------------------------------------------------------------------------------------------

        Dim buf As String

        ' For example gstrPGMID "MT0908" and the default title give the title with half-width
        ' spaces kept, followed by "(MT0908)" and a line break.
        buf = (Replace(gHeaderTitle, "　", "") & "(" & gstrPGMID & ")" & ControlChars.NewLine)

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, buf) = True Then

            If fncCSV_Write_Title() Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            fncCSV_Write_Head = False

        End If

    End Function

#End Region

    ''' <summary>
    ''' Writes one line of 19 column names. Returns True when the write succeeds; otherwise shows
    ''' message 20 and returns False.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean

        Dim strTitleB As String

        ' The names are joined in three pieces. Each piece except the last ends with a comma so
        ' the columns stay separated.
        strTitleB = "店舗,店舗名称,伝票日付,時刻,Reg,伝票番号,区分,"
        strTitleB &= "行,商品コード,仕入先,部門,名　称,"
        strTitleB &= "数量,原単価,売単価,値引,売上合計,税抜売上,原価合計"

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strTitleB) = True Then
            Return True

        Else

            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            fncCSV_Write_Title = False

        End If

    End Function

    Private Function fncCSV_Write_Item() As Boolean
        '------------------------------------------------------------------------------------------------------
        '   機能：ヘッダーーデータのを抽出しＣＳＶ出力処理
        '   引数：
        '------------------------------------------------------------------------------------------------------

        Return False

    End Function

    ''' <summary>
    ''' Called once from Load. Clear removes only rows, and adding columns to a table that already
    ''' has them would throw on the duplicate names. The five key columns must be added in the same
    ''' order as the values that subRowData_Syori passes to Rows.Find.
    ''' </summary>
    Private Sub subMainDataTable_Set()

        gdtbMain.Clear()

        ' Holds the key columns SDATE, TENPO, REGNO, DENP and KUBN, in that order.
        Dim pcols(4) As DataColumn

        pcols(0) = gdtbMain.Columns.Add("SDATE", GetType(Integer))          '日付--------SDATE
        gdtbMain.Columns("SDATE").DefaultValue = 0

        pcols(1) = gdtbMain.Columns.Add("TENPO", GetType(Integer))          '店舗--------TENPO
        gdtbMain.Columns("TENPO").DefaultValue = 0

        pcols(2) = gdtbMain.Columns.Add("REGNO", GetType(Integer))        'レジ------REGNO
        gdtbMain.Columns("REGNO").DefaultValue = 0

        pcols(3) = gdtbMain.Columns.Add("DENP", GetType(Integer))       '伝票------DENP
        gdtbMain.Columns("DENP").DefaultValue = 0

        pcols(4) = gdtbMain.Columns.Add("KUBN", GetType(Long))       '区分------KUBN
        gdtbMain.Columns("KUBN").DefaultValue = 0

        ' The key makes every combination of date, store, register, slip and category unique,
        ' which is why subRowData_Syori merges lines with the same key into one row.
        gdtbMain.PrimaryKey = pcols

        ' The columns after the key are data only. Their default values let NewRow produce rows
        ' with zero amounts and empty texts.
        gdtbMain.Columns.Add("KUBNNM", GetType(String))          '区分名--------KUBNNM
        gdtbMain.Columns("KUBNNM").DefaultValue = ""

        gdtbMain.Columns.Add("URI", GetType(Long))          '売上合計--------URI
        gdtbMain.Columns("URI").DefaultValue = 0

        gdtbMain.Columns.Add("HENPIN", GetType(Long))          '返品--------HENPIN
        gdtbMain.Columns("HENPIN").DefaultValue = 0

        gdtbMain.Columns.Add("NYUKIN", GetType(Long))          '入金----NYUKIN

        gdtbMain.Columns("NYUKIN").DefaultValue = 0

        gdtbMain.Columns.Add("ZAN", GetType(Long))          '残高----------ZAN

        gdtbMain.Columns("ZAN").DefaultValue = 0

        gdtbMain.Columns.Add("BIKO", GetType(String))          '備考

        gdtbMain.Columns("BIKO").DefaultValue = ""

        ' MEISAI is filled with "詳細" for categories below 3 by subMain_Update; other rows keep the
        ' empty default.
        gdtbMain.Columns.Add("MEISAI", GetType(String))        '明細

        gdtbMain.Columns("MEISAI").DefaultValue = ""

    End Sub

#Region " 伝票明細データを取得する  "
    ''' <summary>
    ''' Walks the first output table of the slip fetch in its returned order and hands each row with
    ''' a non-zero GDKUBN to subRowData_Syori. That order matters because the running balance is
    ''' built row by row.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori()

        Dim drowData1 As DataRow

        Dim intI As Integer
        Dim pCount As Integer

        With gFrm買掛売掛明細

            pCount = .gudtOutTable_1.Rows.Count

            For intI = 0 To pCount - 1

                drowData1 = .gudtOutTable_1.Rows(intI)

                ' Rows whose GDKUBN is 0 add nothing to gdtbMain and do not move the running
                ' balance.
                If CInt(drowData1("GDKUBN")) <> 0 Then
                    subRowData_Syori(drowData1)
                End If
            Next

        End With

    End Sub
#End Region

#Region " レコードデータを処理する "
    ''' <summary>
    ''' Copies one fetched line into gItemData, advances the running balance, then either creates a
    ''' gdtbMain row or adds to the row with the same key. The balance relies on sub前残取得処理_1 having
    ''' seeded gItemData.decZan_E earlier in the same run.
    ''' </summary>
    Private Sub subRowData_Syori(ByVal DRow As DataRow)

        '------------------------------------------------------------------------------------------------------
        '　機能：明細データからgdtbMainへ取込処理
        '　引数：
        '　備考：
        '------------------------------------------------------------------------------------------------------

        '---------------------------------------------------------pcolsを初期化する

        Dim pcols(4) As Object

        ' The values are assigned through VB's implicit conversions from the row's Object values;
        ' a DBNull in any of these columns throws.
        gItemData.intDate = DRow("GDATE")               '日付
        gItemData.intTenpo = DRow("GTENPO")               '店舗
        gItemData.intREGNO = DRow("GREGNO")             'レジ
        gItemData.intDENP = DRow("GDENP")               '伝票

        ' For header category 30 the detail category GDKUBN is used as KUBN, so each such line can
        ' fall into a category from 30 to 39 with its own name. Other lines keep GKUBN, such as 1
        ' or 2.
        If CInt(DRow("GKUBN")) = 30 Then
            gItemData.intKubn = CInt(DRow("GDKUBN"))               '区分
        Else
            gItemData.intKubn = CInt(DRow("GKUBN"))             '区分

        End If


        ' CDec and CStr throw on DBNull, so these four columns are expected to be filled on every
        ' row that reaches here.
        gItemData.decUri = CDec(DRow("U_MEISAI_URI"))
        gItemData.decHenpin = CDec(DRow("U_MEISAI_HENPIN"))
        gItemData.decNyukin = CDec(DRow("U_MEISAI_NYUKIN"))
        gItemData.strBiko = CStr(DRow("U_MEISAI_BIKOU"))

        ' Balance after the line = previous balance + sales + returns - receipts. For example
        ' 10,000 + 5,000 + (-1,000) - 3,000 gives 11,000. Returns are added, so their amounts
        ' reduce the balance only when stored as negative values.
        gItemData.decZan_E = gItemData.decZan_E + (gItemData.decUri + gItemData.decHenpin - gItemData.decNyukin)

        pcols(0) = gItemData.intDate
        pcols(1) = gItemData.intTenpo
        pcols(2) = gItemData.intREGNO
        pcols(3) = gItemData.intDENP
        pcols(4) = gItemData.intKubn

        Dim drowFind As DataRow

        ' The values are in key-column order, so Find matches a row only when all five agree.
        drowFind = gdtbMain.Rows.Find(pcols)

        ' A new key gets a fresh row; an existing key has its amounts added to.
        If drowFind Is Nothing Then
            subMain_Insert()

        Else
            subMain_Update(drowFind)

        End If

    End Sub
#End Region

#Region " gdtbMainへ新規レコードを作成する "
    ''' <summary>
    ''' Builds a row holding the current key with zero amounts, lets subMain_Update fill it exactly
    ''' as it would an existing row, and only then adds it to gdtbMain.
    ''' </summary>
    Private Sub subMain_Insert()
        '------------------------------------------------------------------------------------------------------
        '　機能：gdtbMainへ新規レコードを作成する
        '　引数：
        '　備考：
        '------------------------------------------------------------------------------------------------------

        Dim drownew As DataRow

        ' NewRow gives a row with the table's columns that is not yet part of Rows, so Find cannot
        ' see it until it is added.
        drownew = gdtbMain.NewRow()
        drownew("SDATE") = gItemData.intDate
        drownew("TENPO") = gItemData.intTenpo
        drownew("REGNO") = gItemData.intREGNO
        drownew("DENP") = gItemData.intDENP
        drownew("KUBN") = gItemData.intKubn
        drownew("KUBNNM") = ""
        drownew("URI") = 0
        drownew("HENPIN") = 0
        drownew("NYUKIN") = 0
        drownew("ZAN") = 0
        drownew("BIKO") = ""

        ' Updating before adding means a new row and a merged row get their amounts in the same
        ' way.
        subMain_Update(drownew)

        ' Adding throws ConstraintException if a row with the same key already exists;
        ' subRowData_Syori calls this only after Find returned nothing.
        gdtbMain.Rows.Add(drownew)

    End Sub

#End Region

#Region "gdtbMainレコードを追記、修正する"
    ''' <summary>
    ''' Adds the current line's sales, returns and receipts to the row's totals. It sets ZAN to the
    ''' running balance after this line and BIKO to this line's remark. When several lines share a
    ''' key, the row keeps the last line's balance and remark.
    ''' </summary>
    Private Sub subMain_Update(ByVal rowFind As DataRow)
        '------------------------------------------------------------------------------------------------------
        '　機能：gdtbMainレコードを追記、修正する
        '　引数：
        '　備考：
        '------------------------------------------------------------------------------------------------------

        Dim decWork As Decimal
        Dim strWork As String


        '区分名
        strWork = Fnc区分名称(gItemData.intKubn)
        ' The category name is looked up again for each merged line; it depends only on the key's
        ' category, so the result is the same each time.
        rowFind("KUBNNM") = strWork


        ' For example a row holding URI 2,000 that receives a line of 500 ends with 2,500.
        decWork = CDec(rowFind("URI")) + gItemData.decUri
        rowFind("URI") = decWork


        decWork = CDec(rowFind("HENPIN")) + gItemData.decHenpin
        rowFind("HENPIN") = decWork

        decWork = CDec(rowFind("NYUKIN")) + gItemData.decNyukin
        rowFind("NYUKIN") = decWork

        ' ZAN is overwritten, not summed, because decZan_E already includes every earlier line.
        rowFind("ZAN") = gItemData.decZan_E

        rowFind("BIKO") = gItemData.strBiko

        ' Categories 1 and 2 are marked with "詳細"; category 30 to 39 rows keep MEISAI empty.
        If gItemData.intKubn < 3 Then
            rowFind("MEISAI") = "詳細"

        End If

    End Sub
#End Region

#Region "区分名を取得する"
    ''' <summary>
    ''' Returns the name shown for a category. 1 and 2 have fixed names, 30 to 39 are read from the
    ''' other-name table under main 2 with the category as the sub key, and any other value gives an
    ''' empty string.
    ''' </summary>
    Private Function Fnc区分名称(ByVal intKUBN As Integer) As String

        Fnc区分名称 = ""

        Select Case intKUBN

            Case 1
                Fnc区分名称 = "掛売上"

            Case 2
                Fnc区分名称 = "掛返品"

            ' For example category 33 looks up main 2, sub 33 for the company and returns whatever
            ' name fncSname_Check left in mstrSname_Name.
            Case 30 To 39
                With gobjSname
                    .mintKaisya = gintIni会社
                    .mintMain = 2
                    .mlngSub = intKUBN
                    .fncSname_Check()

                    Fnc区分名称 = .mstrSname_Name

                End With

        End Select

    End Function
#End Region

#Region " 処理イベント定義 "
    ''' <summary>
    ''' Runs when the range dialog has been shown. With the store flag at 1 the store range is fixed
    ''' to the terminal's store. The From box shows it with its name, and the To box and its labels
    ''' are hidden and disabled, so only that store can be queried.
    ''' </summary>
    Private Sub gFrmプリント範囲_ShownGo()
        '------------------------------------------------------------------------------------------------------
        '   機能：処理毎の追加処理
        '   引数：各処理呼出し元の処理名
        '   備考：
        '------------------------------------------------------------------------------------------------------

        With gFrmプリント範囲

            ' With the flag at 0 the store fields keep the state set by the dialog itself.
            If gintParTenpoFlag = 1 Then

                ' Both ends get the same store, so the range the fetch builds from them covers
                ' just that store.
                .txt店舗From.Text = gintIni店舗
                .txt店舗To.Text = gintIni店舗

                .lbl店舗NmFrom.Text = FncTenpo_Nm_Get(gintIni店舗)
                .lbl店舗NmTo.Text = ""

                .txt店舗From.Enabled = False
                .txt店舗To.Enabled = False

                .lbl店舗.Enabled = True
                .lbl店舗NmFrom.Enabled = True
                .lbl店舗NmTo.Enabled = False
                .lbl店舗から.Enabled = False

                .cbo店舗From.Enabled = False
                .cbo店舗To.Enabled = False

                .txt店舗From.Visible = True
                .txt店舗To.Visible = False
                .lbl店舗.Visible = True
                .lbl店舗NmFrom.Visible = True
                .lbl店舗NmTo.Visible = False
                .lbl店舗から.Visible = False

                .cbo店舗From.Visible = True
                .cbo店舗To.Visible = False


            End If


        End With

    End Sub

    ''' <summary>
    ''' Dispatches a function-key number from either dialog. The progress bar and message line are
    ''' cleared first, and mblnChk_Cancel is cleared after every key.
    ''' </summary>
    Public Sub gFrmプリント範囲_Out(ByVal e As Integer)
        '------------------------------------------------------------------------------------------------------
        '   機能：処理選択sub
        '   引数：e　　　：　ファンクション番号
        '   備考：
        '------------------------------------------------------------------------------------------------------

        Dim FrmMsgPrint As New mFrmRptPrint
        Dim FrmPrintSetting As FrmMT0908_設定

        With gFrmプリント範囲

            ' Resetting the progress bar value to 0 removes any progress left by an earlier query.
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(C_Disp_Pbar)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(C_Disp_Msg)

            Select Case e
                ' The settings dialog is modal. The key panel is redrawn after it closes.
                Case C_F設定
                    FrmPrintSetting = New FrmMT0908_設定
                    FrmPrintSetting.ShowDialog()
                    FrmPrintSetting = Nothing

                    .CntFP.cntsubFP_Disp(C_Disp_Fkey)

                ' mbln終了 is set first so that the focus changes caused by closing raise no field
                ' checks. Closing the range dialog ends its ShowDialog in mFrmMT0908_Shown, which
                ' then closes this form as well.
                Case C_F終了
                    ' The staff code may have been changed in the dialog, and it is copied back so
                    ' FormClosed stores the current value.
                    mbln終了 = True
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()

                ' Captures the active window to ScreenImage.bmp, then opens the print form with
                ' mode 1.
                Case C_F印刷
                    subScreenImage_Get()
                    gintPrintType = 1
                    FrmMsgPrint.ShowDialog()
                    FrmMsgPrint = Nothing

                ' Mode 2 prints directly. Messages 24 and 25 are shown on the inquiry form's panel
                ' before and after printing, and Refresh makes each visible at once.
                Case C_F即印刷
                    With gobjCommDB
                        If .FncGET_MSG(24, 24) = True Then
                            Frm問合せ.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With

                    Frm問合せ.CntFP.cntsubFP_Disp(C_Disp_Msg)
                    Frm問合せ.CntFP.Refresh()
                    subScreenImage_Get()
                    gintPrintType = 2
                    FrmMsgPrint.ShowDialog()
                    FrmMsgPrint = Nothing


                    With gobjCommDB
                        If .FncGET_MSG(25, 25) = True Then
                            Frm問合せ.CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With

                    Frm問合せ.CntFP.cntsubFP_Disp(C_Disp_Msg)
                    Frm問合せ.CntFP.Refresh()

                ' The PDF file dialog runs first. The print form opens with mode 3 only when it
                ' returns status 0, meaning a file was chosen.
                Case C_FＰＤＦ

                    subScreenImage_Get()

                    Dim ret As Integer
                    ret = fncPDFFile_Out()           ''3/4保留
                    If ret = 0 Then
                        gintPrintType = 3
                        FrmMsgPrint.ShowDialog()
                        FrmMsgPrint = Nothing
                    End If

                ' The query runs only when the customer checks pass. sub問合せ実行処理 fills gdtbMain and
                ' sub問合せ実行 shows it; the key panel is redrawn after the grid closes.
                Case C_F実行

                    '対象データの取得・・・ 2011/09/22　*新システムリニューアル　

                    If fnc実行条件チェック() = True Then

                        ' This fetch must come before sub問合せ実行, which binds gdtbMain to the grid
                        ' and totals it.
                        sub問合せ実行処理()
                        sub問合せ実行()

                        .CntFP.cntsubFP_Disp(C_Disp_Fkey)

                    End If

                ' With the store locked, F3 puts the terminal's store back into both store fields;
                ' otherwise nothing is reset here.
                Case C_F中止
                    If gintParTenpoFlag = 1 Then
                        .txt店舗From.Text = gintIni店舗
                        .txt店舗To.Text = gintIni店舗

                        .lbl店舗NmFrom.Text = FncTenpo_Nm_Get(gintIni店舗)
                        .lbl店舗NmTo.Text = ""
                    End If

            End Select

            ' Cleared after every key so an earlier rejected field does not block the next action.
            .mblnChk_Cancel = False

        End With

    End Sub

    ''' <summary>
    ''' Only leaving the customer From field is checked. The customer must exist, and when a closing
    ''' day is entered it must be one of that customer's closing days. On a match the date range is
    ''' filled from it. A failure shows a message, sets mblnChk_Cancel and returns focus to the
    ''' customer field.
    ''' </summary>
    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        '------------------------------------------------------------------------------------------------------
        '   機能：項目移動時のチェック
        '   引数：e　　　：　カーソル移動元項目番号
        '   備考：
        '------------------------------------------------------------------------------------------------------

        If mbln終了 = True Then

        Else

            ' Every other field number falls through without checks.
            Select Case e

                Case C_得意先F
                    With gFrmプリント範囲
                        .CntFP.mcntFPstrMsg = ""
                        .CntFP.cntsubFP_Disp(C_Disp_Msg)

                        Dim intPos As Integer

                        gobjKmf.mintKaisya = gintIni会社
                        ' The customer field must hold numeric text here; CLng throws on blank or
                        ' non-numeric input.
                        gobjKmf.mlngCd = CLng(.txt得意先From.Text)
                        ' The code and the company are set on gobjKmf just above, and
                        ' fncKmf_Check2 reads them.
                        If gobjKmf.fncKmf_Check2() = False Then
                            If gobjCommDB.FncGET_MSG(122, 86) = True Then
                                .CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1 & " " & gobjCommDB.mstrMsg_2
                            End If
                            .CntFP.cntsubFP_Disp(C_Disp_Msg)
                            .mblnChk_Cancel = True
                            .txt得意先From.Focus()
                            Exit Select
                        Else
                            ' A closing day of 0 skips the closing-day check, leaving the date
                            ' range as entered.
                            If CLng(.txtレポートFrom.Text) <> 0 Then
                                gobjKmf.sub顧客_Clear_All()
                                gobjKmf.mudtKMF(0).mintKAISYA = gintIni会社
                                gobjKmf.mudtKMF(0).mlngCD = CLng(.txt得意先From.Text)
                                ' The customer record is cleared and keyed before the check. The
                                ' returned position selects which of the customer's closing days
                                ' matched, and 0 means none did.
                                intPos = gobjKmf.Fnc締日のチェック(CInt(.txtレポートFrom.Text))
                                ' For example closing day 15 for a customer whose closing days are
                                ' 10 and 20 returns 0 and is rejected.
                                If intPos = 0 Then
                                    If gobjCommDB.FncGET_MSG(122, 71) = True Then
                                        .CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1 & " " & gobjCommDB.mstrMsg_2
                                    End If
                                    .CntFP.cntsubFP_Disp(C_Disp_Msg)
                                    .mblnChk_Cancel = True
                                    .txt得意先From.Focus()
                                    Exit Select
                                Else

                                    ''締日がある場合？？？「期間指定保留」
                                    ''前月締日　-> 期間Fromより、当月末日　-> 期間To日
                                    sub範囲日付を取得する(intPos)

                                    Exit Select

                                End If
                            Else
                                Exit Select
                            End If
                        End If
                    End With

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Fills the date range from the customer's closing days, taking slot intNo as the current
    ''' closing day and the slot before it as the previous one. Dates are built as YYYYMMDD numbers
    ''' formatted as "0000/00/00", so a month YYYY/MM with closing day 20 gives an end date of
    ''' YYYY/MM/20.
    ''' </summary>
    Private Sub sub範囲日付を取得する(ByVal intNo As Integer)

        Dim dtmS_Date As DateTime
        Dim intDD As Integer
        Dim intSime_Date As Integer
        Dim intI As Integer

        ' A month entered as YYYY/MM becomes YYYYMM00, so adding a day number gives YYYYMMDD.
        intSime_Date = CInt(Replace(gFrmプリント範囲.txt年月From.Text, "/", "")) * 100
        ' Day 1 of the entered month. It is used for days-in-month and, when stepping back, for
        ' the previous month.
        dtmS_Date = Format(CInt(Replace(gFrmプリント範囲.txt年月From.Text, "/", "")) * 100 + 1, "0000/00/00")

        '当月締日

        If gobjKmf.mintSime_date(intNo) = 99 Then

            ' 99 means month end, so the actual number of days in the month is added; a 30-day
            ' month gives day 30.
            intDD = DateTime.DaysInMonth(dtmS_Date.Year, dtmS_Date.Month)

            gFrmプリント範囲.txt日付To.Text = Format(intSime_Date + intDD, "0000/00/00")

        Else
            ' Any other value is taken as the day itself. Closing day 20 gives YYYY/MM/20.
            gFrmプリント範囲.txt日付To.Text = Format(intSime_Date + gobjKmf.mintSime_date(intNo), "0000/00/00")

        End If

        '前月締日

        If intNo > 1 Then
            ' The previous slot in the same month gives the start. For example closing days 10 and
            ' 20 with intNo 2 give a start of YYYY/MM/11, the day after the 10th.
            intNo = intNo - 1

            If gobjKmf.mintSime_date(intNo) = 99 Then

                intDD = DateTime.DaysInMonth(dtmS_Date.Year, dtmS_Date.Month)

                gFrmプリント範囲.txt日付From.Text = Format(intSime_Date + intDD, "0000/00/00")

            Else
                ' One day is added because the period starts the day after the previous closing
                ' day.
                gFrmプリント範囲.txt日付From.Text = Format(intSime_Date + gobjKmf.mintSime_date(intNo) + 1, "0000/00/00")

            End If

        Else

            ' For the first slot the previous closing day lies in the previous month. The highest
            ' slot from 4 down to 1 that holds a non-zero day is taken as that previous closing
            ' day.
            For intI = 4 To 1 Step -1

                If gobjKmf.mintSime_date(intI) <> 0 Then

                    intNo = intI
                    ' Steps back from day 1 of the entered month to day 1 of the previous month.
                    dtmS_Date = dtmS_Date.AddMonths(-1)

                    If gobjKmf.mintSime_date(intNo) = 99 Then

                        intDD = DateTime.DaysInMonth(dtmS_Date.Year, dtmS_Date.Month)

                        ' With month end, adding that month's day count to its first day lands on
                        ' day 1 of the entered month, the day after the previous month's last day.
                        gFrmプリント範囲.txt日付From.Text = Format(dtmS_Date.AddDays(intDD), "yyyy/MM/dd")

                    Else

                        ' Adding the closing day to day 1 gives the day after it. For example 20
                        ' gives day 21 of the previous month.
                        gFrmプリント範囲.txt日付From.Text = Format(dtmS_Date.AddDays(gobjKmf.mintSime_date(intNo)), "yyyy/MM/dd")

                    End If

                    Exit For

                End If

            Next


        End If

    End Sub

    ''' <summary>
    ''' Returns True unless one of four checks fails, each showing its message on the panel. The
    ''' customer must be non-zero. The customer record's KAKFLG must not be 1. Its UOYACD must be 0;
    ''' a non-zero value is shown with the message. The dialog's mblnERR_On must be False.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
        '------------------------------------------------------------------------------------------------------
        '   機能：実行条件チェック
        '   引数： 
        '　備考：  
        '------------------------------------------------------------------------------------------------------

        fnc実行条件チェック = True

        Dim Work As String

        With gFrmプリント範囲

            ' glngKyaku is set before any check, so it holds the entered code even when the check
            ' fails.
            glngKyaku = CLng(.txt得意先From.Text)

            Work = Replace(.lbl得意先.Text, "*", "")

            ' Customer 0 is rejected before any lookup.
            If CLng(.txt得意先From.Text) = 0 Then
                With gobjCommDB
                    If .FncGET_MSG(60, 60) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = Work.TrimEnd & .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(C_Disp_Msg)

                Return False

            Else
                '　入力チェック
                With gobjKmf

                    ' The code is first resolved through fncGetByCCD, and the mlngCD it returns
                    ' replaces the entered code. The full record is then read by that code.
                    .mintKaisya = gintIni会社
                    .sub顧客_Clear_All()
                    .fncGetByCCD(glngKyaku)
                    ' The resolved code becomes glngKyaku, which the fetch conditions and the grid
                    ' form use afterwards.
                    glngKyaku = .mudtKMF(0).mlngCD

                    gobjKmf.sub顧客_Clear_All()
                    gobjKmf.mudtKMF(0).mintKAISYA = gintIni会社
                    gobjKmf.mudtKMF(0).mlngCD = glngKyaku
                    gobjKmf.fnc顧客_get()

                End With

                ' The field label, without its asterisk, prefixes the message, so the user sees
                ' which field was rejected.
                If gobjKmf.mudtKMF(0).mintKAKFLG = 1 Then

                    With gobjCommDB
                        If .FncGET_MSG(72, 72) Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = Work.TrimEnd & .mstrMsg_1
                        End If
                    End With


                    .CntFP.cntsubFP_Disp(C_Disp_Msg)

                    Return False

                End If

                ' The non-zero code is formatted without grouping, so 1234 appears as "1234 : "
                ' before the message.
                If gobjKmf.mudtKMF(0).mlngUOYACD <> 0 Then

                    With gobjCommDB
                        If .FncGET_MSG(73, 73) Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = Format(gobjKmf.mudtKMF(0).mlngUOYACD, "############0") & " : " & .mstrMsg_1
                        End If
                    End With

                    .CntFP.cntsubFP_Disp(C_Disp_Msg)

                    Return False

                Else
                    ' The error flag is read from the range dialog, so errors recorded by its own
                    ' field checks also stop the query.
                    If .mblnERR_On = True Then
                        With gobjCommDB
                            If .FncGET_MSG(17, 17) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        .CntFP.cntsubFP_Disp(C_Disp_Msg)
                        Return False
                    End If
                End If

            End If

        End With

    End Function

#End Region

#Region "Screenイメージの取得"
    ''' <summary>
    ''' Sends Alt+Print Screen so the active window is copied to the clipboard as a bitmap. That
    ''' bitmap is saved for the print form.
    ''' </summary>
    Private Sub subScreenImage_Get()

        '           Windowsクリップボードへイメージをコピー
        SendKeys.SendWait("%{PRTSC}")

        Dim data As IDataObject = Clipboard.GetDataObject()

        ' With no bitmap on the clipboard nothing is saved, and any earlier ScreenImage.bmp stays.
        ' Under Mono an empty clipboard gives Nothing.
        If data IsNot Nothing AndAlso data.GetDataPresent(DataFormats.Bitmap) Then

            'クリップボードにセットされているビットマップを取得
            Dim bp As Bitmap = CType(data.GetData(DataFormats.Bitmap), Bitmap)

            ' gintSYS_TYPE 0 saves into the working directory; any other value saves under
            ' LOCALUSER followed by the user's id. Both paths are relative to the working
            ' directory.
            If gobjCommDB.gintSYS_TYPE = 0 Then
                bp.Save("ScreenImage.bmp", System.Drawing.Imaging.ImageFormat.Bmp)

            Else
                bp.Save("LOCALUSER\" & gobjCommDB.gstrUSER_ID & "\ScreenImage.bmp", System.Drawing.Imaging.ImageFormat.Bmp)

            End If


        End If

    End Sub
#End Region

#Region "問合せグリッド表示"
    ''' <summary>
    ''' Copies the query conditions into the inquiry form, reads the customer's address and closing
    ''' days, writes a log line, binds gdtbMain to the grid, computes the totals and shows the form
    ''' modally. gdtbMain must already hold the sorted rows from sub問合せ実行処理.
    ''' </summary>
    Private Sub sub問合せ実行()

        ' All To and customer controls are made visible first, so a store locked in an earlier run
        ' does not leave them hidden.
        Frm問合せ.lbl店舗から.Visible = True
        Frm問合せ.txt店舗To.Visible = True
        Frm問合せ.lbl店舗NmTo.Visible = True
        Frm問合せ.lblKmf_t.Visible = True
        Frm問合せ.txtKmf.Visible = True
        Frm問合せ.lblKmfNm.Visible = True

        With gFrmプリント範囲

            ' A hidden store To box in the range dialog means the store is locked, so the range
            ' end is hidden in the inquiry form too.
            If .txt店舗To.Visible = False Then
                Frm問合せ.lbl店舗から.Visible = False
                Frm問合せ.txt店舗To.Visible = False
                Frm問合せ.lbl店舗NmTo.Visible = False
            End If

            Frm問合せ.lbl店舗.Text = Replace(.lbl店舗.Text, "*", " ")
            Frm問合せ.txt店舗From.Text = .txt店舗From.Text
            Frm問合せ.lbl店舗NmFrom.Text = .lbl店舗NmFrom.Text

            Frm問合せ.txt店舗To.Text = .txt店舗To.Text
            Frm問合せ.lbl店舗NmTo.Text = .lbl店舗NmTo.Text

            Frm問合せ.lbl年月.Text = Replace(.lbl年月.Text, "*", " ")

            Frm問合せ.txt年月From.Text = .txt年月From.Text
            ' These labels show the From and To dates of the range, not the month.
            Frm問合せ.lbl年月From.Text = .txt日付From.Text
            Frm問合せ.lbl年月To.Text = .txt日付To.Text

            ' The title is also used to build the log line below.
            Frm問合せ.gstrTitleName = gHeaderTitle

            Frm問合せ.lblKmf_t.Text = Replace(.lbl得意先.Text, "*", " ")
            Frm問合せ.txtKmf.Text = Format(glngKyaku, "############0")
            Frm問合せ.lblKmfNm.Text = .lbl得意先NmFrom.Text

            Frm問合せ.mintPType = 1

        End With

        ' The customer record is read again by glngKyaku, the code resolved during the checks, so
        ' the address and closing days match that customer.
        With gobjKmf

            .sub顧客_Clear_All()
            .mintKaisya = gintIni会社
            .sub顧客_Clear_All()

            .mudtKMF(0).mintKAISYA = gintIni会社
            .mudtKMF(0).mlngCD = glngKyaku
            .fnc顧客_get()

        End With

        '顧客マスターの抽出

        '      --住所--

        With gobjKmf

            Frm問合せ.lblZip.Text = .mudtKMF(0).mstrZIPCD
            Frm問合せ.lblAddr1.Text = .mudtKMF(0).mstrADDR1
            Frm問合せ.lblAddr2.Text = .mudtKMF(0).mstrADDR2

            Frm問合せ.lblSime1.Visible = False
            Frm問合せ.lblSime2.Visible = False
            Frm問合せ.lblSime3.Visible = False
            Frm問合せ.lblSime4.Visible = False
            Frm問合せ.lblSime5.Visible = False
            Frm問合せ.lblSime6.Visible = False

            ' Only closing days 1 to 4 are shown, each only when non-zero; labels 5 and 6 stay
            ' hidden.
            If .mudtKMF(0).mintSIME1 <> 0 Then
                Frm問合せ.lblSime1.Visible = True
                Frm問合せ.lblSime1.Text = Format(.mudtKMF(0).mintSIME1, "#0")
            End If

            If .mudtKMF(0).mintSIME2 <> 0 Then
                Frm問合せ.lblSime2.Visible = True
                Frm問合せ.lblSime2.Text = Format(.mudtKMF(0).mintSIME2, "#0")
            End If

            If .mudtKMF(0).mintSIME3 <> 0 Then
                Frm問合せ.lblSime3.Visible = True
                Frm問合せ.lblSime3.Text = Format(.mudtKMF(0).mintSIME3, "#0")
            End If

            If .mudtKMF(0).mintSIME4 <> 0 Then
                Frm問合せ.lblSime4.Visible = True
                Frm問合せ.lblSime4.Text = Format(.mudtKMF(0).mintSIME4, "#0")
            End If

        End With

        '問合せ表データグリッドを表示します。

        gobjCommDB.psbログ出力(Replace(Replace(Frm問合せ.gstrTitleName, " ", ""), "　", "") & _
        "を表示しました。" & ",得意先 : " & Format(CLng(Frm問合せ.txtKmf.Text), "############0") & _
            ",担当者 : " & Format(gFrmプリント範囲.glngIni担当者, "############0"))

        With Frm問合せ

            .gintIni週開始曜日 = gintIni週開始曜日
            .mint期首 = gint期首
            .mint締日 = gint締日

            ' sub合計を作成する adds to these fields, so they are zeroed first or an earlier query's
            ' totals would be included.
            mintUri = 0
            mintHenpin = 0
            mintNyukin = 0
            mintZan_E = 0

            ' Above 15 rows the grid is made 966 wide instead of 950.
            If gdtbMain.Rows.Count > 15 Then
                .dgvMT0908.Width = 966
            Else
                .dgvMT0908.Width = 950
            End If

            ' The grid is bound to the sorted table that sub問合せ実行処理 put into gdtbMain.
            .dgvMT0908.DataSource = gdtbMain

            sub合計を作成する()

            ' Numbers are shown with thousands separators, so 1234567 appears as "1,234,567".
            .lblZan_S.Text = Format(mintZan_S, "###,###,##0")
            .lblUri.Text = Format(mintUri, "###,###,##0")
            .lblHenpin.Text = Format(mintHenpin, "###,###,##0")
            .lblNyukin.Text = Format(mintNyukin, "###,###,##0")
            ' With no rows the closing balance equals the opening balance, so mintZan_S is shown
            ' instead of mintZan_E, which is 0 in that case.
            If gdtbMain.Rows.Count = 0 Then

                .lblZan_E.Text = Format(mintZan_S, "#,##0")
            Else
                .lblZan_E.Text = Format(mintZan_E, "###,###,##0")

            End If

            .ShowDialog()

        End With

    End Sub

#End Region

#Region "合計の作成をする"
    ''' <summary>
    ''' Adds the URI, HENPIN and NYUKIN values of every row to the totals. It takes the ZAN of the
    ''' last row in table order as the closing balance, so the rows must already be sorted.
    ''' </summary>
    Private Sub sub合計を作成する()
        '------------------------------------------------------------------------------------------------------
        '   機能：合計を作成する
        '   引数：　
        '   備考：
        '------------------------------------------------------------------------------------------------------

        Dim drowData As DataRow

        For Each drowData In gdtbMain.Rows

            ' The Long column values are converted with CInt, which throws OverflowException above
            ' the Integer range.
            mintUri = mintUri + CInt(drowData("URI"))
            mintHenpin = mintHenpin + CInt(drowData("HENPIN"))
            mintNyukin = mintNyukin + CInt(drowData("NYUKIN"))

            ' Overwritten on every row, so only the last row's ZAN remains.
            mintZan_E = CInt(drowData("ZAN"))

        Next

    End Sub

#End Region

#Region "売上集計テーブルから、テーブルへ"
    '------------------------------------------------------------------------------------------------------
    '   機能：売上集計テーブルから、テーブルへ
    '   引数：
    '   備考：
    '------------------------------------------------------------------------------------------------------

    Private Sub sub買掛売掛明細_共通項目作成()
        '------------------------------------------------------------------------------------------------------
        '   機能：買掛売掛明細_共通項目作成
        '------------------------------------------------------------------------------------------------------

        With gFrm買掛売掛明細

            ' Sets the conditions shared by both fetches: the index hint, the store range, the
            ' date range and the single customer. Slot 2 of gPara基本 holds the store, slot 1 the
            ' dates and slot 4 the customer. Both callers run it after subPara_new, which comes
            ' first.
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_1) */ "

            ' The store condition is considered only when the store item is in use in the
            ' definitions.
            If gudt項目Data(1).mintFlag = 1 Then

                ' 99999 in the processing-store setting lets the entered store range apply; any
                ' other value restricts the fetch to that one store.
                If gintIni処理店舗 = 99999 Then

                    ' From 0 with To 99999 or more covers every store, so no store condition is
                    ' set. For example 0 to 99999 gives no filter, while 1 to 5 filters stores 1
                    ' to 5.
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then

                        .gPara基本(2).blnWhereFlag = False

                    Else

                        .gPara基本(2).blnWhereFlag = True
                        .gPara基本(2).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(2).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)

                    End If

                Else

                    ' Both ends are set to the configured store, so the entered range is ignored.
                    .gPara基本(2).blnWhereFlag = True
                    .gPara基本(2).lngFrom = gintIni処理店舗
                    .gPara基本(2).lngTo = gintIni処理店舗

                End If

            End If

            ' The date condition is always set.
            .gPara基本(1).blnWhereFlag = True
            ' Slashes are removed, so YYYY/MM/DD becomes the number YYYYMMDD. An empty date box
            ' makes CLng throw.
            .gPara基本(1).lngFrom = CLng(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
            .gPara基本(1).lngTo = CLng(Replace(gFrmプリント範囲.txt日付To.Text, "/", ""))

            ' From and To are the same code, so only that customer is fetched.
            .gPara基本(4).blnWhereFlag = True
            .gPara基本(4).lngFrom = glngKyaku
            .gPara基本(4).lngTo = glngKyaku

        End With

    End Sub
#End Region

#Region " ＰＤＦファイル処理 "

    ''' <summary>
    ''' Uses the same file-choice routine as the CSV export, with a PDF title, the PDF folder and a
    ''' PDF filter. It shows the message for the resulting status and returns that status; the
    ''' caller prints only on 0. Status 2 uses message 23 here, while the CSV export uses 22.
    ''' </summary>
    Private Function fncPDFFile_Out() As Integer
        '------------------------------------------------------------------------------------------------------
        '   機能：プレビュー画面表示処理
        '   備考：ＰＤＦファイル処理-------開発中、印刷可
        '------------------------------------------------------------------------------------------------------

        Dim strFILE_NAME As String
        Dim intFileSTATUS As Integer

        ' Both full-width and half-width spaces are removed here, unlike in the CSV name.
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        ' The chosen name and status are left in the common DB object and read just below.
        gobjCommDB.pfcCSV_Write_Main()

        strFILE_NAME = gobjCommDB.mstrCSV_Write_File_Name
        intFileSTATUS = gobjCommDB.mintCSV_Write_Status

        If intFileSTATUS = 0 Then

            With gobjCommDB
                If .FncGET_MSG(29, 29) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        ElseIf intFileSTATUS = 1 Then

            With gobjCommDB
                If .FncGET_MSG(21, 21) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        ElseIf intFileSTATUS = 2 Then

            With gobjCommDB
                If .FncGET_MSG(23, 23) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        Else

            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        End If

        ' The status is returned unchanged, so any non-zero value makes the F7 branch skip
        ' printing.
        Return intFileSTATUS

    End Function
#End Region

#Region "問合せ表表示データの処理"
    ''' <summary>
    ''' Fetches the opening balance, clears gdtbMain, fetches and merges the slip lines only if the
    ''' first fetch succeeded, and then rebuilds gdtbMain sorted. When mdecRec_Cnt is 0 it shows the
    ''' no-data message and moves focus back to the range fields.
    ''' </summary>
    Private Sub sub問合せ実行処理()

        Dim strSort As String

        ' Sort keys are date, store, register and slip; KUBN is not included, so rows that differ
        ' only in category keep their view order.
        strSort = "SDATE , TENPO , REGNO , DENP "

        '前月度より繰越金額を計算します。

        Dim DTable As DataTable

        Dim DView As DataView
        Dim DRowV As DataRowView

        ' Progress shows step 1 of 3 while the fetches run.
        mintStepCo = 1

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(0) = 3
            .CntFP.mcntFPintPbar(1) = mintStepCo
            .CntFP.cntsubFP_Disp(C_Disp_Pbar)

            With gobjCommDB
                If .FncGET_MSG(37, 37) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With

            gFrmプリント範囲.CntFP.cntsubFP_Disp(C_Disp_Msg)

        End With

        ' Must run before the slip lines, because it seeds the running balance in
        ' gItemData.decZan_E that subRowData_Syori builds on.
        sub前残高取得()

        ' Rows from an earlier query are removed so they cannot merge with this query's lines.
        gdtbMain.Clear()

        ' A failed opening balance leaves mdecRec_Cnt at 0. The slips are then not fetched, and the
        ' error is reported below.
        If mdecRec_Cnt <> 0 Then

            sub伝票明細取得()

        End If

        ' The sort is applied through the default view, and rows are copied in view order into an
        ' empty clone.
        DView = gdtbMain.DefaultView

        ' Clone copies the columns, defaults and primary key without any rows.
        DTable = gdtbMain.Clone()

        DView.Sort = strSort

        For Each DRowV In DView

            ' ImportRow copies each row's values and state into the clone, in the sorted order of
            ' the view.
            DTable.ImportRow(DRowV.Row)

        Next

        ' gdtbMain now refers to the sorted table; the grid and the totals read rows in this
        ' order.
        gdtbMain.Clear()
        gdtbMain = DTable

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(C_Disp_Pbar)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(C_Disp_Msg)

            ' mdecRec_Cnt is 0 only after subErr_Syori, so this message follows a cancelled or
            ' failed fetch.
            If mdecRec_Cnt = 0 Then

                With gobjCommDB
                    If .FncGET_MSG(15, 15) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                ' Focus goes to the store field when it can take input; with the store locked it
                ' goes to the date field.
                If .txt店舗From.Enabled = True Then
                    .txt店舗From.Focus()
                Else
                    .txt日付From.Focus()

                End If

                .CntFP.mcntFPintPbar(1) = 0
                .CntFP.cntsubFP_Disp(C_Disp_Pbar)

            End If

        End With


    End Sub

#End Region

#Region "対象年月日で、月度を求める"
    ''' <summary>
    ''' Sets the start month and closing day on gobj日付管理. It asks for a range of one month,
    ''' intSouYyyyMm to itself, and formats the returned start and end day numbers as "0000/00/00"
    ''' into gdtmS_Date and gdtmE_Date.
    ''' </summary>
    Private Sub subDate_get(ByVal intSouYyyyMm As Integer)

        '年月度より、月初尾、月末日を取得する

        With gobj日付管理
            .mint期首 = gint期首
            .mint締日 = gint締日
            .mintStart年月度 = intSouYyyyMm
            .mintEnd年月度 = intSouYyyyMm

            ' Fnc年月範囲取得 fills mintStart月日付 and mintEnd月日付, which are read just below.
            .Fnc年月範囲取得()

            ' YYYYMMDD as a number formats to YYYY/MM/DD, which the assignment converts to a date.
            gdtmS_Date = Format(.mintStart月日付, "0000/00/00")
            gdtmE_Date = Format(.mintEnd月日付, "0000/00/00")

        End With

    End Sub
#End Region

#Region "店舗ごと行を作る"
    ''' <summary>
    ''' Has gobjTenpo put store rows into gdtbMain for the store range entered in the dialog, for
    ''' the current company.
    ''' </summary>
    Private Sub subMain_Table_Date_set()
        '------------------------------------------------------------------------------------------------------
        '   機能：店舗表をDataTableへformatする
        '------------------------------------------------------------------------------------------------------

        With gobjTenpo

            .mintKAISYA = gintIni会社

            ' Both store boxes must hold numeric text, or CInt throws.
            .Fnc店舗をDataTableへ(gdtbMain, CInt(gFrmプリント範囲.txt店舗From.Text), CInt(gFrmプリント範囲.txt店舗To.Text))

        End With
    End Sub
#End Region

#Region "前残高を取得する"
    ''' <summary>
    ''' Configures the detail dialog with fresh parameters for the opening balance and lets its
    ''' ShowDialog run the fetch. When it was not cancelled, mdecRec_Cnt becomes 1 and the returned
    ''' rows are summed; otherwise subErr_Syori reports the error and sets mdecRec_Cnt to 0.
    ''' </summary>
    Private Sub sub前残高取得()

        With gFrm買掛売掛明細

            ' subPara_new clears conditions left from the previous fetch, so it must come before
            ' any parameter is set.
            .subPara_new()

            .gintDataTableNo = 1
            .gintBaraType = C_基本

            ' gblnFrmDisp is set True before ShowDialog for this fetch; sub伝票明細取得 sets it the same
            ' way.
            .gblnFrmDisp = True

            '-----ヒント

            .gParaヒント(5).strHinto = " /* +INDEX(urtzt_idx_1) */ "

            '-----インデックスヒント

            sub買掛売掛明細_共通項目作成()

            ' The customer slot is grouped, so the returned rows are grouped by customer.
            .gPara基本(4).intGroup = C_基本

            ' The fetch returns the values for getters 11, 12 and 41 and detail 1. sub前残取得処理_1
            ' then reads only TOT1_KURI from the rows.
            .gPara取得(11).blnGetFlag = True
            .gPara取得(11).intTotal41 = 1
            .gPara取得(12).blnGetFlag = True
            .gPara取得(12).intTotal41 = 1
            .gPara取得(41).blnGetFlag = True

            .gPara明細(1).blnGetFlag = True

            ' The dialog runs the query; gblnCancel tells afterwards whether it completed.
            .ShowDialog()

            If .gblnCancel = False Then

                mdecRec_Cnt = 1

                ' The rows are read immediately, before the slip fetch reuses the same output
                ' table.
                sub前残取得処理_1()

            Else

                subErr_Syori()
                Exit Sub

            End If

        End With

    End Sub
#End Region

#Region "前残取得処理１"

    ''' <summary>
    ''' Adds TOT1_KURI over every row of the first output table into mintZan_S and copies the sum
    ''' into gItemData.decZan_E as the starting running balance. No rows give an opening balance of
    ''' 0.
    ''' </summary>
    Private Sub sub前残取得処理_1()

        Dim intMAX As Integer

        Dim drowData1 As DataRow

        Dim intI As Integer

        intMAX = gFrm買掛売掛明細.gudtOutTable_1.Rows.Count
        ' Reset so a previous query's balance is not carried into this one.
        mintZan_S = 0

        If intMAX <> 0 Then

            For intI = 0 To intMAX - 1

                drowData1 = gFrm買掛売掛明細.gudtOutTable_1.Rows(intI)

                ' CInt throws on DBNull or on a value outside the Integer range.
                mintZan_S = CInt(drowData1("TOT1_KURI")) + mintZan_S

            Next

        End If

        ' This seed is where subRowData_Syori's balance starts, so the opening balance is included
        ' in every row's ZAN.
        gItemData.decZan_E = mintZan_S

    End Sub

#End Region

#Region "伝票明細取得"

    ''' <summary>
    ''' Configures a fresh slip-line fetch with the shared conditions and grouping, and lets the
    ''' detail dialog run it. On success the rows are merged into gdtbMain; on cancel subErr_Syori
    ''' resets mdecRec_Cnt to 0.
    ''' </summary>
    Private Sub sub伝票明細取得()

        With gFrm買掛売掛明細

            ' The opening-balance parameters are cleared first so none of them carry over to this
            ' fetch.
            .subPara_new()

            .gintDataTableNo = 1
            .gintBaraType = C_基本

            .gblnFrmDisp = True

            '-----ヒント

            .gParaヒント(5).strHinto = " /* +INDEX(urtzt_idx_1) */ "

            '-----インデックスヒント

            sub買掛売掛明細_共通項目作成()

            ' Group numbers 0 to 5 go, in this order, to parameter slots 1, 2, 9, 6, 5 and 8,
            ' starting with the date and store slots set by the shared conditions.
            .gPara基本(1).intGroup = C_基本
            .gPara基本(2).intGroup = 1
            .gPara基本(9).intGroup = 2
            .gPara基本(6).intGroup = 3
            .gPara基本(5).intGroup = 4
            .gPara基本(8).intGroup = 5

            '伝票区分

            .gPara取得(13).blnGetFlag = True

            ' Detail getters 7, 3, 8 and 16 are requested, along with getter 13.
            .gPara明細(7).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True
            .gPara明細(8).blnGetFlag = True
            .gPara明細(16).blnGetFlag = True

            ' The query runs inside this call; gudtOutTable_1 holds its rows afterwards.
            .ShowDialog()

            If .gblnCancel = False Then
                mdecRec_Cnt = 1
                ' mdecRec_Cnt is already 1 from the opening balance; it is set again here before
                ' the rows are merged.
                subdtbData_To_dtbMain_Syori()

            Else

                subErr_Syori()
                Exit Sub

            End If

        End With

    End Sub
#End Region

#Region "エラー処理をする"
    ''' <summary>
    ''' Shows a fixed error message, sets mdecRec_Cnt to 0 and clears the progress bar and message
    ''' line. Callers return right after it, and sub問合せ実行処理 uses the 0 to skip the slip fetch and
    ''' show its no-data message.
    ''' </summary>
    Private Sub subErr_Syori()
        '------------------------------------------------------------------------------------------------------
        '   機能：エラー処理
        '   引数： 
        '　備考：  
        '------------------------------------------------------------------------------------------------------
        MsgBox("エラーが発生しましたので、処理を中止してください。")
        ' The 0 tells sub問合せ実行処理 that the fetch failed.
        mdecRec_Cnt = 0

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(C_Disp_Pbar)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(C_Disp_Msg)

        End With

    End Sub
#End Region

End Class
