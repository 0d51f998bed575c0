Imports System.IO                  'ファイルを扱うのに必要
Imports System.Xml.Serialization   'Xmlシリアル化に必要

Namespace clsCommDB

    ''' <summary>
    ''' 共通関数：共通初期設定・データベース接続・メッセージ・ログ・文書管理連番・保存ダイアログ
    ''' </summary>
    Public Class mclsCommDB

#Region "***** 共通変数定義　******"

        ''' <summary>
        ''' TNS name that pfcDBOpen uses as the Data Source; the user name for the connection comes
        ''' from the settings file instead.
        ''' </summary>
        Const C_TNS As String = "MATE"                              '//接続先(TNS名)
        ''' <summary>
        ''' Appended directly to mstrPATH, so mstrPATH should hold the application folder with no
        ''' trailing separator, because this constant already starts with one.
        ''' </summary>
        Const C_INI_FILE As String = "\INI\共通初期設定.xml"         '//共通初期設定ファイル

        ''' <summary>
        ''' Created and opened by pfcDBOpen; every query method in this class passes it to
        ''' fncSQL_Select, so pfcDBOpen must have returned True before any of them is called.
        ''' </summary>
        Public mcnnMate As OracleClient.OracleConnection             '//データベース接続
        Public mstrPATH As String                                   '//アプリケーションパス

        ''' <summary>
        ''' Filled by pfcGetSysdate from the database clock, not from the local PC clock.
        ''' </summary>
        Public mintSYSDATE As Integer                               '//システム日付 yyyymmdd
        Public mintSYSDATE_Time As Integer                          '//システム時刻 hhmmss
        ''' <summary>
        ''' Set by pfcGetRrinrSEQ_999; each call draws a new number from the server sequence.
        ''' </summary>
        Public mintPrintSEQ_999 As Integer                          '//文書管理連番

        ''' <summary>
        ''' Set by FncGET_MSG, which first resets both message strings to "", so a message number
        ''' with no row gives "".
        ''' </summary>
        Public mstrMsg_1 As String                                  '//メッセージ１
        Public mstrMsg_2 As String                                  '//メッセージ２

        Public gintSYS_TYPE As Integer = 0        '//0:作業フォルダ それ以外:LOCALUSER\ユーザーID
        Public gstrUSER_ID As String = ""                           '//ユーザーID

        '//ＣＳＶ・ＰＤＦ保存ダイアログ
        Public mstrCSV_Write_Title As String
        ''' <summary>
        ''' Start folder for the dialog on entry; pfcCSV_Write_Main replaces it with the chosen
        ''' file's folder, so the next dialog opens where the last file was saved.
        ''' </summary>
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        ''' <summary>
        ''' Required ending of the chosen file name, compared case-insensitively; for example ".csv"
        ''' accepts "DATA.CSV" but rejects "data.txt".
        ''' </summary>
        Public mstrCSV_Write_Filter_Chk As String
        ''' <summary>
        ''' Full path chosen in the dialog; cleared before the dialog is shown, and used by
        ''' pfcCSV_Write_Item as its target file.
        ''' </summary>
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer    '//0:選択 1:中止 2:拡張子違い 9:書込不可

        ''' <summary>
        ''' One Shift_JIS encoding shared by the settings file, the log and CSV output, so all three
        ''' are read and written with the same byte encoding.
        ''' </summary>
        Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

#End Region

#Region "***** xml定義  ******"

        ''' <summary>
        ''' 共通初期設定ファイルの項目。すべて文字列で保存する。
        ''' </summary>
        Public Structure XmlData
            ''' <summary>
            ''' XmlSerializer maps each public field of this structure to an element of the same
            ''' name, so renaming a field changes the element name and files already saved would no
            ''' longer fill it.
            ''' </summary>
            Public Xml会社 As String
            Public Xml店舗 As String
            Public Xml名称 As String
            Public Xml端末 As String
            Public Xml端末名称 As String
            Public Xml担当者 As String
            Public Xml複数起動 As String
            Public Xmlオラクル As String
            Public XmlCSV_READ_Last As String
            Public XmlCSV_READ_PATH As String
            Public XmlCSV_READ_PATHLast As String
            Public XmlCSV_WRITE_Last As String
            Public XmlCSV_WRITE_PATH As String
            Public XmlCSV_WRITE_PATHLast As String
            Public XmlEXCEL_PATH As String
            Public XmlPDF_PATH As String
            Public XmlLOG_PATH As String
            Public XmlLOG As String
            Public Xml端末Level As String
            Public Xml担当Level As String
            Public XmlメンテMode As String
            Public Xml実行チェック As String
            Public XmlSuperPassWord As String
            Public XmlPrintNo As String
            Public Xml検索 As String
            Public Xml処理店舗 As String
            Public Xmlプリンター As String
            Public Xml週開始曜日 As String
        End Structure

        ''' <summary>
        ''' Holds the settings between pfc共通開始 and psb共通終了; until a file is read, every field is
        ''' Nothing.
        ''' </summary>
        Public Xml初期設定 As XmlData = New XmlData

        ''' <summary>
        ''' A single serializer for XmlData is used for both reading and writing, so the saved
        ''' format matches the format that is read.
        ''' </summary>
        ReadOnly serializer As XmlSerializer = New XmlSerializer(GetType(XmlData))

#End Region

#Region "共通開始・終了"
        ''' <summary>
        ''' The argument is not read. The whole file is deserialized in one step; any exception
        ''' (missing file, bad XML, unreadable encoding) returns False and leaves Xml初期設定 as it was
        ''' before the call.
        ''' </summary>
        Public Function pfc共通開始(ByVal objDummy As Object) As Boolean
            '------------------------------------------------------------------------------------------------------
            '   機能：共通初期設定ファイルを読み込む
            '   備考：ファイルが無い・読めない場合は False
            '------------------------------------------------------------------------------------------------------

            Try
                ' Using closes the reader before the method returns, so the settings file is not
                ' held open and psb共通終了 can later overwrite it.
                Using hReader As New StreamReader(mstrPATH & C_INI_FILE, Shift_JIS)
                    ' Deserialize returns Object, so the result is cast back to the structure, and
                    ' the whole structure is replaced at once.
                    Xml初期設定 = CType(serializer.Deserialize(hReader), XmlData)
                End Using
                Return True

            Catch ex As System.Exception
                Return False

            End Try

        End Function

        ''' <summary>
        ''' Overwrites the file (append False) with the current Xml初期設定. Unlike pfc共通開始, an
        ''' exception here is not caught and reaches the caller.
        ''' </summary>
        Public Sub psb共通終了()
            '------------------------------------------------------------------------------------------------------
            '   機能：共通初期設定ファイルへ書き戻す
            '------------------------------------------------------------------------------------------------------

            Using sWriter As New StreamWriter(mstrPATH & C_INI_FILE, False, Shift_JIS)
                serializer.Serialize(sWriter, Xml初期設定)
            End Using

        End Sub
