Namespace Frmプリント範囲

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mFrmプリント範囲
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
        '項目の位置・大きさ・表示は画面定義（gudt項目Data）から Load で設定します。
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.CntHP = New cntHaedPanel.cntHeadPanel
            Me.CntFP = New cntFkeyPanel.cntFkeyPanel
            Me.lbl店舗 = New System.Windows.Forms.Label
            Me.txt店舗From = New NnsTextBox.NnsTextBox
            Me.lbl店舗NmFrom = New System.Windows.Forms.Label
            Me.cbo店舗From = New System.Windows.Forms.ComboBox
            Me.lbl店舗から = New System.Windows.Forms.Label
            Me.txt店舗To = New NnsTextBox.NnsTextBox
            Me.lbl店舗NmTo = New System.Windows.Forms.Label
            Me.cbo店舗To = New System.Windows.Forms.ComboBox
            Me.lbl年月 = New System.Windows.Forms.Label
            Me.txt年月From = New NnsTextBox.NnsTextBox
            Me.lbl日付 = New System.Windows.Forms.Label
            Me.txt日付From = New NnsTextBox.NnsTextBox
            Me.lbl日付から = New System.Windows.Forms.Label
            Me.txt日付To = New NnsTextBox.NnsTextBox
            Me.lbl得意先 = New System.Windows.Forms.Label
            Me.txt得意先From = New NnsTextBox.NnsTextBox
            Me.lbl得意先NmFrom = New System.Windows.Forms.Label
            Me.lblレポート = New System.Windows.Forms.Label
            Me.txtレポートFrom = New NnsTextBox.NnsTextBox
            Me.SuspendLayout()
            '
            'CntHP
            '
            Me.CntHP.Location = New System.Drawing.Point(0, 0)
            Me.CntHP.Name = "CntHP"
            Me.CntHP.Size = New System.Drawing.Size(1008, 88)
            Me.CntHP.TabStop = False
            '
            'CntFP
            '
            Me.CntFP.Location = New System.Drawing.Point(0, 620)
            Me.CntFP.Name = "CntFP"
            Me.CntFP.Size = New System.Drawing.Size(1016, 100)
            Me.CntFP.TabStop = False
            '
            'ラベル（項目名は右寄せ、「～」は中央）
            '
            Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.lbl年月.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.lbl日付.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.lbl得意先.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.lblレポート.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.lbl店舗から.Text = "～"
            Me.lbl店舗から.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.lbl日付から.Text = "～"
            Me.lbl日付から.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.lbl店舗NmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lbl店舗NmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lbl得意先NmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            '店舗一覧（コードを入力欄へ）
            '
            Me.cbo店舗From.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cbo店舗From.DropDownWidth = 260
            Me.cbo店舗From.IntegralHeight = False
            Me.cbo店舗From.ItemHeight = 24
            Me.cbo店舗From.TabStop = False
            Me.cbo店舗To.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cbo店舗To.DropDownWidth = 260
            Me.cbo店舗To.IntegralHeight = False
            Me.cbo店舗To.ItemHeight = 24
            Me.cbo店舗To.TabStop = False
            '
            '入力項目（Tag = Frmプリント範囲_TxtIn の項目番号）
            '
            Me.txt店舗From.Tag = "1"
            Me.txt店舗To.Tag = "2"
            Me.txt年月From.Tag = "3"
            Me.txt日付From.Tag = "5"
            Me.txt日付To.Tag = "6"
            Me.txt得意先From.Tag = "19"
            Me.txtレポートFrom.Tag = "27"
            '
            'mFrmプリント範囲
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.ControlBox = False
            Me.ClientSize = New System.Drawing.Size(1016, 720)
            Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.Controls.Add(Me.CntHP)
            Me.Controls.Add(Me.CntFP)
            Me.Controls.Add(Me.lbl店舗)
            Me.Controls.Add(Me.txt店舗From)
            Me.Controls.Add(Me.lbl店舗NmFrom)
            Me.Controls.Add(Me.cbo店舗From)
            Me.Controls.Add(Me.lbl店舗から)
            Me.Controls.Add(Me.txt店舗To)
            Me.Controls.Add(Me.lbl店舗NmTo)
            Me.Controls.Add(Me.cbo店舗To)
            Me.Controls.Add(Me.lbl年月)
            Me.Controls.Add(Me.txt年月From)
            Me.Controls.Add(Me.lbl日付)
            Me.Controls.Add(Me.txt日付From)
            Me.Controls.Add(Me.lbl日付から)
            Me.Controls.Add(Me.txt日付To)
            Me.Controls.Add(Me.lbl得意先)
            Me.Controls.Add(Me.txt得意先From)
            Me.Controls.Add(Me.lbl得意先NmFrom)
            Me.Controls.Add(Me.lblレポート)
            Me.Controls.Add(Me.txtレポートFrom)
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.Name = "mFrmプリント範囲"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "mFrmプリント範囲"
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
        Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
        Friend WithEvents lbl店舗 As System.Windows.Forms.Label
        Friend WithEvents txt店舗From As NnsTextBox.NnsTextBox
        Friend WithEvents lbl店舗NmFrom As System.Windows.Forms.Label
        Friend WithEvents cbo店舗From As System.Windows.Forms.ComboBox
        Friend WithEvents lbl店舗から As System.Windows.Forms.Label
        Friend WithEvents txt店舗To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl店舗NmTo As System.Windows.Forms.Label
        Friend WithEvents cbo店舗To As System.Windows.Forms.ComboBox
        Friend WithEvents lbl年月 As System.Windows.Forms.Label
        Friend WithEvents txt年月From As NnsTextBox.NnsTextBox
        Friend WithEvents lbl日付 As System.Windows.Forms.Label
        Friend WithEvents txt日付From As NnsTextBox.NnsTextBox
        Friend WithEvents lbl日付から As System.Windows.Forms.Label
        Friend WithEvents txt日付To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl得意先 As System.Windows.Forms.Label
        Friend WithEvents txt得意先From As NnsTextBox.NnsTextBox
        Friend WithEvents lbl得意先NmFrom As System.Windows.Forms.Label
        Friend WithEvents lblレポート As System.Windows.Forms.Label
        Friend WithEvents txtレポートFrom As NnsTextBox.NnsTextBox
    End Class

End Namespace
