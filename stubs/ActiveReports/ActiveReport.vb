'//////////////////////////////////////////////////////////////////////////////
'// ActiveReports（DataDynamics.ActiveReports）の代わりです。
'// 市販のレポートエンジンの代わりに、rpx レイアウトを読んでセクションと
'// コントロールを作り、1 ページを画像に描くだけの小さな描画部です。
'//////////////////////////////////////////////////////////////////////////////
Imports System.Xml

Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' レポート本体。LoadLayout で rpx を読み、Run で項目を差し込んで 1 ページを描く。
    ''' rpx の位置・大きさは 1/100 インチ、ページ画像は PAGE_DPI で描く。
    ''' </summary>
    Public Class ActiveReport

        Private Const PAGE_DPI As Integer = 200

        Private ReadOnly mlstSections As New List(Of Section)
        Private mintPageWidth As Integer
        Private mintPageHeight As Integer
        Private mintTopMargin As Integer

        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)

        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Document As New Document

        '// 名前でセクションを返す
        Public ReadOnly Property Sections(ByVal name As String) As Section
            Get
                Return mlstSections.Find(Function(sec) sec.Name = name)
            End Get
        End Property

#Region "レイアウト読込"
        '// type のアセンブリに埋め込まれた rpx を読み、ファイル順にセクションとコントロールを作る
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Dim xDoc As New XmlDocument
            Using stm As IO.Stream = type.Assembly.GetManifestResourceStream(resourceName)
                xDoc.Load(stm)
            End Using

            mintPageWidth = CInt(xDoc.DocumentElement.GetAttribute("PageWidth"))
            mintPageHeight = CInt(xDoc.DocumentElement.GetAttribute("PageHeight"))
            ' Only the top margin is read, and controls are drawn from the page's left edge,
            ' whereas the real engine also applies the report's left margin.
            mintTopMargin = CInt(Val(xDoc.DocumentElement.GetAttribute("TopMargin")))

            mlstSections.Clear()
            For Each xSec As XmlElement In xDoc.DocumentElement.SelectNodes("Section")
                '// Type 属性（ReportHeader, PageHeader, Detail …）がそのままクラス名
                Dim sec As Section = CType(pfcNew(xSec.GetAttribute("Type")), Section)
                sec.Name = xSec.GetAttribute("Type")
                sec.Height = CInt(Val(xSec.GetAttribute("Height")))
                For Each xCtl As XmlElement In xSec.SelectNodes("*")
                    '// 要素名（Label, TextBox, Line, Picture）がそのままクラス名
                    Dim ctl As ARControl = CType(pfcNew(xCtl.Name), ARControl)
                    ctl.subLoad(xCtl)
                    sec.Controls.Add(ctl)
                Next
                mlstSections.Add(sec)
            Next
        End Sub

        Private Function pfcNew(ByVal strClass As String) As Object
            Return Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType(GetType(ActiveReport).Namespace & "." & strClass))
        End Function
#End Region

#Region "実行"
        Public Sub Run()
            Run(False)
        End Sub

        '// syncDocument は代わりでは使わない（いつも同期で 1 ページを作る）
        Public Sub Run(ByVal syncDocument As Boolean)
            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            '----- DataField のあるコントロールへ Fields の値を差し込む
            For Each sec As Section In mlstSections
                For Each ctl As ARControl In sec.Controls
                    Dim txt As TextControlBase = TryCast(ctl, TextControlBase)
                    If txt IsNot Nothing AndAlso txt.DataField <> "" Then
                        txt.Text = Convert.ToString(Fields(txt.DataField).Value)
                    End If
                Next
            Next
            ' Format is raised once here for the single pass, whereas the real engine raises it
            ' for each detail record it prints.
            CType(Sections("Detail"), Detail).subFormat()

            '----- 1 ページを描く（セクションを上から順に積む）
            Dim bmp As New Bitmap(mintPageWidth * PAGE_DPI \ 100, mintPageHeight * PAGE_DPI \ 100)
            bmp.SetResolution(PAGE_DPI, PAGE_DPI)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.ScaleTransform(PAGE_DPI / 100.0F, PAGE_DPI / 100.0F)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                Dim intTop As Integer = mintTopMargin
                ' Every section, page footer included, follows straight after the one above it,
                ' whereas the real engine keeps the page footer at the bottom of the page.
                For Each sec As Section In mlstSections
                    For Each ctl As ARControl In sec.Controls
                        ctl.subDraw(g, intTop)
                    Next
                    intTop += sec.Height
                Next
            End Using
            Document.subPage_Set(bmp)
        End Sub