#End Region

#Region "データベース"
        ''' <summary>
        ''' Creates a new connection on every call. If opening fails, the method returns False and
        ''' mcnnMate still refers to the unopened connection object.
        ''' </summary>
        Public Function pfcDBOpen() As Boolean
            '------------------------------------------------------------------------------------------------------
            '   機能：データベース接続（オラクルユーザーは共通初期設定より）
            '------------------------------------------------------------------------------------------------------

            Try
                mcnnMate = New OracleClient.OracleConnection
                ' Builds a string of the form "User Id=<user>;Password=<password>;Data
                ' Source=MATE".
                mcnnMate.ConnectionString = "User Id=" & Xml初期設定.Xmlオラクル & ";Password=" & gstrオラクルPassWord & ";Data Source=" & C_TNS
                mcnnMate.Open()
                Return True

            Catch ex As System.Exception
                Return False

            End Try

        End Function

        ''' <summary>
        ''' The query returns one row with two text columns. CInt drops leading zeros, so a time
        ''' text "093015" becomes the integer 93015.
        ''' </summary>
        Public Function pfcGetSysdate() As Boolean
            '//データベースの日付・時刻
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT to_char(now(), 'YYYYMMDD') AS sdate, to_char(now(), 'HH24MISS') AS stime")

            mintSYSDATE = CInt(dtb.Rows(0)("sdate"))
            mintSYSDATE_Time = CInt(dtb.Rows(0)("stime"))
            Return True

        End Function

        ''' <summary>
        ''' Each call advances the server sequence, so a number is consumed even if the caller never
        ''' prints with it.
        ''' </summary>
        Public Function pfcGetRrinrSEQ_999() As Boolean
            '//文書管理連番
            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT nextval('print_seq_999') AS seq")

            mintPrintSEQ_999 = CInt(dtb.Rows(0)("seq"))
            Return True

        End Function

        ''' <summary>
        ''' Both numbers are fetched in one IN query, and each row is matched to its slot by msgno.
        ''' The result compares the row count with the number of distinct requests. For example, 10
        ''' and 10 expects one row and fills both strings. For 10 and 20 where only 10 exists, one
        ''' row is not two, so the call returns False with mstrMsg_2 = "".
        ''' </summary>
        Public Function FncGET_MSG(ByVal intMsg1 As Integer, ByVal intMsg2 As Integer) As Boolean
            '------------------------------------------------------------------------------------------------------
            '   機能：メッセージマスタより２つのメッセージを取得する
            '   備考：どちらかが無い場合は False
            '------------------------------------------------------------------------------------------------------

            Dim dtb As DataTable = fncSQL_Select(mcnnMate, "SELECT msgno, msg FROM msg WHERE msgno IN (@p0, @p1)", intMsg1, intMsg2)
            Dim drow As DataRow

            mstrMsg_1 = ""
            mstrMsg_2 = ""

            For Each drow In dtb.Rows
                If CInt(drow("msgno")) = intMsg1 Then mstrMsg_1 = CStr(drow("msg"))
                If CInt(drow("msgno")) = intMsg2 Then mstrMsg_2 = CStr(drow("msg"))
            Next

            Return dtb.Rows.Count = If(intMsg1 = intMsg2, 1, 2)

        End Function
