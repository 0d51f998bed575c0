Namespace NnsTextBox

    ''' <summary>
    ''' 入力用テキストボックス。入った時の全選択、Enter で次項目、Shift_JIS バイト数の上限、
    ''' 離れる時の初期値補完と数値範囲チェック（NnsErrValue）を行う。
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            ALL_CHAR
        End Enum

        Public Enum USE_MODE
            NNS_CHAR
        End Enum

        ''' <summary>
        ''' All boxes share this encoding to count bytes, so a full-width character counts as two
        ''' toward NnsMaxByte.
        ''' </summary>
        Private Shared ReadOnly Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

#Region "***** プロパティ　******"

        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.ALL_CHAR
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""          '//空で離れた時の値
        Public Property NnsErrValue As Boolean              '//範囲外・数値以外で True
        Public Property NnsExitCheck As Boolean             '//離れる時に範囲チェックする
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer = 32767       '//Shift_JIS バイト数の上限
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE = USE_MODE.NNS_CHAR
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean             '//Enter で次項目へ
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean                '//入った時に全選択
        Public Property Nnsﾏｲﾅｽ As Boolean

#End Region

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then SelectAll()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            ' Enter moves forward to the next tab stop in the form, wrapping after the last one.
            ' SuppressKeyPress keeps the Enter from reaching KeyPress.
            If NnsNextFocus And e.KeyCode = Keys.Enter And Not e.Handled Then
                e.SuppressKeyPress = True
                FindForm.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        '//入力後のバイト数が NnsMaxByte を超える文字は受け付けない
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            ' MyBase raises the KeyPress event first. So characters a handler already refused, and
            ' control keys like Backspace, skip the byte check.
            If e.Handled Or Char.IsControl(e.KeyChar) Then Exit Sub
            ' This builds the text as it would be after typing over the selection. With NnsMaxByte
            ' 5 and all of 12345 selected, the result is one byte and the key is accepted; with no
            ' selection it would be 6 bytes and is refused.
            Dim strAfter As String = Text.Remove(SelectionStart, SelectionLength) & e.KeyChar
            If Shift_JIS.GetByteCount(strAfter) > NnsMaxByte Then e.Handled = True
        End Sub

        '//初期値補完・範囲チェックの後で Leave を通知する
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Only a truly empty box is filled; spaces are kept. This runs before Leave is raised,
            ' so Validating handlers already see the filled text.
            If Text.Length = 0 And NnsDefault.Length > 0 Then Text = NnsDefault
            If NnsExitCheck Then
                ' Blank text is never an error, and non-numeric text always is.
                If Text.Trim.Length = 0 Then
                    NnsErrValue = False
                ElseIf IsNumeric(Text) Then
                    ' Both bounds are inclusive: a value equal to either one passes.
                    NnsErrValue = CDec(Text) < NnsMinValue Or CDec(Text) > NnsMaxValue
                Else
                    NnsErrValue = True
                End If
            End If
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace
