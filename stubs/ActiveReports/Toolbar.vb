'//////////////////////////////////////////////////////////////////////////////
'// ActiveReports（DataDynamics.ActiveReports.Toolbar）の代わりです。
'// ビューアーのツールバーとそのボタンです。ボタンは ToolStrip に並べて表示します。
'//////////////////////////////////////////////////////////////////////////////
Namespace DataDynamics.ActiveReports.Toolbar

    Public Enum ButtonStyle
        Text
        TextAndIcon
        Separator
    End Enum

    '// 代わりにはイメージリストが無いので、TextAndIcon も文字だけを出す（ImageIndex は持つだけ）
    Public Class Button
        Public Property Caption As String = ""
        Public Property ToolTip As String = ""
        Public Property ImageIndex As Integer = -1
        Public Property ButtonStyle As ButtonStyle
        Public Property Id As Integer
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Tool As Button

        Public Sub New(ByVal objTool As Button)
            Tool = objTool
        End Sub
    End Class

    '// Insert は末尾より後の位置なら末尾に足す
    Public Class ToolsCollection
        Friend ReadOnly mlstTools As New List(Of Button)
        Private ReadOnly mobjToolbar As Toolbar

        Friend Sub New(ByVal objToolbar As Toolbar)
            mobjToolbar = objToolbar
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            mlstTools.RemoveAt(index)
            mobjToolbar.subTools_Disp()
        End Sub

        Public Sub Insert(ByVal index As Integer, ByVal tool As Button)
            mlstTools.Insert(Math.Min(index, mlstTools.Count), tool)
            mobjToolbar.subTools_Disp()
        End Sub
    End Class

    Public Class Toolbar
        Private ReadOnly mtlsStrip As ToolStrip

        Public ReadOnly Property Tools As ToolsCollection

        '// ボタンが押された時（ビューアーが ToolClick を起こす）
        Friend Event ToolClicked(ByVal tool As Button)

        Friend Sub New(ByVal tlsStrip As ToolStrip)
            mtlsStrip = tlsStrip
            Tools = New ToolsCollection(Me)
        End Sub

        Public Property Font As Font
            Get
                Return mtlsStrip.Font
            End Get
            Set(ByVal value As Font)
                mtlsStrip.Font = value
            End Set
        End Property

        '// Tools の並びで ToolStrip を作り直す
        Friend Sub subTools_Disp()
            mtlsStrip.Items.Clear()
            For Each tool As Button In Tools.mlstTools
                If tool.ButtonStyle = ButtonStyle.Separator Then
                    mtlsStrip.Items.Add(New ToolStripSeparator)
                    Continue For
                End If
                Dim tsb As New ToolStripButton(tool.Caption)
                tsb.ToolTipText = tool.ToolTip
                tsb.DisplayStyle = ToolStripItemDisplayStyle.Text
                AddHandler tsb.Click, Sub() RaiseEvent ToolClicked(tool)
                mtlsStrip.Items.Add(tsb)
            Next
        End Sub
    End Class

End Namespace
