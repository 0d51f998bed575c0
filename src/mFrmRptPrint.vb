' Produces a report from a saved screen image in one of three modes chosen by gintPrintType: 1
' previews it in Viewer1, 2 prints it at once and 3 exports it to PDF. Each mode loads
' ScreenImage.bmp into the report's Picture, from the working folder, or from LOCALUSER\<user id>
' when gintSYS_TYPE is not 0, and writes a log line with the print sequence number. Shown reshapes
' the viewer toolbar, and the F9/F1 keys or the added buttons lead to subPRINT_Go or Close.
Imports System.IO
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Export.Pdf
Imports DataDynamics.ActiveReports.Toolbar
Imports DataDynamics.ActiveReports.Viewer
Imports MT0908.ModMT0908_Main

Public Class mFrmRptPrint
    Private Const mstrPGMID As String = "mFrmRptPrint"

    Private Sub mFrmRptPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Set True only when an installed printer name equals gstrIniプリンター; otherwise it stays
        ' False, which sends the job to the dialog-based fallback.
        Dim mblnPrifn_flg As Boolean
        Dim fstr As FileStream

        '印刷時間・印刷連番---------------------------------------------
        gobjCommDB.pfcGetSysdate()
        gobjCommDB.pfcGetRrinrSEQ_999()
        '---------------------------------------------------------------

        Select Case gintPrintType
            Case 1
                'プレビュー
                Dim t1 As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Thread1))
                t1.IsBackground = True
                ' The apartment state must be set before Start, because it cannot be changed once
                ' the thread is running.
                t1.SetApartmentState(System.Threading.ApartmentState.STA)
                t1.Start()
                ' Full-width and half-width spaces are stripped from the title, and the sequence
                ' is padded to eight digits, e.g. 42 becomes 00000042; the staff code uses ####0,
                ' so 0 still prints as 0.
                gobjCommDB.psbログ出力( _
                    "mFrmRptPrint," & _
                    Replace(Replace(gHeaderTitle, "　", ""), " ", "") & _
                    "プレビュー ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") & _
                    ",担当者 : " & Format(glngIni担当者, "####0"))
            Case 2
                Dim rpt As New RptMT0908_Out

                '即印字
                If gobjCommDB.gintSYS_TYPE = 0 Then
                    fstr = New FileStream("ScreenImage.bmp", FileMode.Open, FileAccess.Read)
                Else
                    fstr = New FileStream("LOCALUSER\" _
                            & gobjCommDB.gstrUSER_ID + "\ScreenImage.bmp", FileMode.Open, FileAccess.Read)
                End If

                Try
                    rpt.Picture.Image = System.Drawing.Image.FromStream(fstr)
                    mblnPrifn_flg = False
                    Viewer1.Document = rpt.Document

                    'プリンター名が無くてもログイン時のプリンター名で印字出来る様にする
                    If gstrPrinterNm.Trim() = "" Then
                        '無処理
                    Else
                        gstrIniプリンター = gstrPrinterNm
                    End If

                    ' With no configured printer, or the literal NON, the report prints with the
                    ' first two Print arguments True, which in ActiveReports shows the print and
                    ' progress dialogs.
                    If gstrIniプリンター = "" Or gstrIniプリンター = "NON" Then
                        rpt.Run(False)
                        rpt.Document.Print(True, True, False)
                    Else
                        Dim strPrtName As String
                        ' The match is an exact string comparison, so a name with extra spaces
                        ' misses and falls back to the dialog print below.
                        For Each strPrtName In Drawing.Printing.PrinterSettings.InstalledPrinters
                            If strPrtName = gstrIniプリンター Then
                                rpt.Document.Printer.PrinterName = gstrIniプリンター
                                rpt.Run(False)
                                rpt.Document.Print(False, False, False)
                                mblnPrifn_flg = True
                                Exit For
                            End If
                        Next
                        If mblnPrifn_flg = False Then
                            rpt.Run(False)
                            rpt.Document.Print(True, True, False)
                        End If
                    End If
                Finally
                    ' Closing in Finally releases the bitmap file handle even if loading or
                    ' printing throws.
                    fstr.Close()
                End Try
                Me.Close()

                gobjCommDB.psbログ出力( _
                      "mFrmRptPrint," & _
                      Replace(Replace(gHeaderTitle, "　", ""), " ", "") & _
                      "即印字 ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") & _
                      ",担当者 : " & Format(glngIni担当者, "####0"))

            ' Unlike mode 2, no printer is chosen; the run report is exported to the path held in
            ' mstrCSV_Write_File_Name.
            Case 3
                '簡易ＰＤＦ
                Dim rpt As New RptMT0908_Out
                If gobjCommDB.gintSYS_TYPE = 0 Then
                    fstr = New FileStream("ScreenImage.bmp", FileMode.Open, FileAccess.Read)
                Else
                    fstr = New FileStream("LOCALUSER\" _
                            & gobjCommDB.gstrUSER_ID + "\ScreenImage.bmp", FileMode.Open, FileAccess.Read)
                End If
                Try
                    rpt.Picture.Image = System.Drawing.Image.FromStream(fstr)
                    Viewer1.Document = rpt.Document
                    rpt.Run()
                    PdfExport1.Export(rpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
                Finally
                    fstr.Close()
                End Try
                Me.Close()

                gobjCommDB.psbログ出力( _
                    "mFrmRptPrint," _
                    & Replace(Replace(gHeaderTitle, "　", ""), " ", "") _
                    & "ＰＤＦ ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") _
                    & ",担当者 : " & Format(glngIni担当者, "####0"))
        End Select

    End Sub

    Public Delegate Sub CreatereportDelegate()
    ''' <summary>
    ''' Runs on the background thread; Invoke blocks it until subCreateRun finishes on the thread
    ''' that owns the Viewer1 control.
    ''' </summary>
    Private Sub Thread1()
        Viewer1.Invoke(New CreatereportDelegate(AddressOf subCreateRun))
    End Sub


    ''' <summary>
    ''' Loads the image the same way as modes 2 and 3, but only runs the report into the viewer for
    ''' preview and prints nothing.
    ''' </summary>
    Private Sub subCreateRun()
        Dim rpt As New RptMT0908_Out
        Dim fstr As FileStream
        If gobjCommDB.gintSYS_TYPE = 0 Then
            fstr = New FileStream("ScreenImage.bmp", FileMode.Open, FileAccess.Read)
        Else
            fstr = New FileStream("LOCALUSER\" & _
                    gobjCommDB.gstrUSER_ID + "\ScreenImage.bmp", FileMode.Open, FileAccess.Read)
        End If

        Try
            rpt.Picture.Image = System.Drawing.Image.FromStream(fstr)
            Viewer1.Document = rpt.Document
            rpt.Run()
        Finally
            fstr.Close()
        End Try

    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown


        With Me
            .StartPosition = FormStartPosition.CenterScreen

            '最大化、最小化のボタンを消す
            .MaximizeBox = False
            .MinimizeBox = False
            .FormBorderStyle = FormBorderStyle.Fixed3D
            .BringToFront()

            'プレビューの拡大率を設定する
            .Viewer1.ReportViewer.Zoom = 0.83F
            'ツールバーの余計なボタンを消す
            .Viewer1.Toolbar.Tools.RemoveAt(4)
            .Viewer1.Toolbar.Tools.RemoveAt(2)

            Dim ButtonPrint As New DataDynamics.ActiveReports.Toolbar.Button
            With ButtonPrint
                .Caption = "F9 印刷"              ' ボタンのキャプション
                .ToolTip = "印刷"                 ' ボタンのツールチップ
                .ImageIndex = 1                     ' ボタンのイメージリストインデックス
                .ButtonStyle = ButtonStyle.TextAndIcon ' ボタンのスタイル
                ' Viewer1_ToolClick tests Ids 333 and 444 to tell the two added buttons apart.
                .Id = 333                           ' ボタンIDを333に設定
            End With
            Viewer1.Toolbar.Tools.Insert(20, ButtonPrint)
            ButtonPrint = Nothing

            Dim ButtonClose As New DataDynamics.ActiveReports.Toolbar.Button
            With ButtonClose
                .Caption = "F1 終了"             ' ボタンのキャプション
                .ToolTip = "終了"                ' ボタンのツールチップ
                .ButtonStyle = ButtonStyle.Text  ' ボタンのスタイル
                .Id = 444                          ' ボタンのIDを444に設定
            End With
            Viewer1.Toolbar.Tools.Insert(2, ButtonClose)
            ButtonClose = Nothing
        End With
    End Sub

    Private Sub Viewer1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Viewer1.KeyDown
        If e.KeyCode = Keys.F1 Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F9 Then
            Call subPRINT_Go()
        End If
    End Sub

    Private Sub Viewer1_ToolClick(ByVal sender As Object, ByVal e As DataDynamics.ActiveReports.Toolbar.ToolClickEventArgs) Handles Viewer1.ToolClick

        If e.Tool.Id = 333 Then
            Call subPRINT_Go()
        ElseIf e.Tool.Id = 444 Then
            Me.Close()
        End If


    End Sub

    Private Sub subPRINT_Go()
        '印刷メニュー表示
        '画面消去
        Me.Refresh()

        Dim pd As New PrintDialog
        pd.Document = Viewer1.Document.Printer
        pd.AllowPrintToFile = False
        ' For multi-page documents the dialog opens with a range covering every page, e.g. 3 pages
        ' gives From 1 To 3; a single-page document keeps the dialog's default range.
        If Viewer1.Document.Pages.Count > 1 Then
            pd.AllowSomePages = True
            pd.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.SomePages
            pd.PrinterSettings.FromPage = 1
            pd.PrinterSettings.ToPage = Viewer1.Document.Pages.Count
        End If
        If pd.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
            ' No dialogs are shown here because the user has already confirmed the printer and
            ' range above; cancelling leaves the form open.
            Viewer1.Document.Print(False, False, False)
            Me.Cursor = Cursors.Default
            pd = Nothing
            Me.Close()
        End If
        pd = Nothing

    End Sub

    ''' <summary>
    ''' Closes the form when printing ends; its parameters match a PrintEventHandler.
    ''' </summary>
    Private Sub onEndPrint(ByVal sender As System.Object, _
                        ByVal e As System.Drawing.Printing.PrintEventArgs)
        Me.Close()
    End Sub

End Class
