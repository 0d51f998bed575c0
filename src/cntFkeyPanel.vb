Namespace cntFkeyPanel

    ''' <summary>
    ''' 画面下部のファンクションキーパネル。上段にメッセージ行と進捗バー、中段に F1～F12、
    ''' 下段に Shift+F1～F12（13～24）のボタンを並べる。配置は Width に合わせて行う。
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

#Region "***** 公開変数定義　******"

        ''' <summary>
        ''' Index 0 is a master switch. A key works only when both (0) and its own slot are True.
        ''' Slots 1 to 12 are F1 to F12 and slots 13 to 24 are the Shift row.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean      '//使用可否 (0)=パネル全体
        ''' <summary>
        ''' An empty or Nothing name hides that button the next time cntsubFP_Disp(C_Disp_Fkey)
        ''' runs.
        ''' </summary>
        Public mcntFPstrL_NAME(24) As String       '//キー名称 "F1"
        Public mcntFPstrB_NAME(24) As String       '//ボタン名称 "終了"
        Public mcntFPcolBColor(24) As Color        '//背景色
        Public mcntFPcolFColor(24) As Color        '//文字色
        Public mcntFPstrMsg As String = ""         '//メッセージ
        ''' <summary>
        ''' When (1) is 0 the bar is hidden and the message line takes the full width.
        ''' </summary>
        Public mcntFPintPbar(1) As Integer         '//(0)=全ステップ数 (1)=現在ステップ

        ''' <summary>
        ''' 使用可能なキーが押された（クリックされた）時に、キー番号（1～24）を通知する。
        ''' </summary>
        Public Event cntFkey_Down(ByVal e As Integer)

#End Region

