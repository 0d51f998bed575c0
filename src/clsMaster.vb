'//-----------------------------------------------------------------------------
'// マスタクラス：顧客(KMF)・名称(SNAME)・システム(SYSTM)・店舗(TENPO)・部門(BUMON)・商品(SYOHN)
'// Load で接続(mcnnMate)と共通関数(mobjcommDB)を受け取る。
'//-----------------------------------------------------------------------------

Namespace clsKMF

    ''' <summary>
    ''' 顧客マスタ (cd: マスタCD, ccd: 入力する得意先コード)
    ''' </summary>
    Public Class mclsKMF

        ''' <summary>
        ''' Must be assigned before any query method; each one passes it straight to fncSQL_Select.
        ''' </summary>
        Public mcnnMate As OracleClient.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKaisya As Integer                '//会社
        ''' <summary>
        ''' Key for fncKmf_Check2 only; fnc顧客_get takes its key from mudtKMF(0) instead.
        ''' </summary>
        Public mlngCd As Long                       '//得意先（マスタCD）

        ''' <summary>
        ''' Filled column by column in fnc顧客_get. Each value goes through CInt, CLng or CStr, so a
        ''' DBNull column raises an exception there.
        ''' </summary>
        Public Structure 顧客Data
            Dim mintKAISYA As Integer
            Dim mlngCD As Long
            Dim mintKAKFLG As Integer               '//1:掛停止
            Dim mlngUOYACD As Long                  '//親口座
            Dim mstrZIPCD As String
            Dim mstrADDR1 As String
            Dim mstrADDR2 As String
            Dim mintSIME1 As Integer
            Dim mintSIME2 As Integer
            Dim mintSIME3 As Integer
            Dim mintSIME4 As Integer
        End Structure

        ''' <summary>
        ''' A one-element array; the methods in this class use only index 0.
        ''' </summary>
        Public mudtKMF(0) As 顧客Data
        ''' <summary>
        ''' Elements 0 to 4; index 0 is left unused so that each index matches closing-day number 1
        ''' to 4.
        ''' </summary>
        Public mintSime_date(4) As Integer          '//締日 1～4

        ''' <summary>
        ''' ReDim without Preserve creates new arrays with default values, which clears both the key
        ''' and all loaded data.
        ''' </summary>
        Public Sub sub顧客_Clear_All()
            ReDim mudtKMF(0)
            ReDim mintSime_date(4)
        End Sub

        ''' <summary>
        ''' True when at least one kmf row matches mintKaisya and mlngCd.
        ''' </summary>
        Public Function fncKmf_Check2() As Boolean
            '//得意先（マスタCD）の存在チェック
            Return fncSQL_Select(mcnnMate, "SELECT cd FROM kmf WHERE kaisya = @p0 AND cd = @p1", mintKaisya, mlngCd).Rows.Count > 0
        End Function

        ''' <summary>
        ''' Filters on mintKaisya, not on mudtKMF(0).mintKAISYA, and writes the found code into
        ''' mudtKMF(0).mlngCD. Before calling fnc顧客_get afterwards, mudtKMF(0).mintKAISYA still has
        ''' to be set.
        ''' </summary>
        Public Function fncGetByCCD(ByVal lngCCD As Long) As Boolean
            '//入力得意先コードよりマスタCDを取得（無い場合は 0）
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT cd FROM kmf WHERE kaisya = @p0 AND ccd = @p1", mintKaisya, lngCCD)

            ' Cleared before the result is checked, so a miss leaves 0 rather than an earlier
            ' code.
            mudtKMF(0).mlngCD = 0
            If dtb.Rows.Count = 0 Then Return False

            mudtKMF(0).mlngCD = CLng(dtb.Rows(0)("cd"))
            Return True

        End Function

        Public Function fnc顧客_get() As Boolean
            '//mudtKMF(0) の会社・CD の顧客を読み込む
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT * FROM kmf WHERE kaisya = @p0 AND cd = @p1", mudtKMF(0).mintKAISYA, mudtKMF(0).mlngCD)

            ' On a miss nothing in mudtKMF(0) is changed, so the data fields keep whatever they
            ' held before.
            If dtb.Rows.Count = 0 Then Return False

            ' Only the first returned row is used.
            With dtb.Rows(0)
                mudtKMF(0).mintKAKFLG = CInt(.Item("kakflg"))
                mudtKMF(0).mlngUOYACD = CLng(.Item("uoyacd"))
                mudtKMF(0).mstrZIPCD = CStr(.Item("zipcd"))
                mudtKMF(0).mstrADDR1 = CStr(.Item("addr1"))
                mudtKMF(0).mstrADDR2 = CStr(.Item("addr2"))
                mudtKMF(0).mintSIME1 = CInt(.Item("sime1"))
                mudtKMF(0).mintSIME2 = CInt(.Item("sime2"))
                mudtKMF(0).mintSIME3 = CInt(.Item("sime3"))
                mudtKMF(0).mintSIME4 = CInt(.Item("sime4"))
            End With

            Return True

        End Function

        ''' <summary>
        ''' For example, with closing days 10, 20, 99 and 0, intDay 20 returns 2 and intDay 15
        ''' returns 0.
        ''' </summary>
        Public Function Fnc締日のチェック(ByVal intDay As Integer) As Integer
            '------------------------------------------------------------------------------------------------------
            '   機能：顧客の締日を mintSime_date(1～4) へ読み込み、intDay と同じ締日の番号を返す
            '   備考：無い場合は 0
            '------------------------------------------------------------------------------------------------------

            Dim intI As Integer

            fnc顧客_get()

            mintSime_date(1) = mudtKMF(0).mintSIME1
            mintSime_date(2) = mudtKMF(0).mintSIME2
            mintSime_date(3) = mudtKMF(0).mintSIME3
            mintSime_date(4) = mudtKMF(0).mintSIME4

            ' Slots are checked from 1 up, so if two slots hold the same day the lower number is
            ' returned.
            For intI = 1 To 4
                If mintSime_date(intI) = intDay Then Return intI
            Next

            Return 0

        End Function

    End Class

