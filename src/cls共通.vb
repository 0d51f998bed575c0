Namespace cls共通

    ''' <summary>
    ''' パスワード入力ダイアログ。一度だけ作成し、ShowDialog の度に空の状態から入力させる。
    ''' 閉じても破棄せず隠すだけなので、再度表示できる。
    ''' </summary>
    Public Class mFrmPassWord

        ''' <summary>
        ''' Set only by btnOK_Click and reset to 0 each time the form is shown, so closing without
        ''' OK leaves 0.
        ''' </summary>
        Public mintPassWord As Integer              '//入力されたパスワード（キャンセル・未入力は 0）

        '//表示の度に入力をクリアする
        Private Sub mFrmPassWord_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
            ' VisibleChanged also fires when the form is hidden; this check limits the reset to
            ' showing.
            If Me.Visible Then
                mintPassWord = 0
                txtPassWord.Text = ""
                Me.ActiveControl = txtPassWord
            End If
        End Sub

        '//数字以外は受け付けない
        Private Sub txtPassWord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPassWord.KeyPress
            ' Control characters such as Backspace pass through; only typed keys are filtered, so
            ' pasted text can still contain non-digits.
            If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then e.Handled = True
        End Sub

        '//ＯＫ（Enter）
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            ' Val reads leading digits and returns 0 for "". A value above 2147483647 makes CInt
            ' throw OverflowException.
            mintPassWord = CInt(Val(txtPassWord.Text))
        End Sub

    End Class

    ''' <summary>
    ''' 年月度から期間の開始日・終了日（yyyymmdd）を求める。
    ''' </summary>
    Public Class mCls日付管理

        Public mint期首 As Integer                  '//期首月
        Public mint締日 As Integer                  '//締日 0,99=月末
        Public mintStart年月度 As Integer           '//yyyymm
        Public mintEnd年月度 As Integer             '//yyyymm
        Public mintStart月日付 As Integer           '//yyyymmdd
        Public mintEnd月日付 As Integer             '//yyyymmdd

        '------------------------------------------------------------------------------------------------------
        '   機能：締日 0,99 は暦月、それ以外は前月の締日翌日～当月の締日（月末を超える締日は月末）
        '------------------------------------------------------------------------------------------------------
        Public Function Fnc年月範囲取得() As Boolean
            ' Integer division by 100 gives the year and Mod 100 gives the month; a month outside
            ' 1 to 12 makes the Date constructor throw.
            Dim dtmStart As Date = New Date(mintStart年月度 \ 100, mintStart年月度 Mod 100, 1)
            Dim dtmEnd As Date = New Date(mintEnd年月度 \ 100, mintEnd年月度 Mod 100, 1)

            ' With closing day 20, the period runs from day 21 of the month before the start month
            ' to day 20 of the end month.
            If mint締日 = 0 Or mint締日 = 99 Then
                ' The first day of the next month minus one day gives the last day of the end
                ' month.
                dtmEnd = dtmEnd.AddMonths(1).AddDays(-1)
            Else
                dtmStart = fnc締日(dtmStart.AddMonths(-1)).AddDays(1)
                dtmEnd = fnc締日(dtmEnd)
            End If

            mintStart月日付 = CInt(Format(dtmStart, "yyyyMMdd"))
            mintEnd月日付 = CInt(Format(dtmEnd, "yyyyMMdd"))
            Return True
        End Function

        '//その月の締日（月末を超える時は月末）
        Private Function fnc締日(ByVal dtmMonth As Date) As Date
            ' Math.Min clamps the day, so closing day 31 in a 28-day month gives day 28.
            Return New Date(dtmMonth.Year, dtmMonth.Month, Math.Min(mint締日, Date.DaysInMonth(dtmMonth.Year, dtmMonth.Month)))
        End Function

    End Class

    '//作成のみ
    Public Class mcls4Out5in
    End Class

End Namespace
