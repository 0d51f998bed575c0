Imports System.ComponentModel
Imports System.Globalization
Imports MT0908.cntFkeyPanel.cntFkeyPanel

Namespace Frmプリント範囲

    ''' <summary>
    ''' プリント範囲（条件入力）画面。項目の配置・名称・初期値は呼出し元が渡す画面定義
    ''' （gudt項目Data）に従い、キーと項目移動は Frmプリント範囲_Out / _TxtIn で呼出し元へ知らせる。
    ''' </summary>
    Public Class mFrmプリント範囲

#Region "***** 型定義　******"

        '//コマンドライン引数
        Public Structure Command項目
            Dim mstrConnand As String
        End Structure

        '//チェックボックス・ラジオボタンのグループ（画面定義の１行）
        Public Structure チェックボックス項目
            Dim mintFlag As Integer                 '//1=使用
            Dim mstrGbxNm As String                 '//グループ名
            Dim mintLocationX As Integer
            Dim mintLocationY As Integer
            Dim mintSizeWidth As Integer
            Dim mintSizeHeight As Integer
            Dim mblnchkNm1Flag As Boolean
            Dim mintchkNm1_X As Integer
            Dim mintchkNm1_Y As Integer
            Dim mstrchkNm1 As String
            Dim mblnchkNm1_Chk As Boolean
            Dim mblnchkNm2Flag As Boolean
            Dim mintchkNm2_X As Integer
            Dim mintchkNm2_Y As Integer
            Dim mstrchkNm2 As String
            Dim mblnchkNm2_Chk As Boolean
            Dim mblnchkNm3Flag As Boolean
            Dim mintchkNm3_X As Integer
            Dim mintchkNm3_Y As Integer
            Dim mstrchkNm3 As String
            Dim mblnchkNm3_Chk As Boolean
            Dim mblnchkNm4Flag As Boolean
            Dim mintchkNm4_X As Integer
            Dim mintchkNm4_Y As Integer
            Dim mstrchkNm4 As String
            Dim mblnchkNm4_Chk As Boolean
            Dim mblnchkNm5Flag As Boolean
            Dim mintchkNm5_X As Integer
            Dim mintchkNm5_Y As Integer
            Dim mstrchkNm5 As String
            Dim mblnchkNm5_Chk As Boolean
            Dim mblnchkNm6Flag As Boolean
            Dim mintchkNm6_X As Integer
            Dim mintchkNm6_Y As Integer
            Dim mstrchkNm6 As String
            Dim mblnchkNm6_Chk As Boolean
        End Structure

        '//入力項目（画面定義の１行）
        Public Structure 項目
            Dim mstrName As String                  '//項目名
            ''' <summary>
            ''' sub項目配置, subERR_Chk and fncTenpo_Nm_Get all compare this with 1. Any other value
            ''' hides the item, skips its input check and, for stores, leaves the name blank.
            ''' </summary>
            Dim mintFlag As Integer                 '//1=使用
            Dim mintKey As Integer
            ''' <summary>
            ''' Only the label starts at mintPosX; sub配置 places the following controls to its right,
            ''' and all controls of the row share mintPosY.
            ''' </summary>
            Dim mintPosX As Integer                 '//表示位置
            Dim mintPosY As Integer
            ''' <summary>
            ''' This is multiplied by 10 to give the From box's TabIndex, and the To box gets one
            ''' more. So an item's To box always follows its From box, and items keep mintIndex
            ''' order.
            ''' </summary>
            Dim mintIndex As Integer                '//タブ順
            ''' <summary>
            ''' Only 1 makes the boxes tab stops. Any other value also keeps them out of the
            ''' first-focus search in the Shown handler.
            ''' </summary>
            Dim mintTabStop As Integer
            Dim mintHome As Integer
            Dim mintOrder As Integer
            Dim mintNoteFlag As Integer
            Dim mstrNoteContents As String
            ''' <summary>
            ''' The To box, the 「～」 label and the To name and list show only when this is 1 and the
            ''' item is in use. subERR_Chk checks To values only under the same flag.
            ''' </summary>
            Dim mintToTxtFlag As Integer            '//1=To 欄あり
            ''' <summary>
            ''' fnc初期値 formats this number for the month and date items. A value that does not form
            ''' a valid date is replaced by a default based on the current month.
            ''' </summary>
            Dim mlngInitFrom As Long                '//初期値
            Dim mlngInitTo As Long
            ''' <summary>
            ''' This is the byte limit given to NnsMaxByte and also the basis of the box width. For
            ''' the month item it is raised to at least 7, and for the date item to at least 10.
            ''' </summary>
            Dim mintNnsMaxByte As Integer           '//入力桁数
            Dim mintCopyFlag As Integer
            ''' <summary>
            ''' This text is shown in the message line when a box of the item is entered, and it is
            ''' appended to that item's input-error message.
            ''' </summary>
            Dim mstrMemo1 As String                 '//ガイド
            Dim mstrMemo2 As String
        End Structure

#End Region

#Region "***** 共通変数定義　******"

        ''' <summary>
        ''' This is raised for key numbers other than the person key. For cancel it comes after the
        ''' fields are reset, and for run only after the active box passes its leave check.
        ''' </summary>
        Public Event Frmプリント範囲_Out(ByVal e As Integer)      '//e = ファンクション番号
        ''' <summary>
        ''' The handler may set mblnChk_Cancel to True to keep the cursor in the box. fnc項目番号 turns
        ''' the number back into an item, e.g. 5 and 6 both give item 3.
        ''' </summary>
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)    '//e = 離れた項目番号（From=項目×2－1, To=項目×2）
        ''' <summary>
        ''' This is raised before the first input box is chosen, so a handler that hides or disables
        ''' boxes changes where the cursor starts.
        ''' </summary>
        Public Event Frmプリント範囲_ShownGo()

        Public mstr画面定義_File As String
        Public gudtCommandData(5) As Command項目
        Public gudtチェックボックス項目Data(2) As チェックボックス項目
        Public gudtラジオボックス項目Data(3) As チェックボックス項目
        ''' <summary>
        ''' These are indexed directly by the item constants, so item numbers run from 1 to 20 and
        ''' this form does not use index 0.
        ''' </summary>
        Public gudt項目Data(20) As 項目

        ''' <summary>
        ''' Indexed 1 to 24 like the key numbers; subFkey_Function never copies index 0 to the
        ''' panel.
        ''' </summary>
        Public Fkey(24) As Boolean                  '//ファンクションキー使用可否
        ''' <summary>
        ''' fncTxt_Leave resets this to False just before raising Frmプリント範囲_TxtIn, so it only
        ''' reflects the handler of that one event.
        ''' </summary>
        Public mblnChk_Cancel As Boolean            '//TxtIn の処理側が True にするとカーソルを留める
        ''' <summary>
        ''' subERR_Chk sets this after rechecking every field. While it is True, entering a box does
        ''' not replace the error message with the box's guide.
        ''' </summary>
        Public mblnERR_On As Boolean                '//入力値に誤りあり
        Public glngIni担当者 As Long

        Public mcnnMate As OracleClient.OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' The combo boxes list these rows in the same order, so a combo index is also a row index.
        ''' </summary>
        Public gdtbTenpo As DataTable = New DataTable   '//店舗（CD, NAME）
        Public gdtbSiire As DataTable = New DataTable   '//仕入先
        Public gdtbTanto As DataTable = New DataTable   '//担当者
        Public gdtbBumon As DataTable = New DataTable   '//部門

        ''' <summary>
        ''' These item numbers are the indexes into gudt項目Data and the base of each box's Tag (From
        ''' = item×2−1, To = item×2).
        ''' </summary>
        Const C_店舗 As Integer = 1
        Const C_年月 As Integer = 2
        Const C_日付 As Integer = 3
        Const C_得意先 As Integer = 10
        Const C_レポート As Integer = 14

        ''' <summary>
        ''' These are key numbers as the key panel delivers them: F3, F12, and Shift+F1 (1+12).
        ''' </summary>
        Const C_F中止 As Integer = 3
        Const C_F実行 As Integer = 12
        Const C_F担当 As Integer = 13

        ''' <summary>
        ''' This fixed set of input boxes is what the loops walk to reset values, validate all
        ''' fields and pick the first focus.
        ''' </summary>
        Private mtxtAll() As NnsTextBox.NnsTextBox          '//全入力項目
        ''' <summary>
        ''' Set on Enter and cleared on Validated, this is non-Nothing only while a box has not yet
        ''' passed its leave check. F12 uses it to run that check first.
        ''' </summary>
        Private mtxtActive As NnsTextBox.NnsTextBox         '//入力中（離れるチェック前）の項目
        ''' <summary>
        ''' When focus returns to this box, txt_Enter keeps the handler's message instead of showing
        ''' the guide. It is cleared at the start of every leave check.
        ''' </summary>
        Private mtxtStay As NnsTextBox.NnsTextBox           '//処理側がカーソルを留めた項目

#End Region

#Region "***** フォーム初期表示ロード　******"
        ''' <summary>
        ''' Order matters here: the masters are loaded before any name lookup, and mtxtAll is filled
        ''' before sub初期値設定 loops over it.
        ''' </summary>
        Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

            '//Mono では ControlBox=False で表示域が縮むため、ここで大きさを設定し直す
            Me.ClientSize = New Size(1016, 720)

            glngIni担当者 = ModMT0908_Main.glngIni担当者

            '//マスタ（伝票表示でも名称に使う）
            gdtbTenpo = fncMaster_Get("tenpo")
            gdtbSiire = fncMaster_Get("siire")
            gdtbTanto = fncMaster_Get("tanto")
            gdtbBumon = fncMaster_Get("bumon")

            Dim drow As DataRow
            For Each drow In gdtbTenpo.Rows
                ' Each entry is the code padded to five digits, a space and the name. For example,
                ' code 12 shows as 00012 followed by the name.
                cbo店舗From.Items.Add(Format(drow("CD"), "00000") & " " & CStr(drow("NAME")))
                cbo店舗To.Items.Add(Format(drow("CD"), "00000") & " " & CStr(drow("NAME")))
            Next

            mtxtAll = New NnsTextBox.NnsTextBox() {txt店舗From, txt店舗To, txt年月From, txt日付From, txt日付To, txt得意先From, txtレポートFrom}

            '//画面定義に従って配置する
            sub項目配置(C_店舗, lbl店舗, txt店舗From, lbl店舗NmFrom, cbo店舗From, lbl店舗から, txt店舗To, lbl店舗NmTo, cbo店舗To)
            sub項目配置(C_年月, lbl年月, txt年月From)
            sub項目配置(C_日付, lbl日付, txt日付From, Nothing, Nothing, lbl日付から, txt日付To)
            sub項目配置(C_得意先, lbl得意先, txt得意先From, lbl得意先NmFrom)
            sub項目配置(C_レポート, lblレポート, txtレポートFrom)

            ' This runs after placement, so each box first shows the same value it was given as
            ' NnsDefault.
            sub初期値設定()

        End Sub

        Private Function fncMaster_Get(ByVal strTable As String) As DataTable

            ' Columns are aliased to the quoted names CD and NAME, which this form reads from the
            ' rows. The table name becomes part of the SQL text, the company goes in as @p0, and
            ' rows come back sorted by code, which is also the combo order.
            Return fncSQL_Select(mcnnMate, "SELECT cd AS ""CD"", name AS ""NAME"" FROM " & strTable & " WHERE kaisya = @p0 ORDER BY cd", gintIni会社)

        End Function
#End Region

#Region "***** 画面定義による項目配置　******"
        ''' <summary>
        ''' 項目 intNo を (mintPosX, mintPosY) に 項目名・From 欄・名称・一覧・「～」・To 欄… の順に並べる。
        ''' 使用しない項目（mintFlag が 1 以外）は表示しない。To 欄は mintToTxtFlag が 1 の時だけ表示する。
        ''' </summary>
        Private Sub sub項目配置(ByVal intNo As Integer, ByVal lbl As Label, ByVal txtFrom As NnsTextBox.NnsTextBox,
                                Optional ByVal lblNmFrom As Label = Nothing, Optional ByVal cboFrom As ComboBox = Nothing,
                                Optional ByVal lblKara As Label = Nothing, Optional ByVal txtTo As NnsTextBox.NnsTextBox = Nothing,
                                Optional ByVal lblNmTo As Label = Nothing, Optional ByVal cboTo As ComboBox = Nothing)

            ' Every control of the item takes its position from this one definition row.
            With gudt項目Data(intNo)

                Dim blnUse As Boolean = (.mintFlag = 1)
                ' The To side can show only when the item itself is in use.
                Dim blnTo As Boolean = blnUse And .mintToTxtFlag = 1
                Dim intX As Integer = .mintPosX
                Dim intByte As Integer = .mintNnsMaxByte

                '//年月・日付は区切りの「/」込みの桁数も入るようにする
                If intNo = C_年月 Then intByte = Math.Max(intByte, 7)
                If intNo = C_日付 Then intByte = Math.Max(intByte, 10)

                lbl.Text = .mstrName.Trim()
                ' intX is passed by reference and advanced after each control, so each control
                ' starts 4 pixels after the previous one. The 120-wide label moves the next
                ' control 124 pixels to the right.
                sub配置(lbl, intX, .mintPosY, 120, blnUse)
                ' Width is 10 pixels per byte plus 12, so 7 bytes give 82.
                sub配置(txtFrom, intX, .mintPosY, intByte * 10 + 12, blnUse)
                sub配置(lblNmFrom, intX, .mintPosY, IIf(intNo = C_得意先, 320, 160), blnUse)
                sub配置(cboFrom, intX, .mintPosY, 24, blnUse)
                ' The 「～」 label and every To-side control use blnTo, so hiding To removes them
                ' while the From side still shows.
                sub配置(lblKara, intX, .mintPosY, 24, blnTo)
                sub配置(txtTo, intX, .mintPosY, intByte * 10 + 12, blnTo)
                sub配置(lblNmTo, intX, .mintPosY, 160, blnTo)
                sub配置(cboTo, intX, .mintPosY, 24, blnTo)

                ' txtTo is Nothing for items without a To box; that entry of the array is skipped.
                For Each txt As NnsTextBox.NnsTextBox In New NnsTextBox.NnsTextBox() {txtFrom, txtTo}
                    If txt IsNot Nothing Then
                        ' For example, mintIndex 3 gives the From box 30 and the To box 31.
                        txt.TabIndex = .mintIndex * 10 + IIf(txt Is txtTo, 1, 0)
                        txt.TabStop = (.mintTabStop = 1)
                        txt.NnsMaxByte = intByte
                        txt.NnsSelAll = True
                        txt.NnsNextFocus = True
                        ' NnsTextBox puts this value back into a box left empty, and fncTxt_Leave
                        ' does the same for a box left with only spaces.
                        txt.NnsDefault = fnc初期値(txt)        '//空で離れた時は初期値
                        ' Month and date are centred; all other items hold plain numbers and are
                        ' right-aligned.
                        txt.TextAlign = IIf(intNo = C_年月 Or intNo = C_日付, HorizontalAlignment.Center, HorizontalAlignment.Right)
                    End If
                Next

            End With

        End Sub

        ''' <summary>
        ''' A Nothing control leaves intX unchanged, so no gap is reserved for it. A hidden control
        ''' still advances intX.
        ''' </summary>
        Private Sub sub配置(ByVal ctl As Control, ByRef intX As Integer, ByVal intY As Integer, ByVal intW As Integer, ByVal blnUse As Boolean)

            If ctl Is Nothing Then Exit Sub

            ctl.SetBounds(intX, intY, intW, 24)         '//Mono では 22 だと日本語のラベルが描かれない
            ctl.Visible = blnUse
            intX += intW + 4

        End Sub
#End Region

#Region "***** 初期値　******"
        '//全項目を初期値に戻す
        Private Sub sub初期値設定()

            ' mblnERR_On is left as it is; the cancel key handler clears it itself after calling
            ' this.
            For Each txt As NnsTextBox.NnsTextBox In mtxtAll
                txt.Text = fnc初期値(txt)
                sub名称表示(txt)
            Next

        End Sub

        ''' <summary>
        ''' 項目の初期値（mlngInitFrom / mlngInitTo）。年月・日付で日付にならない値（0 など）は
        ''' 当月（yyyy/MM）、当月の初日・末日（yyyy/MM/dd）とする。
        ''' </summary>
        Private Function fnc初期値(ByVal txt As NnsTextBox.NnsTextBox) As String

            ' Odd Tags are From boxes and even Tags are To boxes, matching fnc項目番号.
            Dim blnFrom As Boolean = (CInt(txt.Tag) Mod 2 = 1)
            Dim lngInit As Long
            Dim strValue As String
            ' The first day of the current month is the month default and the date From default.
            ' After adding one month and subtracting one day, it becomes the date To default.
            Dim dtmFirst As Date = New Date(Today.Year, Today.Month, 1)

            With gudt項目Data(fnc項目番号(txt))
                lngInit = IIf(blnFrom, .mlngInitFrom, .mlngInitTo)
            End With

            Select Case fnc項目番号(txt)
                Case C_年月
                    ' The number is split as four digits, a slash and two digits. A value of 0
                    ' gives 0000/00, which fails because year 0 is not a valid date, so the
                    ' current month is used.
                    strValue = Format(lngInit, "0000/00")
                    ' Appending /01 lets the full-date check decide whether the year and month are
                    ' valid.
                    If Not fnc日付Chk(strValue & "/01") Then strValue = dtmFirst.ToString("yyyy/MM", CultureInfo.InvariantCulture)

                Case C_日付
                    strValue = Format(lngInit, "0000/00/00")
                    If Not fnc日付Chk(strValue) Then
                        ' Only the To side moves to the last day of the month; From keeps the
                        ' first day.
                        If Not blnFrom Then dtmFirst = dtmFirst.AddMonths(1).AddDays(-1)
                        strValue = dtmFirst.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
                    End If

                Case Else
                    ' Other items show the number as is, so an initial 0 shows as 0.
                    strValue = CStr(lngInit)
            End Select

            Return strValue

        End Function

        Private Function fnc項目番号(ByVal txt As NnsTextBox.NnsTextBox) As Integer
            ' Integer division maps Tags 2n−1 and 2n to item n. For example, Tags 19 and 20 both
            ' give (19+1)\2 = (20+1)\2 = 10.
            Return (CInt(txt.Tag) + 1) \ 2
        End Function

        Private Function fnc日付Chk(ByVal strDate As String) As Boolean
            Dim dtm As Date
            ' The text must match yyyy/MM/dd exactly in the invariant culture. Anything else, or a
            ' date that does not exist, returns False.
            Return Date.TryParseExact(strDate, "yyyy/MM/dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dtm)
        End Function
#End Region

#Region "***** フォーム表示　******"
        Private Sub mFrmプリント範囲_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

            '//処理毎の追加設定（店舗固定など）
            RaiseEvent Frmプリント範囲_ShownGo()

            '//タブ順で最初の入力可能な項目へ
            Dim txtFirst As NnsTextBox.NnsTextBox = Nothing
            ' This picks the lowest TabIndex among boxes that are still visible, enabled and tab
            ' stops after the ShownGo handler ran. If none qualifies, focus is left where it is.
            For Each txt As NnsTextBox.NnsTextBox In mtxtAll
                If txt.Visible And txt.Enabled And txt.TabStop Then
                    If txtFirst Is Nothing OrElse txt.TabIndex < txtFirst.TabIndex Then txtFirst = txt
                End If
            Next
            If txtFirst IsNot Nothing Then txtFirst.Focus()

        End Sub
#End Region

#Region "***** 名称表示　******"
        '//店舗名称（店舗項目を使用しない時、未登録の時は ""）
        Public Function fncTenpo_Nm_Get(ByVal lngCd As Long) As String

            ' Returns blank when the store item is not in use, so both store name labels stay
            ' empty.
            If gudt項目Data(C_店舗).mintFlag <> 1 Then Return ""

            ' The code is a Long, so the filter is a plain numeric comparison on CD. A code not in
            ' the master gives no rows and a blank name.
            Dim drow() As DataRow = gdtbTenpo.Select("CD = " & lngCd)
            If drow.Length = 0 Then Return ""

            Return CStr(drow(0)("NAME"))

        End Function

        '//得意先名称（入力する得意先コード ccd で顧客マスタを引く）
        Private Function fnc得意先_Nm_Get(ByVal lngCcd As Long) As String

            ' Code 0, which is also what Val gives for empty or non-numeric text, skips the query
            ' and shows no name.
            If lngCcd = 0 Then Return ""

            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT name FROM kmf WHERE kaisya = @p0 AND ccd = @p1", gintIni会社, lngCcd)
            If dtb.Rows.Count = 0 Then Return ""

            Return CStr(dtb.Rows(0)("name"))

        End Function

        Private Sub sub名称表示(ByVal txt As NnsTextBox.NnsTextBox)

            ' Val reads the leading digits and gives 0 if the text does not start with a number.
            ' Only these three boxes have name labels.
            If txt Is txt店舗From Then lbl店舗NmFrom.Text = fncTenpo_Nm_Get(CLng(Val(txt.Text)))
            If txt Is txt店舗To Then lbl店舗NmTo.Text = fncTenpo_Nm_Get(CLng(Val(txt.Text)))
            If txt Is txt得意先From Then lbl得意先NmFrom.Text = fnc得意先_Nm_Get(CLng(Val(txt.Text)))

        End Sub

        '//店舗一覧で選んだ店舗のコードを入力欄へ
        Private Sub cbo店舗_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗From.SelectionChangeCommitted, cbo店舗To.SelectionChangeCommitted

            Dim cbo As ComboBox = CType(sender, ComboBox)
            Dim txt As NnsTextBox.NnsTextBox = IIf(cbo Is cbo店舗From, txt店舗From, txt店舗To)

            ' Index −1 means nothing is selected. Otherwise the index is used as a row of
            ' gdtbTenpo, because Load added the items in row order.
            If cbo.SelectedIndex < 0 Then Exit Sub

            ' The code goes in without zero padding, and the name is refreshed at once. Focus
            ' returns to the box, so its leave check runs when the user moves on.
            txt.Text = CStr(gdtbTenpo.Rows(cbo.SelectedIndex)("CD"))
            sub名称表示(txt)
            txt.Focus()

        End Sub
#End Region

#Region "***** 項目の入力・移動　******"
        '//入った項目のガイドをメッセージ行へ（入力誤りの表示中はそのまま）
        Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt店舗From.Enter, txt店舗To.Enter, txt年月From.Enter, txt日付From.Enter, txt日付To.Enter, txt得意先From.Enter, txtレポートFrom.Enter

            ' This is recorded even when the guide is not shown, so F12 can later run this box's
            ' leave check.
            mtxtActive = CType(sender, NnsTextBox.NnsTextBox)

            '//処理側がカーソルを留めた時は、処理側のメッセージを残す
            If mblnERR_On Or mtxtActive Is mtxtStay Then Exit Sub

            ' The guide is the item's mstrMemo1, shared by its From and To boxes.
            CntFP.mcntFPstrMsg = gudt項目Data(fnc項目番号(mtxtActive)).mstrMemo1.Trim()
            CntFP.cntsubFP_Disp(C_Disp_Msg)

        End Sub

        '//数字のみ（年月・日付は「/」も可）
        Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt店舗From.KeyPress, txt店舗To.KeyPress, txt年月From.KeyPress, txt日付From.KeyPress, txt日付To.KeyPress, txt得意先From.KeyPress, txtレポートFrom.KeyPress

            Dim intNo As Integer = fnc項目番号(CType(sender, NnsTextBox.NnsTextBox))

            ' Control characters such as Backspace pass, and so do digits; everything else,
            ' including signs and spaces, is refused. NnsTextBox raises this event before its
            ' byte-limit check, and that check then skips keys refused here.
            If Char.IsControl(e.KeyChar) Or (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Then Exit Sub
            ' The slash is allowed only for the month and date items, which fnc入力Chk checks with
            ' slashes.
            If e.KeyChar = "/"c And (intNo = C_年月 Or intNo = C_日付) Then Exit Sub

            e.Handled = True

        End Sub

        Private Sub txt_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt店舗From.Validating, txt店舗To.Validating, txt年月From.Validating, txt日付From.Validating, txt日付To.Validating, txt得意先From.Validating, txtレポートFrom.Validating

            ' A failed leave check cancels validation, which keeps focus in the box.
            e.Cancel = Not fncTxt_Leave(CType(sender, NnsTextBox.NnsTextBox))

        End Sub

        Private Sub txt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt店舗From.Validated, txt店舗To.Validated, txt年月From.Validated, txt日付From.Validated, txt日付To.Validated, txt得意先From.Validated, txtレポートFrom.Validated

            ' This is cleared only after a successful leave, so F12 knows no box is waiting for
            ' its check.
            mtxtActive = Nothing

        End Sub

        ''' <summary>
        ''' 項目を離れる時のチェック。入力値を確かめて名称を表示し、
        ''' Frmプリント範囲_TxtIn を発生させる。処理側が mblnChk_Cancel を立てたら False（カーソルを留める）。
        ''' </summary>
        Private Function fncTxt_Leave(ByVal txt As NnsTextBox.NnsTextBox) As Boolean

            ' The error state from before this check is kept, so the message is cleared only when
            ' an earlier error has just gone away.
            Dim blnERR As Boolean = mblnERR_On

            ' A new leave attempt drops any earlier hold.
            mtxtStay = Nothing
            ' Blank or spaces-only text takes the box's initial value before checking.
            If txt.Text.Trim.Length = 0 Then txt.Text = txt.NnsDefault

            ' This checks every in-use box, not only this one, and may add slashes to digit-only
            ' month or date text. The result does not decide the return value, so a box can be
            ' left while an error stands.
            subERR_Chk()
            sub名称表示(txt)

            '//誤りが直ったらエラーメッセージを消す
            If blnERR And Not mblnERR_On Then
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(C_Disp_Msg)
            End If

            mblnChk_Cancel = False
            ' The handler receives the Tag (From = item×2−1, To = item×2), and can read values and
            ' set mblnChk_Cancel.
            RaiseEvent Frmプリント範囲_TxtIn(CInt(txt.Tag))

            ' Returning False keeps focus here. mtxtStay then stops txt_Enter from overwriting the
            ' handler's message when focus settles back.
            If mblnChk_Cancel Then
                mtxtStay = txt
                Return False
            End If

            Return True

        End Function

        '//使用中の全項目が 数値 / 年月(yyyy/MM) / 日付(yyyy/MM/dd) になっているか
        Private Sub subERR_Chk()

            ' Any failing field sets this and stops the loop, so the message names only the first
            ' failing box in mtxtAll order.
            mblnERR_On = False

            For Each txt As NnsTextBox.NnsTextBox In mtxtAll

                With gudt項目Data(fnc項目番号(txt))

                    ' From boxes (odd Tag) are checked whenever the item is in use; To boxes only
                    ' when the item also has a To field.
                    If .mintFlag = 1 And (CInt(txt.Tag) Mod 2 = 1 Or .mintToTxtFlag = 1) Then

                        If Not fnc入力Chk(txt) Then
                            mblnERR_On = True
                            CntFP.mcntFPstrMsg = "入力に誤りがあります。" & .mstrMemo1.Trim()
                            CntFP.cntsubFP_Disp(C_Disp_Msg)
                            Exit Sub
                        End If

                    End If

                End With

            Next

        End Sub

        '//入力値の確認（年月 yyyyMM・日付 yyyyMMdd は「/」を補う）
        Private Function fnc入力Chk(ByVal txt As NnsTextBox.NnsTextBox) As Boolean

            Dim strText As String = txt.Text.Trim
            Dim lngValue As Long

            Select Case fnc項目番号(txt)
                Case C_年月
                    ' Six digits get a slash after the first four, e.g. 123456 becomes 1234/56.
                    ' Other text is checked as typed.
                    If strText Like "######" Then txt.Text = strText.Insert(4, "/")
                    ' The month is checked as the first day of that month.
                    Return fnc日付Chk(txt.Text & "/01")

                Case C_日付
                    ' Inserting at 6 first keeps position 4 unchanged: 12345678 becomes 123456/78,
                    ' then 1234/56/78.
                    If strText Like "########" Then txt.Text = strText.Insert(6, "/").Insert(4, "/")
                    Return fnc日付Chk(txt.Text)

                Case Else
                    ' NumberStyles.None accepts digits only, with no sign, spaces or separators.
                    ' Empty text and values beyond the Long range fail.
                    Return Long.TryParse(strText, NumberStyles.None, CultureInfo.InvariantCulture, lngValue)
            End Select

        End Function
#End Region

#Region "***** ファンクションキー　******"
        '//F1～F12 → 1～12、Shift+F1～F12 → 13～24
        Private Sub mFrmプリント範囲_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

            If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
                ' F1 to F12 have consecutive key codes, so subtracting F1 gives 0 to 11. With
                ' Shift, F3 becomes 3+12 = 15.
                Dim intNo As Integer = e.KeyCode - Keys.F1 + 1
                If e.Shift Then intNo += 12
                e.Handled = True
                CntFP.cntFkey_Down_Chk(intNo)
            End If

        End Sub

        '//Fkey(1～24) をキーパネルへ反映して再表示する
        Public Sub subFkey_Function()

            Dim i As Integer

            ' Callers set the Fkey entries first and then call this to redraw the panel.
            For i = 1 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next

            CntFP.cntsubFP_Disp(C_Disp_Fkey)

        End Sub

        ''' <summary>
        ''' Only person change, cancel and run are handled here; every other number goes straight to
        ''' the caller through Frmプリント範囲_Out.
        ''' </summary>
        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

            Select Case e

                Case C_F担当
                    sub担当者変更()

                Case C_F中止
                    ' Cancel restores every initial value, clears the error state and the message,
                    ' then tells the caller.
                    sub初期値設定()
                    mblnERR_On = False
                    CntFP.mcntFPstrMsg = ""
                    CntFP.cntsubFP_Disp(C_Disp_Msg)
                    RaiseEvent Frmプリント範囲_Out(C_F中止)

                Case C_F実行
                    '//入力中の項目の離れるチェックを先に行う
                    If mtxtActive IsNot Nothing Then
                        If Not fncTxt_Leave(mtxtActive) Then Exit Sub
                    End If
                    ' mblnERR_On is not consulted here; the caller can read it.
                    RaiseEvent Frmプリント範囲_Out(C_F実行)

                Case Else
                    RaiseEvent Frmプリント範囲_Out(e)

            End Select

        End Sub

        '//担当者の変更（担当者マスタにある番号のみ）
        Private Sub sub担当者変更()

            ' The prompt proposes the current person number padded to five digits. InputBox
            ' returns an empty string on cancel, which ends here with no change.
            Dim strCd As String = InputBox("担当者番号を入力してください。", Me.Text, Format(glngIni担当者, "00000"))
            Dim lngCd As Long

            If strCd.Trim.Length = 0 Then Exit Sub

            ' The entry must be digits only and must exist in the person master loaded in Load;
            ' otherwise the current person is kept and a message is shown.
            If Not Long.TryParse(strCd.Trim, NumberStyles.None, CultureInfo.InvariantCulture, lngCd) OrElse gdtbTanto.Select("CD = " & lngCd).Length = 0 Then
                CntFP.mcntFPstrMsg = "担当者 " & strCd.Trim & " は登録されていません。"
                CntFP.cntsubFP_Disp(C_Disp_Msg)
                Exit Sub
            End If

            ' The new number replaces this form's copy and is shown zero-padded to five digits in
            ' the header panel.
            glngIni担当者 = lngCd
            CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            CntHP.mcntHP_Disp()

            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(C_Disp_Msg)

        End Sub
#End Region

    End Class

End Namespace
