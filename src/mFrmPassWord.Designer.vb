Namespace cls共通

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mFrmPassWord
        Inherits System.Windows.Forms.Form

        'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Windows フォーム デザイナーで必要です。
        Private components As System.ComponentModel.IContainer

        'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
        'Windows フォーム デザイナーを使用して変更できます。  
        'コード エディターを使って変更しないでください。
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblPassWord = New System.Windows.Forms.Label
            Me.txtPassWord = New System.Windows.Forms.TextBox
            Me.btnOK = New System.Windows.Forms.Button
            Me.btnCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'lblPassWord
            '
            Me.lblPassWord.AutoSize = True
            Me.lblPassWord.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblPassWord.Location = New System.Drawing.Point(20, 20)
            Me.lblPassWord.Name = "lblPassWord"
            Me.lblPassWord.Size = New System.Drawing.Size(180, 15)
            Me.lblPassWord.TabIndex = 0
            Me.lblPassWord.Text = "パスワードを入力してください"
            '
            'txtPassWord
            '
            Me.txtPassWord.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.txtPassWord.ImeMode = System.Windows.Forms.ImeMode.Disable
            Me.txtPassWord.Location = New System.Drawing.Point(20, 48)
            Me.txtPassWord.MaxLength = 9
            Me.txtPassWord.Name = "txtPassWord"
            Me.txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
            Me.txtPassWord.Size = New System.Drawing.Size(220, 23)
            Me.txtPassWord.TabIndex = 1
            '
            'btnOK
            '
            Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.btnOK.Location = New System.Drawing.Point(40, 90)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(90, 28)
            Me.btnOK.TabIndex = 2
            Me.btnOK.Text = "OK"
            '
            'btnCancel
            '
            Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.btnCancel.Location = New System.Drawing.Point(150, 90)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(90, 28)
            Me.btnCancel.TabIndex = 3
            Me.btnCancel.Text = "キャンセル"
            '
            'mFrmPassWord
            '
            Me.AcceptButton = Me.btnOK
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New System.Drawing.Size(264, 136)
            Me.Controls.Add(Me.lblPassWord)
            Me.Controls.Add(Me.txtPassWord)
            Me.Controls.Add(Me.btnOK)
            Me.Controls.Add(Me.btnCancel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "mFrmPassWord"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "パスワード入力"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lblPassWord As System.Windows.Forms.Label
        Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
        Friend WithEvents btnOK As System.Windows.Forms.Button
        Friend WithEvents btnCancel As System.Windows.Forms.Button
    End Class

End Namespace
