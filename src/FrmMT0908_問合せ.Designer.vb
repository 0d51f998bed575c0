<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMT0908_問合せ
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle12 = New System.Windows.Forms.DataGridViewCellStyle
        Me.lbl年月 = New System.Windows.Forms.Label
        Me.txt年月From = New NnsTextBox.NnsTextBox
        Me.lbl店舗 = New System.Windows.Forms.Label
        Me.txt店舗From = New NnsTextBox.NnsTextBox
        Me.lbl店舗から = New System.Windows.Forms.Label
        Me.txt店舗To = New NnsTextBox.NnsTextBox
        Me.lbl店舗NmFrom = New System.Windows.Forms.Label
        Me.lbl店舗NmTo = New System.Windows.Forms.Label
        Me.CntHP = New cntHaedPanel.cntHeadPanel
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel
        Me.lbl郵便 = New System.Windows.Forms.Label
        Me.txtKmf = New NnsTextBox.NnsTextBox
        Me.lblKmf_t = New System.Windows.Forms.Label
        Me.lbl年月From = New System.Windows.Forms.Label
        Me.lbl年月To = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblZan_S = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblZan_E = New System.Windows.Forms.Label
        Me.lblNyukin = New System.Windows.Forms.Label
        Me.lblHenpin = New System.Windows.Forms.Label
        Me.lblUri = New System.Windows.Forms.Label
        Me.dgvMT0908 = New System.Windows.Forms.DataGridView
        Me.SDATE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DENP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KUBN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KUBNNM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.URI = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HENPIN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NYUKIN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ZAN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BIKO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.詳細 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TENPO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.REGNO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblKmfNm = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSime6 = New System.Windows.Forms.Label
        Me.lblSime5 = New System.Windows.Forms.Label
        Me.lblSime4 = New System.Windows.Forms.Label
        Me.lblSime3 = New System.Windows.Forms.Label
        Me.lblSime2 = New System.Windows.Forms.Label
        Me.lblSime1 = New System.Windows.Forms.Label
        Me.lblZip = New System.Windows.Forms.Label
        Me.lblAddr2 = New System.Windows.Forms.Label
        Me.lblAddr1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvMT0908, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl年月
        '
        Me.lbl年月.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl年月.Location = New System.Drawing.Point(8, 94)
        Me.lbl年月.Name = "lbl年月"
        Me.lbl年月.Size = New System.Drawing.Size(88, 20)
        Me.lbl年月.TabIndex = 2
        Me.lbl年月.Text = "対象年月 :"
        Me.lbl年月.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt年月From
        '
        Me.txt年月From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt年月From.Location = New System.Drawing.Point(96, 92)
        Me.txt年月From.Name = "txt年月From"
        Me.txt年月From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txt年月From.NnsDecimal = 0
        Me.txt年月From.NnsDefault = ""
        Me.txt年月From.NnsErrValue = False
        Me.txt年月From.NnsExitCheck = True
        Me.txt年月From.NnsFormat = ""
        Me.txt年月From.NnsMaxByte = 32767
        Me.txt年月From.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt年月From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt年月From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NNS_CHAR
        Me.txt年月From.NnsMsg = ""
        Me.txt年月From.NnsNextFocus = True
        Me.txt年月From.NnsOnlyChar = ""
        Me.txt年月From.NnsSelAll = True
        Me.txt年月From.Nnsﾏｲﾅｽ = False
        Me.txt年月From.ReadOnly = True
        Me.txt年月From.Size = New System.Drawing.Size(72, 22)
        Me.txt年月From.TabIndex = 3
        Me.txt年月From.TabStop = False
        Me.txt年月From.Text = "2007/04"
        Me.txt年月From.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl店舗
        '
        Me.lbl店舗.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗.Location = New System.Drawing.Point(452, 94)
        Me.lbl店舗.Name = "lbl店舗"
        Me.lbl店舗.Size = New System.Drawing.Size(88, 20)
        Me.lbl店舗.TabIndex = 4
        Me.lbl店舗.Text = "店舗 :"
        Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt店舗From
        '
        Me.txt店舗From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗From.Location = New System.Drawing.Point(540, 92)
        Me.txt店舗From.Name = "txt店舗From"
        Me.txt店舗From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txt店舗From.NnsDecimal = 0
        Me.txt店舗From.NnsDefault = ""
        Me.txt店舗From.NnsErrValue = False
        Me.txt店舗From.NnsExitCheck = True
        Me.txt店舗From.NnsFormat = ""
        Me.txt店舗From.NnsMaxByte = 32767
        Me.txt店舗From.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt店舗From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt店舗From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NNS_CHAR
        Me.txt店舗From.NnsMsg = ""
        Me.txt店舗From.NnsNextFocus = True
        Me.txt店舗From.NnsOnlyChar = ""
        Me.txt店舗From.NnsSelAll = True
        Me.txt店舗From.Nnsﾏｲﾅｽ = False
        Me.txt店舗From.ReadOnly = True
        Me.txt店舗From.Size = New System.Drawing.Size(72, 22)
        Me.txt店舗From.TabIndex = 5
        Me.txt店舗From.TabStop = False
        Me.txt店舗From.Text = "2007/04"
        Me.txt店舗From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗から
        '
        Me.lbl店舗から.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗から.Location = New System.Drawing.Point(732, 94)
        Me.lbl店舗から.Name = "lbl店舗から"
        Me.lbl店舗から.Size = New System.Drawing.Size(24, 20)
        Me.lbl店舗から.TabIndex = 6
        Me.lbl店舗から.Text = "～"
        Me.lbl店舗から.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt店舗To
        '
        Me.txt店舗To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗To.Location = New System.Drawing.Point(756, 92)
        Me.txt店舗To.Name = "txt店舗To"
        Me.txt店舗To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txt店舗To.NnsDecimal = 0
        Me.txt店舗To.NnsDefault = ""
        Me.txt店舗To.NnsErrValue = False
        Me.txt店舗To.NnsExitCheck = True
        Me.txt店舗To.NnsFormat = ""
        Me.txt店舗To.NnsMaxByte = 32767
        Me.txt店舗To.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt店舗To.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt店舗To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NNS_CHAR
        Me.txt店舗To.NnsMsg = ""
        Me.txt店舗To.NnsNextFocus = True
        Me.txt店舗To.NnsOnlyChar = ""
        Me.txt店舗To.NnsSelAll = True
        Me.txt店舗To.Nnsﾏｲﾅｽ = False
        Me.txt店舗To.ReadOnly = True
        Me.txt店舗To.Size = New System.Drawing.Size(72, 22)
        Me.txt店舗To.TabIndex = 7
        Me.txt店舗To.TabStop = False
        Me.txt店舗To.Text = "2007/04"
        Me.txt店舗To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗NmFrom
        '
        Me.lbl店舗NmFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗NmFrom.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗NmFrom.Location = New System.Drawing.Point(612, 94)
        Me.lbl店舗NmFrom.Name = "lbl店舗NmFrom"
        Me.lbl店舗NmFrom.Size = New System.Drawing.Size(120, 20)
        Me.lbl店舗NmFrom.TabIndex = 8
        Me.lbl店舗NmFrom.Text = "対象年月 :"
        Me.lbl店舗NmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl店舗NmTo
        '
        Me.lbl店舗NmTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗NmTo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗NmTo.Location = New System.Drawing.Point(828, 94)
        Me.lbl店舗NmTo.Name = "lbl店舗NmTo"
        Me.lbl店舗NmTo.Size = New System.Drawing.Size(120, 20)
        Me.lbl店舗NmTo.TabIndex = 9
        Me.lbl店舗NmTo.Text = "対象年月 :"
        Me.lbl店舗NmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1008, 88)
        Me.CntHP.TabIndex = 10
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 620)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1016, 100)
        Me.CntFP.TabIndex = 11
        '
        'lbl郵便
        '
        Me.lbl郵便.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl郵便.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl郵便.Location = New System.Drawing.Point(500, 18)
        Me.lbl郵便.Name = "lbl郵便"
        Me.lbl郵便.Size = New System.Drawing.Size(64, 20)
        Me.lbl郵便.TabIndex = 12
        Me.lbl郵便.Text = "郵便番号 :"
        Me.lbl郵便.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKmf
        '
        Me.txtKmf.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKmf.Location = New System.Drawing.Point(84, 16)
        Me.txtKmf.Name = "txtKmf"
        Me.txtKmf.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtKmf.NnsDecimal = 0
        Me.txtKmf.NnsDefault = ""
        Me.txtKmf.NnsErrValue = False
        Me.txtKmf.NnsExitCheck = True
        Me.txtKmf.NnsFormat = ""
        Me.txtKmf.NnsMaxByte = 32767
        Me.txtKmf.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtKmf.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKmf.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NNS_CHAR
        Me.txtKmf.NnsMsg = ""
        Me.txtKmf.NnsNextFocus = True
        Me.txtKmf.NnsOnlyChar = ""
        Me.txtKmf.NnsSelAll = True
        Me.txtKmf.Nnsﾏｲﾅｽ = False
        Me.txtKmf.ReadOnly = True
        Me.txtKmf.Size = New System.Drawing.Size(126, 22)
        Me.txtKmf.TabIndex = 19
        Me.txtKmf.TabStop = False
        Me.txtKmf.Text = "1234567890123"
        Me.txtKmf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKmf_t
        '
        Me.lblKmf_t.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKmf_t.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKmf_t.Location = New System.Drawing.Point(8, 18)
        Me.lblKmf_t.Name = "lblKmf_t"
        Me.lblKmf_t.Size = New System.Drawing.Size(76, 20)
        Me.lblKmf_t.TabIndex = 18
        Me.lblKmf_t.Text = "仕入先 :"
        Me.lblKmf_t.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl年月From
        '
        Me.lbl年月From.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl年月From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl年月From.Location = New System.Drawing.Point(168, 94)
        Me.lbl年月From.Name = "lbl年月From"
        Me.lbl年月From.Size = New System.Drawing.Size(120, 20)
        Me.lbl年月From.TabIndex = 22
        Me.lbl年月From.Text = "対象年月 :"
        Me.lbl年月From.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl年月To
        '
        Me.lbl年月To.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl年月To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl年月To.Location = New System.Drawing.Point(312, 94)
        Me.lbl年月To.Name = "lbl年月To"
        Me.lbl年月To.Size = New System.Drawing.Size(120, 20)
        Me.lbl年月To.TabIndex = 23
        Me.lbl年月To.Text = "対象年月 :"
        Me.lbl年月To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(288, 94)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 20)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "～"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblZan_S)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lblZan_E)
        Me.GroupBox1.Controls.Add(Me.lblNyukin)
        Me.GroupBox1.Controls.Add(Me.lblHenpin)
        Me.GroupBox1.Controls.Add(Me.lblUri)
        Me.GroupBox1.Controls.Add(Me.dgvMT0908)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 182)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(982, 434)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(512, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 25)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "前残 : "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZan_S
        '
        Me.lblZan_S.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblZan_S.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZan_S.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZan_S.Location = New System.Drawing.Point(592, 12)
        Me.lblZan_S.Name = "lblZan_S"
        Me.lblZan_S.Size = New System.Drawing.Size(98, 25)
        Me.lblZan_S.TabIndex = 10
        Me.lblZan_S.Text = "0"
        Me.lblZan_S.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(274, 404)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 25)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "合計 : "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZan_E
        '
        Me.lblZan_E.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblZan_E.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZan_E.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZan_E.Location = New System.Drawing.Point(586, 404)
        Me.lblZan_E.Name = "lblZan_E"
        Me.lblZan_E.Size = New System.Drawing.Size(100, 25)
        Me.lblZan_E.TabIndex = 8
        Me.lblZan_E.Text = "3456,123"
        Me.lblZan_E.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNyukin
        '
        Me.lblNyukin.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblNyukin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNyukin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNyukin.Location = New System.Drawing.Point(506, 404)
        Me.lblNyukin.Name = "lblNyukin"
        Me.lblNyukin.Size = New System.Drawing.Size(80, 25)
        Me.lblNyukin.TabIndex = 6
        Me.lblNyukin.Text = "3456,123"
        Me.lblNyukin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHenpin
        '
        Me.lblHenpin.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHenpin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHenpin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHenpin.Location = New System.Drawing.Point(426, 404)
        Me.lblHenpin.Name = "lblHenpin"
        Me.lblHenpin.Size = New System.Drawing.Size(80, 25)
        Me.lblHenpin.TabIndex = 5
        Me.lblHenpin.Text = "3456,123"
        Me.lblHenpin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUri
        '
        Me.lblUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblUri.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUri.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUri.Location = New System.Drawing.Point(346, 404)
        Me.lblUri.Name = "lblUri"
        Me.lblUri.Size = New System.Drawing.Size(80, 25)
        Me.lblUri.TabIndex = 3
        Me.lblUri.Text = "3456,123"
        Me.lblUri.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvMT0908
        '
        Me.dgvMT0908.AllowUserToAddRows = False
        Me.dgvMT0908.AllowUserToDeleteRows = False
        Me.dgvMT0908.AllowUserToResizeColumns = False
        Me.dgvMT0908.AllowUserToResizeRows = False
        Me.dgvMT0908.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMT0908.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMT0908.ColumnHeadersHeight = 25
        Me.dgvMT0908.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMT0908.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SDATE, Me.DENP, Me.KUBN, Me.KUBNNM, Me.URI, Me.HENPIN, Me.NYUKIN, Me.ZAN, Me.BIKO, Me.詳細, Me.SEQ, Me.TENPO, Me.REGNO})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvMT0908.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvMT0908.Location = New System.Drawing.Point(8, 36)
        Me.dgvMT0908.MultiSelect = False
        Me.dgvMT0908.Name = "dgvMT0908"
        Me.dgvMT0908.ReadOnly = True
        Me.dgvMT0908.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMT0908.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMT0908.RowHeadersVisible = False
        Me.dgvMT0908.RowHeadersWidth = 60
        Me.dgvMT0908.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMT0908.RowTemplate.Height = 21
        Me.dgvMT0908.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMT0908.Size = New System.Drawing.Size(950, 366)
        Me.dgvMT0908.TabIndex = 1
        '
        'SDATE
        '
        Me.SDATE.DataPropertyName = "SDATE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.Format = "0000/00/00"
        Me.SDATE.DefaultCellStyle = DataGridViewCellStyle4
        Me.SDATE.HeaderText = "伝票日付*"
        Me.SDATE.Name = "SDATE"
        Me.SDATE.ReadOnly = True
        '
        'DENP
        '
        Me.DENP.DataPropertyName = "DENP"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DENP.DefaultCellStyle = DataGridViewCellStyle5
        Me.DENP.HeaderText = "伝票番号*"
        Me.DENP.Name = "DENP"
        Me.DENP.ReadOnly = True
        Me.DENP.Width = 80
        '
        'KUBN
        '
        Me.KUBN.DataPropertyName = "KUBN"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KUBN.DefaultCellStyle = DataGridViewCellStyle6
        Me.KUBN.HeaderText = "区分*"
        Me.KUBN.Name = "KUBN"
        Me.KUBN.ReadOnly = True
        Me.KUBN.Width = 50
        '
        'KUBNNM
        '
        Me.KUBNNM.DataPropertyName = "KUBNNM"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.Format = "###,###,##0"
        DataGridViewCellStyle7.NullValue = "0"
        Me.KUBNNM.DefaultCellStyle = DataGridViewCellStyle7
        Me.KUBNNM.HeaderText = "区分名称"
        Me.KUBNNM.Name = "KUBNNM"
        Me.KUBNNM.ReadOnly = True
        Me.KUBNNM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.KUBNNM.Width = 110
        '
        'URI
        '
        Me.URI.DataPropertyName = "URI"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.Format = "###,###,##0"
        DataGridViewCellStyle8.NullValue = "0"
        Me.URI.DefaultCellStyle = DataGridViewCellStyle8
        Me.URI.HeaderText = "掛売上*"
        Me.URI.Name = "URI"
        Me.URI.ReadOnly = True
        Me.URI.Width = 80
        '
        'HENPIN
        '
        Me.HENPIN.DataPropertyName = "HENPIN"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.Format = "###,###,##0"
        DataGridViewCellStyle9.NullValue = "0"
        Me.HENPIN.DefaultCellStyle = DataGridViewCellStyle9
        Me.HENPIN.HeaderText = "掛返品*"
        Me.HENPIN.Name = "HENPIN"
        Me.HENPIN.ReadOnly = True
        Me.HENPIN.Width = 80
        '
        'NYUKIN
        '
        Me.NYUKIN.DataPropertyName = "NYUKIN"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.Format = "###,###,##0"
        DataGridViewCellStyle10.NullValue = "0"
        Me.NYUKIN.DefaultCellStyle = DataGridViewCellStyle10
        Me.NYUKIN.HeaderText = "入金金額*"
        Me.NYUKIN.Name = "NYUKIN"
        Me.NYUKIN.ReadOnly = True
        Me.NYUKIN.Width = 80
        '
        'ZAN
        '
        Me.ZAN.DataPropertyName = "ZAN"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.Format = "###,###,##0"
        DataGridViewCellStyle11.NullValue = "0"
        Me.ZAN.DefaultCellStyle = DataGridViewCellStyle11
        Me.ZAN.HeaderText = "売掛残"
        Me.ZAN.Name = "ZAN"
        Me.ZAN.ReadOnly = True
        Me.ZAN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'BIKO
        '
        Me.BIKO.DataPropertyName = "BIKO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle12.Format = "###,###,##0"
        DataGridViewCellStyle12.NullValue = "0"
        Me.BIKO.DefaultCellStyle = DataGridViewCellStyle12
        Me.BIKO.HeaderText = "備考*"
        Me.BIKO.Name = "BIKO"
        Me.BIKO.ReadOnly = True
        Me.BIKO.Width = 220
        '
        '詳細
        '
        Me.詳細.DataPropertyName = "MEISAI"
        Me.詳細.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.詳細.HeaderText = "詳細"
        Me.詳細.Name = "詳細"
        Me.詳細.ReadOnly = True
        Me.詳細.Text = ""
        Me.詳細.Width = 45
        '
        'SEQ
        '
        Me.SEQ.DataPropertyName = "SEQ"
        Me.SEQ.HeaderText = "SEQ"
        Me.SEQ.Name = "SEQ"
        Me.SEQ.ReadOnly = True
        Me.SEQ.Visible = False
        '
        'TENPO
        '
        Me.TENPO.DataPropertyName = "TENPO"
        Me.TENPO.HeaderText = "TENPO"
        Me.TENPO.Name = "TENPO"
        Me.TENPO.ReadOnly = True
        Me.TENPO.Visible = False
        '
        'REGNO
        '
        Me.REGNO.DataPropertyName = "REGNO"
        Me.REGNO.HeaderText = "REGNO"
        Me.REGNO.Name = "REGNO"
        Me.REGNO.ReadOnly = True
        Me.REGNO.Visible = False
        '
        'lblKmfNm
        '
        Me.lblKmfNm.AutoEllipsis = True
        Me.lblKmfNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblKmfNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKmfNm.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKmfNm.Location = New System.Drawing.Point(210, 18)
        Me.lblKmfNm.Name = "lblKmfNm"
        Me.lblKmfNm.Size = New System.Drawing.Size(280, 20)
        Me.lblKmfNm.TabIndex = 20
        Me.lblKmfNm.Text = "対象年月 :"
        Me.lblKmfNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblSime6)
        Me.GroupBox2.Controls.Add(Me.lblSime5)
        Me.GroupBox2.Controls.Add(Me.lblSime4)
        Me.GroupBox2.Controls.Add(Me.lblSime3)
        Me.GroupBox2.Controls.Add(Me.lblSime2)
        Me.GroupBox2.Controls.Add(Me.lblSime1)
        Me.GroupBox2.Controls.Add(Me.lblZip)
        Me.GroupBox2.Controls.Add(Me.lblAddr2)
        Me.GroupBox2.Controls.Add(Me.lblAddr1)
        Me.GroupBox2.Controls.Add(Me.lblKmfNm)
        Me.GroupBox2.Controls.Add(Me.txtKmf)
        Me.GroupBox2.Controls.Add(Me.lblKmf_t)
        Me.GroupBox2.Controls.Add(Me.lbl郵便)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(982, 64)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(146, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "締日 :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSime6
        '
        Me.lblSime6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSime6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime6.Location = New System.Drawing.Point(445, 40)
        Me.lblSime6.Name = "lblSime6"
        Me.lblSime6.Size = New System.Drawing.Size(45, 20)
        Me.lblSime6.TabIndex = 33
        Me.lblSime6.Text = "対象年月"
        Me.lblSime6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSime6.Visible = False
        '
        'lblSime5
        '
        Me.lblSime5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSime5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime5.Location = New System.Drawing.Point(398, 40)
        Me.lblSime5.Name = "lblSime5"
        Me.lblSime5.Size = New System.Drawing.Size(45, 20)
        Me.lblSime5.TabIndex = 32
        Me.lblSime5.Text = "対象年月"
        Me.lblSime5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSime5.Visible = False
        '
        'lblSime4
        '
        Me.lblSime4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSime4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime4.Location = New System.Drawing.Point(351, 40)
        Me.lblSime4.Name = "lblSime4"
        Me.lblSime4.Size = New System.Drawing.Size(45, 20)
        Me.lblSime4.TabIndex = 31
        Me.lblSime4.Text = "対象年月"
        Me.lblSime4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSime4.Visible = False
        '
        'lblSime3
        '
        Me.lblSime3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSime3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime3.Location = New System.Drawing.Point(304, 40)
        Me.lblSime3.Name = "lblSime3"
        Me.lblSime3.Size = New System.Drawing.Size(45, 20)
        Me.lblSime3.TabIndex = 30
        Me.lblSime3.Text = "対象年月"
        Me.lblSime3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSime3.Visible = False
        '
        'lblSime2
        '
        Me.lblSime2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSime2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime2.Location = New System.Drawing.Point(257, 40)
        Me.lblSime2.Name = "lblSime2"
        Me.lblSime2.Size = New System.Drawing.Size(45, 20)
        Me.lblSime2.TabIndex = 29
        Me.lblSime2.Text = "対象年月"
        Me.lblSime2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSime2.Visible = False
        '
        'lblSime1
        '
        Me.lblSime1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSime1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime1.Location = New System.Drawing.Point(210, 40)
        Me.lblSime1.Name = "lblSime1"
        Me.lblSime1.Size = New System.Drawing.Size(45, 20)
        Me.lblSime1.TabIndex = 28
        Me.lblSime1.Text = "対象年月"
        Me.lblSime1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSime1.Visible = False
        '
        'lblZip
        '
        Me.lblZip.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblZip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZip.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZip.Location = New System.Drawing.Point(564, 18)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(60, 20)
        Me.lblZip.TabIndex = 27
        Me.lblZip.Text = "対象年月"
        Me.lblZip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAddr2
        '
        Me.lblAddr2.AutoEllipsis = True
        Me.lblAddr2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblAddr2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAddr2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAddr2.Location = New System.Drawing.Point(624, 36)
        Me.lblAddr2.Name = "lblAddr2"
        Me.lblAddr2.Size = New System.Drawing.Size(284, 20)
        Me.lblAddr2.TabIndex = 26
        Me.lblAddr2.Text = "対象年月 :"
        Me.lblAddr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddr1
        '
        Me.lblAddr1.AutoEllipsis = True
        Me.lblAddr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblAddr1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAddr1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAddr1.Location = New System.Drawing.Point(624, 18)
        Me.lblAddr1.Name = "lblAddr1"
        Me.lblAddr1.Size = New System.Drawing.Size(284, 20)
        Me.lblAddr1.TabIndex = 23
        Me.lblAddr1.Text = "対象年月 :"
        Me.lblAddr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmMT0908_問合せ
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 723)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lbl年月To)
        Me.Controls.Add(Me.lbl年月From)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.lbl店舗NmTo)
        Me.Controls.Add(Me.lbl店舗NmFrom)
        Me.Controls.Add(Me.txt店舗To)
        Me.Controls.Add(Me.lbl店舗から)
        Me.Controls.Add(Me.txt店舗From)
        Me.Controls.Add(Me.lbl店舗)
        Me.Controls.Add(Me.txt年月From)
        Me.Controls.Add(Me.lbl年月)
        Me.KeyPreview = True
        Me.Name = "FrmMT0908_問合せ"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMT0908_問合せ"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvMT0908, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl年月 As System.Windows.Forms.Label
    Friend WithEvents txt年月From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗 As System.Windows.Forms.Label
    Friend WithEvents txt店舗From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗から As System.Windows.Forms.Label
    Friend WithEvents txt店舗To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗NmFrom As System.Windows.Forms.Label
    Friend WithEvents lbl店舗NmTo As System.Windows.Forms.Label
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents lbl郵便 As System.Windows.Forms.Label
    Friend WithEvents txtKmf As NnsTextBox.NnsTextBox
    Friend WithEvents lblKmf_t As System.Windows.Forms.Label
    Friend WithEvents lbl年月From As System.Windows.Forms.Label
    Friend WithEvents lbl年月To As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvMT0908 As System.Windows.Forms.DataGridView
    Friend WithEvents lblZan_E As System.Windows.Forms.Label
    Friend WithEvents lblNyukin As System.Windows.Forms.Label
    Friend WithEvents lblHenpin As System.Windows.Forms.Label
    Friend WithEvents lblUri As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblKmfNm As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAddr2 As System.Windows.Forms.Label
    Friend WithEvents lblAddr1 As System.Windows.Forms.Label
    Friend WithEvents lblZip As System.Windows.Forms.Label
    Friend WithEvents lblSime4 As System.Windows.Forms.Label
    Friend WithEvents lblSime3 As System.Windows.Forms.Label
    Friend WithEvents lblSime2 As System.Windows.Forms.Label
    Friend WithEvents lblSime1 As System.Windows.Forms.Label
    Friend WithEvents lblSime6 As System.Windows.Forms.Label
    Friend WithEvents lblSime5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblZan_S As System.Windows.Forms.Label
    Friend WithEvents SDATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DENP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KUBN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KUBNNM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HENPIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NYUKIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZAN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BIKO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 詳細 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents SEQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TENPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents REGNO As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
