Imports System.IO
Imports MT0908.Frmプリント範囲

''' <summary>
''' F5, F6 and F7 of the inquiry screen. Windows' Alt+PrintScreen has no counterpart under Mono (and
''' Mono's clipboard gives no bitmap back to GetDataObject), so each test saves the inquiry screen's
''' image as ScreenImage.bmp in the working folder, as the capture would, before it presses the key.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' The printer's output folder under the user's Personal folder; tests compare its PDF count
    ''' before and after.
    ''' </summary>
    Private ReadOnly mstrPrinted As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")

    Public Sub New()
        TestData.Load()
        ' The folder is created so that GetFiles does not throw on a missing folder; this does
        ' nothing when it already exists.
        Directory.CreateDirectory(mstrPrinted)
    End Sub

    Private Shared Sub Capture(ByVal f As Form)
        Using bmp As New Bitmap(f.Width, f.Height)
            f.DrawToBitmap(bmp, New Rectangle(0, 0, f.Width, f.Height))
            ' A relative path, so the image lands in the working folder, where the program reads
            ' it.
            bmp.Save("ScreenImage.bmp", Imaging.ImageFormat.Bmp)
        End Using
    End Sub

    ''' <summary>Waits until the printer stand-in has written one more PDF than before.</summary>
    Private Function PrintedAfter(ByVal intBefore As Integer) As Boolean
        ' Polls every 200 ms for at most 20 seconds. The count is taken again after the loop, so a
        ' timeout yields False instead of throwing.
        Dim dtmEnd As DateTime = Now.AddSeconds(20)
        Do Until Directory.GetFiles(mstrPrinted, "*.pdf").Length > intBefore OrElse Now > dtmEnd
            Threading.Thread.Sleep(200)
        Loop
        Return Directory.GetFiles(mstrPrinted, "*.pdf").Length > intBefore
    End Function

    <Fact>
    Public Sub F5_PreviewsTheScreenAsOnePage_AndItsF9PrintsThroughTheDialog()
        Dim intPages As Integer
        ' Counted before the run, so only a PDF written by this test passes, not a leftover one.
        Dim intBefore As Integer = Directory.GetFiles(mstrPrinted, "*.pdf").Length
        Dim intLog As Integer = Session.Log().Length
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Query(f, "9001"))
        s.On(Of FrmMT0908_問合せ)(Sub(f)
                                      Capture(f)
                                      Session.Press(f, Keys.F5)
                                  End Sub)
        ' The condition waits until the viewer's document has at least one page, so the count is
        ' not read while the document is still empty.
        s.Step_(Function() Session.Open(Of mFrmRptPrint)() IsNot Nothing AndAlso Session.Open(Of mFrmRptPrint)().Viewer1.Document.Pages.Count > 0,
                Sub()
                    intPages = Session.Open(Of mFrmRptPrint)().Viewer1.Document.Pages.Count
                    ' F9 on the viewer opens a PrintDialog; the next step finds it through its
                    ' form and clicks its accept button by field name.
                    Session.Press(Session.Open(Of mFrmRptPrint)().Viewer1, Keys.F9)
                End Sub)
        s.Step_(Function() Session.Dialog(Of PrintDialog)() IsNot Nothing,
                Sub() Session.Part(Of Button)(Session.Dialog(Of PrintDialog)(), "accept_button").PerformClick())
        s.On(Of FrmMT0908_問合せ)(Sub(f) Session.Press(f, Keys.F1))
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
        s.Run()
        ' The captured screen must fit on a single page.
        Assert.Equal(1, intPages)
        Assert.True(PrintedAfter(intBefore))
        ' The 8-digit document serial changes each run, so it is matched as a pattern.
        Assert.Matches("売掛問合せ表示プレビュー ,文書管理連番 :\d{8},担当者 : 1", Session.Log().Substring(intLog))
    End Sub

    <Fact>
    Public Sub F6_PrintsAtOnceOnTheScreenDefinitionsPrinter()
        ' F6 prints on the printer named in the screen definition; when the file is missing, a run
        ' that only presses F1 makes the program create it.
        Dim strDef As String = Session.Ini("MT0908_売掛問合せ表.xml")
        If Not File.Exists(strDef) Then
            Dim first As New Session
            first.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
            first.Run()
        End If
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' Read and written in Shift_JIS to keep the file's encoding. Only an empty printer element
        ' is replaced, by "PDF".
        File.WriteAllText(strDef, File.ReadAllText(strDef, sjis).Replace("<Xmlプリンター />", "<Xmlプリンター>PDF</Xmlプリンター>"), sjis)
        Dim strMsg As String = "", strPrinter As String = ""
        Dim intBefore As Integer = Directory.GetFiles(mstrPrinted, "*.pdf").Length
        Dim intLog As Integer = Session.Log().Length
        Try
            Dim s As New Session
            s.On(Of mFrmプリント範囲)(Sub(f)
                                      ' Heading slot 11 shows the definition's printer, which is
                                      ' read before the query.
                                      strPrinter = f.CntHP.mcntHP_NAME(11)
                                      Session.Query(f, "9001")
                                  End Sub)
            s.On(Of FrmMT0908_問合せ)(Sub(f)
                                          Capture(f)
                                          Session.Press(f, Keys.F6)
                                          ' Read after F6 returns and before F1 closes the screen.
                                          strMsg = f.CntFP.mcntFPstrMsg
                                          Session.Press(f, Keys.F1)
                                      End Sub)
            s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
            s.Run()
        Finally
            ' Deleting the changed definition lets the next start create it again with an empty
            ' printer element.
            File.Delete(strDef)
        End Try
        Assert.Equal("PDF", strPrinter)
        Assert.Equal("印字しました。", strMsg)
        Assert.True(PrintedAfter(intBefore))
        Assert.Matches("売掛問合せ表示即印字 ,文書管理連番 :\d{8},担当者 : 1", Session.Log().Substring(intLog))
    End Sub

    <Fact>
    Public Sub F7_WritesTheChosenPdf_CancelAndWrongNameSaySo()
        ' The target is deleted first, so the file read at the end is this run's output.
        Dim strPdf As String = Path.Combine(Path.GetTempPath(), "MT0908_test.PDF")
        File.Delete(strPdf)
        Dim lstSeen As New List(Of String)
        Dim intLog As Integer = Session.Log().Length
        Dim s As New Session
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Query(f, "9001"))
        ' Three rounds: a valid PDF name, a cancel (empty name), and a .txt name. strChosen gives
        ' each round's lambdas their own name.
        For Each strName As String In {strPdf, "", Path.Combine(Path.GetTempPath(), "MT0908_test.txt")}
            Dim strChosen As String = strName
            s.On(Of FrmMT0908_問合せ)(Sub(f)
                                          Capture(f)
                                          Session.Press(f, Keys.F7)
                                      End Sub)
            s.Step_(Function() Session.Dialog(Of SaveFileDialog)() IsNot Nothing,
                    Sub()
                        Dim dlg As SaveFileDialog = Session.Dialog(Of SaveFileDialog)()
                        lstSeen.Add(String.Join("|", dlg.Title, Path.GetFileName(dlg.InitialDirectory), dlg.FileName, dlg.Filter))
                        If strChosen = "" Then
                            Session.Part(Of Button)(dlg, "cancelButton").PerformClick()
                        Else
                            Session.Part(Of ComboBox)(dlg, "fileNameComboBox").Text = strChosen
                            Session.Part(Of Button)(dlg, "openSaveButton").PerformClick()
                        End If
                    End Sub)
            ' Once the dialog has closed, the condition screen's function-panel message is
            ' recorded. lstSeen thus alternates dialog settings and message, which puts the
            ' messages at 1, 3 and 5.
            s.On(Of FrmMT0908_問合せ)(Sub(f) lstSeen.Add(gFrmプリント範囲.CntFP.mcntFPstrMsg))
        Next
        s.On(Of FrmMT0908_問合せ)(Sub(f) Session.Press(f, Keys.F1))
        s.On(Of mFrmプリント範囲)(Sub(f) Session.Press(f, Keys.F1))
        s.Run()
        ' Title, last folder of the initial directory, default file name and filter of the first
        ' dialog.
        Assert.Equal("売掛問合せ表示ＰＤＦ書出し|PDF|売掛問合せ表示_MT0908.PDF|PDFファイル(*.pdf)|*.PDF", lstSeen(0))
        Assert.Equal({"ＰＤＦ書出しを行います。", "ファイルの保存を中止しました。", "ファイル名が違います。拡張子はＰＤＦです。"}, {lstSeen(1), lstSeen(3), lstSeen(5)})
        Dim strText As String = File.ReadAllText(strPdf, Text.Encoding.ASCII)
        Assert.StartsWith("%PDF", strText)
        ' The pattern matches page objects but not the /Pages tree, so a single match means
        ' exactly one page.
        Assert.Single(Text.RegularExpressions.Regex.Matches(strText, "/Type\s*/Page\b(?!s)"))
        Assert.Matches("売掛問合せ表示ＰＤＦ ,文書管理連番 :\d{8},担当者 : 1", Session.Log().Substring(intLog))
    End Sub

End Class
