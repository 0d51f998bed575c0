'//////////////////////////////////////////////////////////////////////////////
'// ActiveReports（DataDynamics.ActiveReports）の代わりです。
'// レポートが作ったページ画像と、それを 1 枚ずつ印刷するプリンターです。
'//////////////////////////////////////////////////////////////////////////////
Imports System.Drawing.Printing

Namespace DataDynamics.ActiveReports

    Public Class Document

        '// ページ画像（解像度付きの Bitmap、大きさは用紙の大きさ）
        Public ReadOnly Property Pages As New List(Of Image)
        Public ReadOnly Property Printer As Printer

        '// ページが出来た時（ビューアーが表示し直す）
        Friend Event PagesChanged()

        Public Sub New()
            Printer = New Printer(Me)
        End Sub

        ''' <summary>
        ''' Each call replaces every page with this one image, so a document here never holds more
        ''' than one page, unlike ActiveReports, where running a report fills Pages with every page
        ''' it makes.
        ''' </summary>
        Friend Sub subPage_Set(ByVal imgPage As Image)
            Pages.Clear()
            Pages.Add(imgPage)
            RaiseEvent PagesChanged()
        End Sub

        '// showPrintDialog = True は印刷ダイアログを出し、キャンセルなら印刷しない
        '// usePrintingThread は代わりでは使わない（いつもこのスレッドで印刷する）
        Public Sub Print(ByVal showPrintDialog As Boolean, ByVal showStatusDialog As Boolean, ByVal usePrintingThread As Boolean)
            If showPrintDialog Then
                Using dlg As New PrintDialog
                    dlg.Document = Printer
                    If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                End Using
            End If
            If showStatusDialog Then
                Printer.PrintController = New PrintControllerWithStatusDialog(New StandardPrintController)
            Else
                Printer.PrintController = New StandardPrintController
            End If
            Printer.Print()
        End Sub

    End Class

    ''' <summary>
    ''' ページ画像を 1 ページずつ実寸で印刷する PrintDocument。向きは 1 ページ目の画像に合わせる。
    ''' </summary>
    Public Class Printer
        Inherits PrintDocument

        Private ReadOnly mobjDocument As Document
        Private mintPage As Integer

        Friend Sub New(ByVal objDocument As Document)
            mobjDocument = objDocument
        End Sub

        Public Property PrinterName As String
            Get
                Return PrinterSettings.PrinterName
            End Get
            Set(ByVal value As String)
                PrinterSettings.PrinterName = value
            End Set
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            mintPage = 0
            DefaultPageSettings.Landscape = mobjDocument.Pages(0).Width > mobjDocument.Pages(0).Height
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            '// ページ画像の大きさ（1/100 インチ）で描く（Mono の PageBounds は横向きでも縦のままのため）
            Dim img As Image = mobjDocument.Pages(mintPage)
            e.Graphics.DrawImage(img, 0, 0, img.Width * 100.0F / img.HorizontalResolution, img.Height * 100.0F / img.VerticalResolution)
            mintPage += 1
            e.HasMorePages = mintPage < mobjDocument.Pages.Count
            MyBase.OnPrintPage(e)
        End Sub

    End Class

End Namespace
