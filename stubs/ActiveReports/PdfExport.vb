'//////////////////////////////////////////////////////////////////////////////
'// ActiveReports（DataDynamics.ActiveReports.Export.Pdf）の代わりです。
'// ドキュメントのページ画像を 1 ページずつ PDF に書きます（PDFsharp を使う）。
'//////////////////////////////////////////////////////////////////////////////
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace DataDynamics.ActiveReports.Export.Pdf

    <Flags()> _
    Public Enum PdfPermissions
        None = 0
        AllowPrint = 1
        AllowModify = 2
        AllowCopy = 4
        AllowModifyAnnotations = 8
        AllowFillIn = 16
        AllowAccessibleReaders = 32
        AllowAssembly = 64
    End Enum

    '// 許可は暗号化した PDF でだけ効く。代わりは暗号化しないので持つだけ（すべて許可と同じ）
    Public Class PdfSecurity
        Public Property Permissions As PdfPermissions
    End Class

    Public Class PdfExport
        Inherits System.ComponentModel.Component

        Public ReadOnly Property Security As New PdfSecurity

        '// ページ画像の大きさ（ドット ÷ 解像度）をそのまま PDF のページの大きさにする
        Public Sub Export(ByVal document As Document, ByVal filePath As String)
            Using pdf As New PdfDocument
                For Each img As Image In document.Pages
                    Dim page As PdfPage = pdf.AddPage()
                    page.Width = XUnit.FromPoint(img.Width * 72 / img.HorizontalResolution)
                    page.Height = XUnit.FromPoint(img.Height * 72 / img.VerticalResolution)
                    Using stm As New MemoryStream
                        ' Each page goes into the PDF as a PNG picture, so its text cannot be
                        ' selected or searched, unlike the real export, which writes the text
                        ' itself.
                        img.Save(stm, Imaging.ImageFormat.Png)
                        stm.Position = 0
                        Using ximg As XImage = XImage.FromStream(stm), gfx As XGraphics = XGraphics.FromPdfPage(page)
                            gfx.DrawImage(ximg, 0, 0, page.Width.Point, page.Height.Point)
                        End Using
                    End Using
                Next
                pdf.Save(filePath)
            End Using
        End Sub

    End Class

End Namespace