#End Region

    End Class

#Region "項目"
    Public Class Field
        Public Property Value As Object
    End Class

    Public Class FieldCollection
        Private ReadOnly mdicFields As New Dictionary(Of String, Field)

        Public Sub Add(ByVal name As String)
            mdicFields(name) = New Field
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                Return mdicFields(name)
            End Get
        End Property
    End Class
#End Region

#Region "セクション"
    Public MustInherit Class Section
        Public Property Name As String
        Public Property Height As Integer
        Public ReadOnly Property Controls As New List(Of ARControl)
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section

        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

        Friend Sub subFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ReportFooter
        Inherits Section
    End Class
#End Region

#Region "コントロール"
    '// 位置・大きさはセクション上端からの 1/100 インチ
    Public MustInherit Class ARControl
        Public Property Name As String
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Width As Integer
        Public Property Height As Integer

        Friend Overridable Sub subLoad(ByVal xCtl As XmlElement)
            Name = xCtl.GetAttribute("Name")
            Left = CInt(Val(xCtl.GetAttribute("Left")))
            Top = CInt(Val(xCtl.GetAttribute("Top")))
            Width = CInt(Val(xCtl.GetAttribute("Width")))
            Height = CInt(Val(xCtl.GetAttribute("Height")))
        End Sub

        Friend MustOverride Sub subDraw(ByVal g As Graphics, ByVal intSecTop As Integer)
    End Class

    '// Label と TextBox の共通部（文字・差し込み項目・フォント・寄せ）
    Public MustInherit Class TextControlBase
        Inherits ARControl

        Public Property Text As String = ""
        Public Property DataField As String = ""
        Public Property Font As Font
        Public Property Alignment As StringAlignment

        Friend Overrides Sub subLoad(ByVal xCtl As XmlElement)
            MyBase.subLoad(xCtl)
            Text = xCtl.GetAttribute("Text")
            DataField = xCtl.GetAttribute("DataField")
            '// フォントの大きさはポイント、描画単位（1/100 インチ）へ直す
            Font = New Font(xCtl.GetAttribute("FontName"), CSng(Val(xCtl.GetAttribute("FontSize"))) * 100.0F / 72.0F, _
                            If(xCtl.GetAttribute("Bold") = "True", FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Pixel)
            Alignment = If(xCtl.GetAttribute("Alignment") = "", StringAlignment.Near, _
                           CType([Enum].Parse(GetType(StringAlignment), xCtl.GetAttribute("Alignment")), StringAlignment))
        End Sub

        Friend Overrides Sub subDraw(ByVal g As Graphics, ByVal intSecTop As Integer)
            Using sf As New StringFormat With {.Alignment = Alignment, .LineAlignment = StringAlignment.Center}
                g.DrawString(Text, Font, Brushes.Black, New RectangleF(Left, intSecTop + Top, Width, Height), sf)
            End Using
        End Sub
    End Class

    Public Class Label
        Inherits TextControlBase
    End Class

    Public Class TextBox
        Inherits TextControlBase
    End Class

    '// (Left, Top) から (Left + Width, Top + Height) へ引く線
    Public Class Line
        Inherits ARControl

        Friend Overrides Sub subDraw(ByVal g As Graphics, ByVal intSecTop As Integer)
            g.DrawLine(Pens.Black, Left, intSecTop + Top, Left + Width, intSecTop + Top + Height)
        End Sub
    End Class

    '// 画像を縦横比のまま枠に収め、左右は中央に置く
    Public Class Picture
        Inherits ARControl

        Public Property Image As Image

        Friend Overrides Sub subDraw(ByVal g As Graphics, ByVal intSecTop As Integer)
            If Image Is Nothing Then Exit Sub
            Dim sngRate As Single = Math.Min(CSng(Width / Image.Width), CSng(Height / Image.Height))
            Dim sngW As Single = Image.Width * sngRate
            g.DrawImage(Image, Left + (Width - sngW) / 2, intSecTop + Top, sngW, Image.Height * sngRate)
        End Sub
    End Class
#End Region

End Namespace