#End Region

#Region "ログ出力"
        ''' <summary>
        ''' Does nothing unless the settings value XmlLOG equals "ON". Each call opens the file,
        ''' appends one line and closes it again.
        ''' </summary>
        Public Sub psbログ出力(ByVal strText As String)
            '------------------------------------------------------------------------------------------------------
            '   機能：ログ出力（LOGフォルダ\PGMID_yyyyMMdd.log へ追記）
            '   備考：共通初期設定の LOG が ON の時のみ
            '------------------------------------------------------------------------------------------------------

            If Xml初期設定.XmlLOG <> "ON" Then Exit Sub

            ' CreateDirectory returns without error when the folder already exists, so it can run
            ' on every call.
            Directory.CreateDirectory(Xml初期設定.XmlLOG_PATH)

            ' Produces one file per program per day, for example "<PGMID>_yyyyMMdd.log" in the log
            ' folder, opened in append mode.
            Using sWriter As New StreamWriter(Path.Combine(Xml初期設定.XmlLOG_PATH, gstrPGMID & "_" & Format(Now, "yyyyMMdd") & ".log"), True, Shift_JIS)
                ' The line has comma-separated fields: date, time, program ID, terminal and text.
                ' strText is not quoted, so any comma inside it adds extra fields.
                sWriter.WriteLine(Format(Now, "yyyy/MM/dd,HH:mm:ss") & "," & gstrPGMID & "," & Xml初期設定.Xml端末 & "," & strText)
            End Using

        End Sub
#End Region

#Region "ＣＳＶ・ＰＤＦ保存"
        ''' <summary>
        ''' Callers set the title, path, name, filter and Filter_Chk fields first, then read
        ''' mintCSV_Write_Status before calling pfcCSV_Write_Item. Status is set to 1 on cancel, 2
        ''' when the name does not end with Filter_Chk, 9 when the file cannot be opened for
        ''' writing, and 0 otherwise.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            '------------------------------------------------------------------------------------------------------
            '   機能：保存ファイル選択ダイアログ
            '   備考：mintCSV_Write_Status 0:選択 1:中止 2:拡張子違い 9:書込不可
            '------------------------------------------------------------------------------------------------------

            Using dlg As New SaveFileDialog

                dlg.Title = mstrCSV_Write_Title
                ' GetFullPath resolves a relative path against the current directory.
                dlg.InitialDirectory = Path.GetFullPath(mstrCSV_Write_Path)
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter

                mstrCSV_Write_File_Name = ""

                ' Any result other than OK counts as a cancel; the file name stays "" and
                ' mstrCSV_Write_Path keeps its previous value.
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                    Exit Sub
                End If

                mstrCSV_Write_File_Name = dlg.FileName
                ' Stored before the extension check, so the folder is remembered even when the
                ' status becomes 2 or 9.
                mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)

            End Using

            ' When this check fails (status 2), mstrCSV_Write_File_Name still holds the rejected
            ' path.
            If Not mstrCSV_Write_File_Name.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                mintCSV_Write_Status = 2
                Exit Sub
            End If

            Try
                ' Append mode creates a missing file and leaves an existing file's contents
                ' untouched. The stream is closed at once; this only tests that the file can be
                ' opened for writing, and a new empty file stays on disk.
                File.Open(mstrCSV_Write_File_Name, FileMode.Append, FileAccess.Write).Close()
                mintCSV_Write_Status = 0

            Catch ex As System.Exception
                mintCSV_Write_Status = 9

            End Try

        End Sub

        ''' <summary>
        ''' strPGMID is not read. Pass blnAppend = False for the first line to truncate the file and
        ''' True for later lines; each call opens and closes the file.
        ''' </summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            '------------------------------------------------------------------------------------------------------
            '   機能：選択したファイルへ１行書き込む（Shift_JIS）
            '------------------------------------------------------------------------------------------------------

            Try
                Using sWriter As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Shift_JIS)
                    ' Trailing CR and LF are removed so that WriteLine adds exactly one line
                    ' break; "a,b" & vbCrLf is written as "a,b" followed by a single CRLF.
                    sWriter.WriteLine(strText.TrimEnd(ControlChars.Cr, ControlChars.Lf))
                End Using
                Return True

            Catch ex As System.Exception
                Return False

            End Try

        End Function
#End Region

    End Class

End Namespace