#Region "***** 内部定義　******"

        ''' <summary>
        ''' These are the values cntsubFP_Disp acts on; any other value does nothing.
        ''' </summary>
        Public Const C_Disp_Fkey As Integer = 1  'キー再表示
        Public Const C_Disp_Msg As Integer = 5   'メッセージ再表示
        Public Const C_Disp_Pbar As Integer = 6  '進捗バー再表示

        ''' <summary>
        ''' Index 0 is never filled; buttons 1 to 24 carry their index in Tag.
        ''' </summary>
        Private mbtnFkey(24) As FkeyButton
        Private mlblMsg As Label
        Private mpbrStep As ProgressBar

        ''' <summary>
        ''' フォーカスを取らないボタン（テキストボックスの Leave チェックを起こさない）。
        ''' </summary>
        Private Class FkeyButton
            Inherits Button
            ''' <summary>
            ''' Because the button is not selectable, clicking it does not take focus from the
            ''' current text box, so that box's Leave handling does not run.
            ''' </summary>
            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
                TabStop = False
                UseVisualStyleBackColor = False
            End Sub
        End Class

#End Region

        ''' <summary>
        ''' All buttons start hidden; callers fill the public arrays and then call cntsubFP_Disp.
        ''' </summary>
        Public Sub New()
            Me.SuspendLayout()
            '//パネル自体もフォーカスを取らない
            SetStyle(ControlStyles.Selectable, False)
            Me.TabStop = False

            mlblMsg = New Label
            mlblMsg.BorderStyle = BorderStyle.FixedSingle
            mlblMsg.BackColor = Color.White
            mlblMsg.ForeColor = Color.Blue
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mlblMsg.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            Me.Controls.Add(mlblMsg)

            mpbrStep = New ProgressBar
            mpbrStep.Visible = False
            Me.Controls.Add(mpbrStep)

            Dim i As Integer
            For i = 1 To 24
                mbtnFkey(i) = New FkeyButton
                ' subFkey_Click reads this Tag back to get the key number.
                mbtnFkey(i).Tag = i
                mbtnFkey(i).Visible = False
                If i <= 12 Then
                    mbtnFkey(i).Font = New Font("MS UI Gothic", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                Else
                    mbtnFkey(i).Font = New Font("MS UI Gothic", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                End If
                AddHandler mbtnFkey(i).Click, AddressOf subFkey_Click
                Me.Controls.Add(mbtnFkey(i))
            Next

            ' Default size only; OnLayout repositions the parts from the actual client size.
            Me.Size = New Size(1016, 100)
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>
        ''' Runs on every resize, so button positions follow the panel width.
        ''' </summary>
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            subFP_Layout()
        End Sub

        '//Width に合わせて部品を配置する
        Private Sub subFP_Layout()
            Dim intW As Integer = Me.ClientSize.Width
            Dim intH As Integer = Me.ClientSize.Height
            Const C_Gap As Integer = 2       'ボタン間
            Const C_Group As Integer = 8     '４キー毎の区切り

            ' Twelve buttons share the width after 13 gaps and two group breaks. For example, 1016
            ' wide gives (1016 - 26 - 16) \ 12 = 81.
            Dim intBtnW As Integer = (intW - C_Gap * 13 - C_Group * 2) \ 12
            Const C_MsgH As Integer = 22     'メッセージ行
            Const C_Row2H As Integer = 26    'Shift 段（１行表示）
            ' For a height of 100, the F1 to F12 row is 100 - 22 - 6 - 26 = 46 high.
            Dim intRow1H As Integer = intH - C_MsgH - C_Gap * 3 - C_Row2H

            '//進捗バー表示中はメッセージ行を縮める
            mpbrStep.SetBounds(intW - intW \ 4 - C_Gap, 0, intW \ 4, C_MsgH)
            mlblMsg.SetBounds(C_Gap, 0, intW - C_Gap * 2, C_MsgH)
            ' With the bar active, the message line ends two gaps before it, for example 760 - 4 =
            ' 756 wide.
            If mcntFPintPbar(1) <> 0 Then mlblMsg.Width = mpbrStep.Left - C_Gap * 2

            Dim i As Integer
            Dim intX As Integer
            For i = 0 To 11
                ' i \ 4 is 0, 1 or 2, so F5 and F9 each start 8 pixels further right. With i = 4
                ' and button width 81, that is 2 + 4 * 83 + 8 = 342.
                intX = C_Gap + i * (intBtnW + C_Gap) + (i \ 4) * C_Group
                mbtnFkey(i + 1).SetBounds(intX, C_MsgH + C_Gap, intBtnW, intRow1H)
                ' Each Shift button sits directly under the F key with the same column index.
                mbtnFkey(i + 13).SetBounds(intX, C_MsgH + C_Gap * 2 + intRow1H, intBtnW, C_Row2H)
            Next
        End Sub

#Region "***** 公開メソッド　******"

        '//全項目クリア
        Public Sub mcntFP_Init()
            ' Array.Clear sets Booleans to False, strings to Nothing, colors to Color.Empty and
            ' integers to 0. The buttons do not change until cntsubFP_Disp(C_Disp_Fkey) is called.
            Array.Clear(mcntFPintF_FUNC, 0, mcntFPintF_FUNC.Length)
            Array.Clear(mcntFPstrL_NAME, 0, mcntFPstrL_NAME.Length)
            Array.Clear(mcntFPstrB_NAME, 0, mcntFPstrB_NAME.Length)
            Array.Clear(mcntFPcolBColor, 0, mcntFPcolBColor.Length)
            Array.Clear(mcntFPcolFColor, 0, mcntFPcolFColor.Length)
            Array.Clear(mcntFPintPbar, 0, mcntFPintPbar.Length)
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>
        ''' 1=キー、5=メッセージ行、6=進捗バー を再表示する。
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intNo As Integer)
            Select Case intNo
                Case C_Disp_Fkey
                    Dim i As Integer
                    For i = 1 To 24
                        With mbtnFkey(i)
                            ' Len(Nothing) is 0, so names cleared by mcntFP_Init also hide their
                            ' buttons.
                            If Len(mcntFPstrL_NAME(i)) = 0 Then
                                .Visible = False
                            Else
                                '//F1～F12 は２行、Shift 段は１行
                                .Text = mcntFPstrL_NAME(i) & If(i <= 12, vbCrLf, " ") & mcntFPstrB_NAME(i)
                                .BackColor = mcntFPcolBColor(i)
                                .ForeColor = mcntFPcolFColor(i)
                                ' The button is enabled only when both the master switch and its
                                ' own slot are True.
                                .Enabled = mcntFPintF_FUNC(0) And mcntFPintF_FUNC(i)
                                .Visible = True
                            End If
                        End With
                    Next

                Case C_Disp_Msg
                    mlblMsg.Text = mcntFPstrMsg

                Case C_Disp_Pbar
                    If mcntFPintPbar(1) = 0 Then
                        mpbrStep.Visible = False
                    Else
                        ' Max keeps Maximum at least 1 when the total is 0, and Min stops a
                        ' current step above the total from exceeding Maximum.
                        mpbrStep.Maximum = Math.Max(mcntFPintPbar(0), 1)
                        mpbrStep.Value = Math.Min(mcntFPintPbar(1), mpbrStep.Maximum)
                        mpbrStep.Visible = True
                    End If
                    ' Layout is redone so the message width follows whether the bar is shown.
                    subFP_Layout()
            End Select
        End Sub

        ''' <summary>
        ''' キー番号 intNo が使用可能なら cntFkey_Down を発生させる。
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intNo As Integer)
            ' Uses the same test as the button's enabled state, so keys that forms route here
            ' respect disabled slots. An intNo outside 0 to 24 raises IndexOutOfRangeException.
            If mcntFPintF_FUNC(0) And mcntFPintF_FUNC(intNo) Then
                RaiseEvent cntFkey_Down(intNo)
            End If
        End Sub

#End Region

        Private Sub subFkey_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Tag was set to the key number in New.
            cntFkey_Down_Chk(CInt(CType(sender, Control).Tag))
        End Sub

    End Class

End Namespace
