Namespace frmDENP_DISP

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mFrmDENP_DISP
        Inherits System.Windows.Forms.Form

        'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Windows フォーム デザイナで必要です。
        Private components As System.ComponentModel.IContainer

        'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
        'Windows フォーム デザイナを使用して変更できます。  
        'コード エディタを使って変更しないでください。
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblSdate = New System.Windows.Forms.Label
            Me.lblTenpo = New System.Windows.Forms.Label
            Me.lblRegno = New System.Windows.Forms.Label
            Me.lblDenp = New System.Windows.Forms.Label
            Me.lblKubn = New System.Windows.Forms.Label
            Me.lblTime = New System.Windows.Forms.Label
            Me.lblTanto = New System.Windows.Forms.Label
            Me.lblTotal = New System.Windows.Forms.Label
            Me.dgvMeisai = New System.Windows.Forms.DataGridView
            Me.CntFP = New cntFkeyPanel.cntFkeyPanel
            CType(Me.dgvMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'lblSdate
            '
            Me.lblSdate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblSdate.Location = New System.Drawing.Point(16, 12)
            Me.lblSdate.Name = "lblSdate"
            Me.lblSdate.Size = New System.Drawing.Size(200, 20)
            Me.lblSdate.TabIndex = 2
            Me.lblSdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblTenpo
            '
            Me.lblTenpo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblTenpo.Location = New System.Drawing.Point(230, 12)
            Me.lblTenpo.Name = "lblTenpo"
            Me.lblTenpo.Size = New System.Drawing.Size(260, 20)
            Me.lblTenpo.TabIndex = 3
            Me.lblTenpo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblRegno
            '
            Me.lblRegno.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblRegno.Location = New System.Drawing.Point(500, 12)
            Me.lblRegno.Name = "lblRegno"
            Me.lblRegno.Size = New System.Drawing.Size(120, 20)
            Me.lblRegno.TabIndex = 4
            Me.lblRegno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblDenp
            '
            Me.lblDenp.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblDenp.Location = New System.Drawing.Point(630, 12)
            Me.lblDenp.Name = "lblDenp"
            Me.lblDenp.Size = New System.Drawing.Size(200, 20)
            Me.lblDenp.TabIndex = 5
            Me.lblDenp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblKubn
            '
            Me.lblKubn.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblKubn.Location = New System.Drawing.Point(16, 40)
            Me.lblKubn.Name = "lblKubn"
            Me.lblKubn.Size = New System.Drawing.Size(200, 20)
            Me.lblKubn.TabIndex = 6
            Me.lblKubn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblTime
            '
            Me.lblTime.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblTime.Location = New System.Drawing.Point(230, 40)
            Me.lblTime.Name = "lblTime"
            Me.lblTime.Size = New System.Drawing.Size(260, 20)
            Me.lblTime.TabIndex = 7
            Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblTanto
            '
            Me.lblTanto.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblTanto.Location = New System.Drawing.Point(500, 40)
            Me.lblTanto.Name = "lblTanto"
            Me.lblTanto.Size = New System.Drawing.Size(330, 20)
            Me.lblTanto.TabIndex = 8
            Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblTotal
            '
            Me.lblTotal.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.lblTotal.Location = New System.Drawing.Point(700, 584)
            Me.lblTotal.Name = "lblTotal"
            Me.lblTotal.Size = New System.Drawing.Size(300, 20)
            Me.lblTotal.TabIndex = 9
            Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'dgvMeisai
            '
            Me.dgvMeisai.AllowUserToAddRows = False
            Me.dgvMeisai.AllowUserToDeleteRows = False
            Me.dgvMeisai.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            Me.dgvMeisai.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            Me.dgvMeisai.Location = New System.Drawing.Point(16, 72)
            Me.dgvMeisai.MultiSelect = False
            Me.dgvMeisai.Name = "dgvMeisai"
            Me.dgvMeisai.ReadOnly = True
            Me.dgvMeisai.RowHeadersVisible = False
            Me.dgvMeisai.RowTemplate.Height = 21
            Me.dgvMeisai.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.dgvMeisai.Size = New System.Drawing.Size(980, 500)
            Me.dgvMeisai.TabIndex = 0
            '
            'CntFP
            '
            Me.CntFP.Location = New System.Drawing.Point(0, 620)
            Me.CntFP.Name = "CntFP"
            Me.CntFP.Size = New System.Drawing.Size(1016, 100)
            Me.CntFP.TabIndex = 1
            '
            'mFrmDENP_DISP
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(1012, 723)
            Me.ControlBox = False
            Me.Controls.Add(Me.dgvMeisai)
            Me.Controls.Add(Me.CntFP)
            Me.Controls.Add(Me.lblSdate)
            Me.Controls.Add(Me.lblTenpo)
            Me.Controls.Add(Me.lblRegno)
            Me.Controls.Add(Me.lblDenp)
            Me.Controls.Add(Me.lblKubn)
            Me.Controls.Add(Me.lblTime)
            Me.Controls.Add(Me.lblTanto)
            Me.Controls.Add(Me.lblTotal)
            Me.KeyPreview = True
            Me.Name = "mFrmDENP_DISP"
            Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "伝票表示"
            CType(Me.dgvMeisai, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents lblSdate As System.Windows.Forms.Label
        Friend WithEvents lblTenpo As System.Windows.Forms.Label
        Friend WithEvents lblRegno As System.Windows.Forms.Label
        Friend WithEvents lblDenp As System.Windows.Forms.Label
        Friend WithEvents lblKubn As System.Windows.Forms.Label
        Friend WithEvents lblTime As System.Windows.Forms.Label
        Friend WithEvents lblTanto As System.Windows.Forms.Label
        Friend WithEvents lblTotal As System.Windows.Forms.Label
        Friend WithEvents dgvMeisai As System.Windows.Forms.DataGridView
        Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel

    End Class

End Namespace
