Namespace cntHaedPanel

    ''' <summary>
    ''' 画面上部のヘッダーパネル。mcntHP_NAME の
    ''' 0=タイトル、1=名称、2=バージョン、3～8=項目名と値の組（店舗・端末・担当者）、11=プリンター名
    ''' を表示する。空の項目は何も表示しない。
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        ''' <summary>
        ''' Set the entries, then call mcntHP_Disp; entries 9 and 10 go to hidden labels.
        ''' </summary>
        Public mcntHP_NAME(11) As String           '//表示項目

        ''' <summary>
        ''' One label per mcntHP_NAME index, with the same numbering.
        ''' </summary>
        Private mlblName(11) As Label

        Public Sub New()
            Me.SuspendLayout()
            '//パネル自体もフォーカスを取らない
            SetStyle(ControlStyles.Selectable, False)
            Me.TabStop = False
            Me.BackColor = Color.FromArgb(&HDC, &HE6, &HF5)

            Dim i As Integer
            For i = 0 To 11
                mlblName(i) = New Label
                mlblName(i).AutoSize = False
                mlblName(i).BackColor = Color.Transparent
                mlblName(i).TextAlign = ContentAlignment.MiddleLeft
                mlblName(i).Font = New Font("MS UI Gothic", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                Me.Controls.Add(mlblName(i))
            Next
            '//タイトル
            mlblName(0).Font = New Font("MS UI Gothic", 20.25!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            mlblName(0).ForeColor = Color.Navy
            '//項目名（店舗番号: 端末番号: 担当者:）は右寄せ
            mlblName(3).TextAlign = ContentAlignment.MiddleRight
            mlblName(5).TextAlign = ContentAlignment.MiddleRight
            mlblName(7).TextAlign = ContentAlignment.MiddleRight
            mlblName(11).TextAlign = ContentAlignment.MiddleRight
            '//9,10 は未使用
            mlblName(9).Visible = False
            mlblName(10).Visible = False

            Me.Size = New Size(1008, 88)
            Me.ResumeLayout(False)
        End Sub

        '//Width に合わせて配置する（右側 250 を項目欄とする）
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)

            Dim intW As Integer = Me.ClientSize.Width
            Dim intH As Integer = Me.ClientSize.Height
            ' The right 250 pixels hold the label and value columns; everything to the left is for
            ' the title area.
            Dim intR As Integer = intW - 250
            ' Four rows fit in the height minus 8; for example, 88 gives 20 per row.
            Dim intRowH As Integer = (intH - 8) \ 4

            ' The title fills the left area above the bottom line that holds the name and version.
            mlblName(0).SetBounds(8, 4, intR - 16, intH - 30)
            mlblName(1).SetBounds(12, intH - 24, (intR - 16) \ 2, 20)
            mlblName(2).SetBounds(12 + (intR - 16) \ 2, intH - 24, (intR - 16) \ 2, 20)

            Dim i As Integer
            For i = 0 To 2
                ' Pairs are placed by i: labels 3 and 4 go on row 0, 5 and 6 on row 1, 7 and 8 on
                ' row 2. Each label is 90 wide, and its value is 150 wide at intR + 92.
                mlblName(3 + i * 2).SetBounds(intR, 4 + i * intRowH, 90, intRowH)
                mlblName(4 + i * 2).SetBounds(intR + 92, 4 + i * intRowH, 150, intRowH)
            Next
            ' The printer line sits on row 3 and starts 100 pixels left of the item column so that
            ' a long name fits in 342 pixels.
            mlblName(11).SetBounds(intR - 100, 4 + 3 * intRowH, 342, intRowH)
        End Sub

        '//全項目クリア
        Public Sub mcntHP_Init()
            ' After clearing, mcntHP_Disp shows every label as empty.
            Array.Clear(mcntHP_NAME, 0, mcntHP_NAME.Length)
        End Sub

        '//表示
        Public Sub mcntHP_Disp()
            Dim i As Integer
            For i = 0 To 11
                ' Labels change only here, so assigning mcntHP_NAME alone does not update the
                ' screen.
                mlblName(i).Text = mcntHP_NAME(i)
            Next
        End Sub

    End Class

End Namespace