End Namespace

Namespace clsSNAME

    ''' <summary>
    ''' 名称マスタ
    ''' </summary>
    Public Class mclsSNAME

        Public mcnnMate As OracleClient.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public Structure 名称Data
            Dim mintKAISYA As Integer
            Dim mintMAIN As Integer
            Dim mlngSUB As Long
            Dim mdecVALUE1 As Decimal
        End Structure

        ''' <summary>
        ''' Carries both the key and the result for fncその他名_get; it is separate from the mintKaisya,
        ''' mintMain and mlngSub fields used by fncSname_Check.
        ''' </summary>
        Public mudtSNAME(0) As 名称Data

        Public mintKaisya As Integer
        Public mintMain As Integer
        Public mlngSub As Long
        Public mstrSname_Name As String = ""

        ''' <summary>
        ''' On a hit only mdecVALUE1 changes; on a miss it keeps its earlier value and the method
        ''' returns False.
        ''' </summary>
        Public Function fncその他名_get() As Boolean
            '//mudtSNAME(0) の会社・MAIN・SUB の VALUE1
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT value1 FROM sname WHERE kaisya = @p0 AND main = @p1 AND sub = @p2",
                                                 mudtSNAME(0).mintKAISYA, mudtSNAME(0).mintMAIN, mudtSNAME(0).mlngSUB)

            If dtb.Rows.Count = 0 Then Return False

            ' CDec throws if value1 is DBNull.
            mudtSNAME(0).mdecVALUE1 = CDec(dtb.Rows(0)("value1"))
            Return True

        End Function

        Public Function fncSname_Check() As Boolean
            '//mintKaisya・mintMain・mlngSub の名称（無い場合は ""）
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT name FROM sname WHERE kaisya = @p0 AND main = @p1 AND sub = @p2",
                                                 mintKaisya, mintMain, mlngSub)

            ' Reset before the result is checked, so a miss yields "" together with False.
            mstrSname_Name = ""
            If dtb.Rows.Count = 0 Then Return False

            mstrSname_Name = CStr(dtb.Rows(0)("name"))
            Return True

        End Function

    End Class

End Namespace

Namespace clsSYSTM

    ''' <summary>
    ''' システムマスタ
    ''' </summary>
    Public Class mclsSYSTM

        Public mcnnMate As OracleClient.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public Structure システムData
            Dim mintKAISYA As Integer
            Dim mintHAJIME As Integer               '//期首月
            Dim mintSIME As Integer                 '//締日
        End Structure

        Public mudtSYSTM(0) As システムData

        Public Sub subシステム_Clear_All()
            ReDim mudtSYSTM(0)
        End Sub

        ''' <summary>
        ''' mudtSYSTM(0).mintKAISYA must be set first. When no row matches, the method returns False
        ''' and leaves HAJIME and SIME unchanged.
        ''' </summary>
        Public Function fncシステム_get() As Boolean
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT hajime, sime FROM systm WHERE kaisya = @p0", mudtSYSTM(0).mintKAISYA)

            If dtb.Rows.Count = 0 Then Return False

            ' Only the first row is read; both columns go through CInt.
            mudtSYSTM(0).mintHAJIME = CInt(dtb.Rows(0)("hajime"))
            mudtSYSTM(0).mintSIME = CInt(dtb.Rows(0)("sime"))
            Return True

        End Function

    End Class

End Namespace

Namespace clsTENPO

    ''' <summary>
    ''' 店舗マスタ
    ''' </summary>
    Public Class mclsTENPO

        Public mcnnMate As OracleClient.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer

        ''' <summary>
        ''' dtbTable must already have a TENPO column. Rows are added after any existing ones in
        ''' ascending cd order, and BETWEEN includes both ends. For example, a range of 1 to 3 over
        ''' stores 1, 2 and 5 adds 1 and 2. The method returns True whenever the query succeeds.
        ''' </summary>
        Public Function Fnc店舗をDataTableへ(ByVal dtbTable As DataTable, ByVal lngFrom As Long, ByVal lngTo As Long) As Boolean
            '//範囲の店舗を１件１行（TENPO = 店舗CD）で追加する
            Dim drow As DataRow
            Dim drowNew As DataRow

            For Each drow In fncSQL_Select(mcnnMate, "SELECT cd FROM tenpo WHERE kaisya = @p0 AND cd BETWEEN @p1 AND @p2 ORDER BY cd",
                                          mintKAISYA, lngFrom, lngTo).Rows
                drowNew = dtbTable.NewRow()
                drowNew("TENPO") = drow("cd")
                dtbTable.Rows.Add(drowNew)
            Next

            Return True

        End Function

    End Class

End Namespace

Namespace clsBUMON

    ''' <summary>
    ''' 部門マスタ（接続と共通関数のみ）
    ''' </summary>
    Public Class mclsBUMON
        Public mcnnMate As OracleClient.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace

Namespace clsSYOHN

    ''' <summary>
    ''' 商品マスタ（接続と共通関数のみ）
    ''' </summary>
    Public Class mclsSYOHN
        Public mcnnMate As OracleClient.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
