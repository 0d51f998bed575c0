'//////////////////////////////////////////////////////////////////////////////
'// ActiveReports（DataDynamics.ActiveReports.Viewer）の代わりです。
'// 上にツールバー、下にドキュメントの現在ページを Zoom 倍で表示するビューアーです。
'//////////////////////////////////////////////////////////////////////////////
Imports DataDynamics.ActiveReports.Toolbar

Namespace DataDynamics.ActiveReports.Viewer

    Public Enum ViewType
        Normal
    End Enum

    Public Class Viewer

#Region "***** 既定ボタン　******"
        Private Const TOOL_目次 As Integer = 1
        Private Const TOOL_印刷 As Integer = 2
        Private Const TOOL_コピー As Integer = 3
        Private Const TOOL_縮小 As Integer = 4
        Private Const TOOL_拡大 As Integer = 5
        Private Const TOOL_前頁 As Integer = 6
        Private Const TOOL_次頁 As Integer = 7
#End Region

        Private mobjDocument As Document

        Public Event ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs)

        Public ReadOnly Property ReportViewer As ReportViewer
        Public ReadOnly Property TableOfContents As New TableOfContents
        Public ReadOnly Property Toolbar As Global.DataDynamics.ActiveReports.Toolbar.Toolbar

        Public Sub New()
            InitializeComponent()
            ReportViewer = New ReportViewer(Me)
            Toolbar = New Global.DataDynamics.ActiveReports.Toolbar.Toolbar(tlsTools)
            AddHandler Toolbar.ToolClicked, AddressOf subTool_Click

            '----- 既定のボタン（呼出し側が RemoveAt(4) でコピー、RemoveAt(2) で印刷を消し、自前の印刷・終了ボタンを足す）
            For Each objTool As Button In {pfcTool("目次", TOOL_目次), pfcTool("", 0), pfcTool("印刷", TOOL_印刷), pfcTool("", 0), _
                                           pfcTool("コピー", TOOL_コピー), pfcTool("縮小", TOOL_縮小), pfcTool("拡大", TOOL_拡大), _
                                           pfcTool("", 0), pfcTool("前頁", TOOL_前頁), pfcTool("次頁", TOOL_次頁)}
                Toolbar.Tools.Insert(Integer.MaxValue, objTool)
            Next
        End Sub

        '// 見出しが空ならセパレーター
        Private Function pfcTool(ByVal strCaption As String, ByVal intId As Integer) As Button
            Return New Button With {.Caption = strCaption, .ToolTip = strCaption, .Id = intId, _
                                    .ButtonStyle = If(strCaption = "", ButtonStyle.Separator, ButtonStyle.Text)}
        End Function

        '// 設定した後でレポートが Run してページが出来ても表示し直す
        Public Property Document As Document
            Get
                Return mobjDocument
            End Get
            Set(ByVal value As Document)
                If mobjDocument IsNot Nothing Then RemoveHandler mobjDocument.PagesChanged, AddressOf subPage_Disp
                mobjDocument = value
                AddHandler mobjDocument.PagesChanged, AddressOf subPage_Disp
                subPage_Disp()
            End Set
        End Property

        '// 現在ページを Zoom 倍（1/100 インチ = 1 ドット）で表示する
        Friend Sub subPage_Disp()
            If mobjDocument Is Nothing OrElse mobjDocument.Pages.Count = 0 Then
                picPage.Image = Nothing
                Exit Sub
            End If
            ReportViewer.CurrentPage = Math.Max(0, Math.Min(ReportViewer.CurrentPage, mobjDocument.Pages.Count - 1))
            Dim img As Image = mobjDocument.Pages(ReportViewer.CurrentPage)
            picPage.Image = img
            picPage.Size = New Size(CInt(img.Width * 100 / img.HorizontalResolution * ReportViewer.Zoom), _
                                    CInt(img.Height * 100 / img.VerticalResolution * ReportViewer.Zoom))
        End Sub

        Private Sub subTool_Click(ByVal objTool As Button)
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(objTool))
            Select Case objTool.Id
                Case TOOL_印刷
                    mobjDocument.Print(True, True, False)
                Case TOOL_コピー
                    Clipboard.SetImage(picPage.Image)
                Case TOOL_縮小
                    ReportViewer.Zoom /= 1.25F
                Case TOOL_拡大
                    ReportViewer.Zoom *= 1.25F
                Case TOOL_前頁
                    ReportViewer.CurrentPage -= 1
                Case TOOL_次頁
                    ReportViewer.CurrentPage += 1
            End Select
        End Sub

    End Class

    ''' <summary>
    ''' 表示の設定。CurrentPage は 0 から数えるページ、Zoom は倍率。
    ''' MultiplePageCols / MultiplePageRows / ViewType は持つだけ（代わりは 1 ページ表示のみ）。
    ''' </summary>
    Public Class ReportViewer
        Private ReadOnly mobjViewer As Viewer
        Private mintCurrentPage As Integer
        Private msngZoom As Single = 1.0F

        Public Property MultiplePageCols As Integer
        Public Property MultiplePageRows As Integer
        Public Property ViewType As ViewType

        Friend Sub New(ByVal objViewer As Viewer)
            mobjViewer = objViewer
        End Sub

        Public Property CurrentPage As Integer
            Get
                Return mintCurrentPage
            End Get
            Set(ByVal value As Integer)
                If mintCurrentPage = value Then Exit Property
                mintCurrentPage = value
                mobjViewer.subPage_Disp()
            End Set
        End Property

        Public Property Zoom As Single
            Get
                Return msngZoom
            End Get
            Set(ByVal value As Single)
                msngZoom = value
                mobjViewer.subPage_Disp()
            End Set
        End Property
    End Class

    '// 代わりのレポートには目次が無いので持つだけ
    Public Class TableOfContents
        Public Property Text As String
        Public Property Width As Integer
    End Class

End Namespace
