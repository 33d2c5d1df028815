<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm買掛繰越
    Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv1 = New System.Windows.Forms.DataGridView()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lbl店舗NmTo = New System.Windows.Forms.Label()
        Me.lbl店舗NmFrom = New System.Windows.Forms.Label()
        Me.txt店舗To = New NnsTextBox.NnsTextBox()
        Me.lbl店舗から = New System.Windows.Forms.Label()
        Me.txt店舗From = New NnsTextBox.NnsTextBox()
        Me.lbl店舗 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl仕入To = New System.Windows.Forms.Label()
        Me.lbl仕入 = New System.Windows.Forms.Label()
        Me.lbl仕入from = New System.Windows.Forms.Label()
        Me.txt仕入From = New NnsTextBox.NnsTextBox()
        Me.txt仕入To = New NnsTextBox.NnsTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl基準日 = New System.Windows.Forms.Label()
        Me.txt基準日 = New NnsTextBox.NnsTextBox()
        Me.lbl締日 = New System.Windows.Forms.Label()
        Me.txt締日 = New NnsTextBox.NnsTextBox()
        Me.仕入先 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.仕入先名称 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.前残高 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.仕入金額 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.消費税 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.支払額 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.請求時消費税 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.繰越残高 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.税金対象 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv1
        '
        Me.dgv1.AllowUserToAddRows = False
        Me.dgv1.AllowUserToDeleteRows = False
        Me.dgv1.AllowUserToResizeColumns = False
        Me.dgv1.AllowUserToResizeRows = False
        Me.dgv1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgv1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv1.ColumnHeadersHeight = 25
        Me.dgv1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.仕入先, Me.仕入先名称, Me.前残高, Me.仕入金額, Me.消費税, Me.支払額, Me.請求時消費税, Me.繰越残高, Me.税金対象})
        Me.dgv1.Location = New System.Drawing.Point(4, 200)
        Me.dgv1.MultiSelect = False
        Me.dgv1.Name = "dgv1"
        Me.dgv1.ReadOnly = True
        Me.dgv1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgv1.RowHeadersVisible = False
        Me.dgv1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv1.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgv1.RowTemplate.Height = 21
        Me.dgv1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv1.Size = New System.Drawing.Size(1004, 384)
        Me.dgv1.TabIndex = 0
        '
        'CntFP
        '
        Me.CntFP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CntFP.Location = New System.Drawing.Point(0, 596)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 4
        Me.CntFP.TabStop = False
        '
        'CntHP
        '
        Me.CntHP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 96)
        Me.CntHP.TabIndex = 3
        Me.CntHP.TabStop = False
        '
        'lbl店舗NmTo
        '
        Me.lbl店舗NmTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗NmTo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗NmTo.Location = New System.Drawing.Point(400, 24)
        Me.lbl店舗NmTo.Name = "lbl店舗NmTo"
        Me.lbl店舗NmTo.Size = New System.Drawing.Size(120, 20)
        Me.lbl店舗NmTo.TabIndex = 15
        Me.lbl店舗NmTo.Text = "対象年月 :"
        Me.lbl店舗NmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl店舗NmFrom
        '
        Me.lbl店舗NmFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗NmFrom.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗NmFrom.Location = New System.Drawing.Point(184, 24)
        Me.lbl店舗NmFrom.Name = "lbl店舗NmFrom"
        Me.lbl店舗NmFrom.Size = New System.Drawing.Size(120, 20)
        Me.lbl店舗NmFrom.TabIndex = 14
        Me.lbl店舗NmFrom.Text = "対象年月 :"
        Me.lbl店舗NmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt店舗To
        '
        Me.txt店舗To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗To.Location = New System.Drawing.Point(328, 22)
        Me.txt店舗To.Name = "txt店舗To"
        Me.txt店舗To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuNasi
        Me.txt店舗To.NnsDecimal = 0
        Me.txt店舗To.NnsDefault = ""
        Me.txt店舗To.NnsErrValue = False
        Me.txt店舗To.NnsExitCheck = True
        Me.txt店舗To.NnsFormat = ""
        Me.txt店舗To.NnsMaxByte = 32767
        Me.txt店舗To.NnsMaxValue = CType(99999999, Long)
        Me.txt店舗To.NnsMinValue = CType(0, Long)
        Me.txt店舗To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txt店舗To.NnsMsg = ""
        Me.txt店舗To.NnsNextFocus = True
        Me.txt店舗To.NnsOnlyChar = ""
        Me.txt店舗To.NnsSelAll = True
        Me.txt店舗To.Nnsﾏｲﾅｽ = False
        Me.txt店舗To.ReadOnly = True
        Me.txt店舗To.Size = New System.Drawing.Size(72, 22)
        Me.txt店舗To.TabIndex = 13
        Me.txt店舗To.TabStop = False
        Me.txt店舗To.Text = "2007/04"
        Me.txt店舗To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗から
        '
        Me.lbl店舗から.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗から.Location = New System.Drawing.Point(304, 24)
        Me.lbl店舗から.Name = "lbl店舗から"
        Me.lbl店舗から.Size = New System.Drawing.Size(24, 20)
        Me.lbl店舗から.TabIndex = 12
        Me.lbl店舗から.Text = "～"
        Me.lbl店舗から.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt店舗From
        '
        Me.txt店舗From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗From.Location = New System.Drawing.Point(112, 22)
        Me.txt店舗From.Name = "txt店舗From"
        Me.txt店舗From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuNasi
        Me.txt店舗From.NnsDecimal = 0
        Me.txt店舗From.NnsDefault = ""
        Me.txt店舗From.NnsErrValue = False
        Me.txt店舗From.NnsExitCheck = True
        Me.txt店舗From.NnsFormat = ""
        Me.txt店舗From.NnsMaxByte = 32767
        Me.txt店舗From.NnsMaxValue = CType(99999999, Long)
        Me.txt店舗From.NnsMinValue = CType(0, Long)
        Me.txt店舗From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txt店舗From.NnsMsg = ""
        Me.txt店舗From.NnsNextFocus = True
        Me.txt店舗From.NnsOnlyChar = ""
        Me.txt店舗From.NnsSelAll = True
        Me.txt店舗From.Nnsﾏｲﾅｽ = False
        Me.txt店舗From.ReadOnly = True
        Me.txt店舗From.Size = New System.Drawing.Size(72, 22)
        Me.txt店舗From.TabIndex = 11
        Me.txt店舗From.TabStop = False
        Me.txt店舗From.Text = "2007/04"
        Me.txt店舗From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl店舗
        '
        Me.lbl店舗.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗.Location = New System.Drawing.Point(24, 24)
        Me.lbl店舗.Name = "lbl店舗"
        Me.lbl店舗.Size = New System.Drawing.Size(88, 20)
        Me.lbl店舗.TabIndex = 10
        Me.lbl店舗.Text = "店舗 :"
        Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl仕入To)
        Me.GroupBox1.Controls.Add(Me.lbl仕入)
        Me.GroupBox1.Controls.Add(Me.lbl仕入from)
        Me.GroupBox1.Controls.Add(Me.txt仕入From)
        Me.GroupBox1.Controls.Add(Me.txt仕入To)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lbl基準日)
        Me.GroupBox1.Controls.Add(Me.txt基準日)
        Me.GroupBox1.Controls.Add(Me.lbl締日)
        Me.GroupBox1.Controls.Add(Me.txt締日)
        Me.GroupBox1.Controls.Add(Me.lbl店舗NmTo)
        Me.GroupBox1.Controls.Add(Me.lbl店舗)
        Me.GroupBox1.Controls.Add(Me.lbl店舗NmFrom)
        Me.GroupBox1.Controls.Add(Me.txt店舗From)
        Me.GroupBox1.Controls.Add(Me.txt店舗To)
        Me.GroupBox1.Controls.Add(Me.lbl店舗から)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1008, 88)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'lbl仕入To
        '
        Me.lbl仕入To.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl仕入To.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl仕入To.Location = New System.Drawing.Point(872, 56)
        Me.lbl仕入To.Name = "lbl仕入To"
        Me.lbl仕入To.Size = New System.Drawing.Size(120, 20)
        Me.lbl仕入To.TabIndex = 25
        Me.lbl仕入To.Text = "対象年月 :"
        Me.lbl仕入To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl仕入
        '
        Me.lbl仕入.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl仕入.Location = New System.Drawing.Point(496, 56)
        Me.lbl仕入.Name = "lbl仕入"
        Me.lbl仕入.Size = New System.Drawing.Size(88, 20)
        Me.lbl仕入.TabIndex = 20
        Me.lbl仕入.Text = "店舗 :"
        Me.lbl仕入.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl仕入from
        '
        Me.lbl仕入from.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl仕入from.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl仕入from.Location = New System.Drawing.Point(656, 56)
        Me.lbl仕入from.Name = "lbl仕入from"
        Me.lbl仕入from.Size = New System.Drawing.Size(120, 20)
        Me.lbl仕入from.TabIndex = 24
        Me.lbl仕入from.Text = "対象年月 :"
        Me.lbl仕入from.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt仕入From
        '
        Me.txt仕入From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt仕入From.Location = New System.Drawing.Point(584, 54)
        Me.txt仕入From.Name = "txt仕入From"
        Me.txt仕入From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuNasi
        Me.txt仕入From.NnsDecimal = 0
        Me.txt仕入From.NnsDefault = ""
        Me.txt仕入From.NnsErrValue = False
        Me.txt仕入From.NnsExitCheck = True
        Me.txt仕入From.NnsFormat = ""
        Me.txt仕入From.NnsMaxByte = 32767
        Me.txt仕入From.NnsMaxValue = CType(99999999, Long)
        Me.txt仕入From.NnsMinValue = CType(0, Long)
        Me.txt仕入From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txt仕入From.NnsMsg = ""
        Me.txt仕入From.NnsNextFocus = True
        Me.txt仕入From.NnsOnlyChar = ""
        Me.txt仕入From.NnsSelAll = True
        Me.txt仕入From.Nnsﾏｲﾅｽ = False
        Me.txt仕入From.ReadOnly = True
        Me.txt仕入From.Size = New System.Drawing.Size(72, 22)
        Me.txt仕入From.TabIndex = 21
        Me.txt仕入From.TabStop = False
        Me.txt仕入From.Text = "2007/04"
        Me.txt仕入From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt仕入To
        '
        Me.txt仕入To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt仕入To.Location = New System.Drawing.Point(800, 54)
        Me.txt仕入To.Name = "txt仕入To"
        Me.txt仕入To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuNasi
        Me.txt仕入To.NnsDecimal = 0
        Me.txt仕入To.NnsDefault = ""
        Me.txt仕入To.NnsErrValue = False
        Me.txt仕入To.NnsExitCheck = True
        Me.txt仕入To.NnsFormat = ""
        Me.txt仕入To.NnsMaxByte = 32767
        Me.txt仕入To.NnsMaxValue = CType(99999999, Long)
        Me.txt仕入To.NnsMinValue = CType(0, Long)
        Me.txt仕入To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txt仕入To.NnsMsg = ""
        Me.txt仕入To.NnsNextFocus = True
        Me.txt仕入To.NnsOnlyChar = ""
        Me.txt仕入To.NnsSelAll = True
        Me.txt仕入To.Nnsﾏｲﾅｽ = False
        Me.txt仕入To.ReadOnly = True
        Me.txt仕入To.Size = New System.Drawing.Size(72, 22)
        Me.txt仕入To.TabIndex = 23
        Me.txt仕入To.TabStop = False
        Me.txt仕入To.Text = "2007/04"
        Me.txt仕入To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(776, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 20)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl基準日
        '
        Me.lbl基準日.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl基準日.Location = New System.Drawing.Point(240, 54)
        Me.lbl基準日.Name = "lbl基準日"
        Me.lbl基準日.Size = New System.Drawing.Size(88, 20)
        Me.lbl基準日.TabIndex = 18
        Me.lbl基準日.Text = "店舗 :"
        Me.lbl基準日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt基準日
        '
        Me.txt基準日.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt基準日.Location = New System.Drawing.Point(328, 52)
        Me.txt基準日.Name = "txt基準日"
        Me.txt基準日.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuNasi
        Me.txt基準日.NnsDecimal = 0
        Me.txt基準日.NnsDefault = ""
        Me.txt基準日.NnsErrValue = False
        Me.txt基準日.NnsExitCheck = True
        Me.txt基準日.NnsFormat = ""
        Me.txt基準日.NnsMaxByte = 32767
        Me.txt基準日.NnsMaxValue = CType(99999999, Long)
        Me.txt基準日.NnsMinValue = CType(0, Long)
        Me.txt基準日.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txt基準日.NnsMsg = ""
        Me.txt基準日.NnsNextFocus = True
        Me.txt基準日.NnsOnlyChar = ""
        Me.txt基準日.NnsSelAll = True
        Me.txt基準日.Nnsﾏｲﾅｽ = False
        Me.txt基準日.ReadOnly = True
        Me.txt基準日.Size = New System.Drawing.Size(124, 22)
        Me.txt基準日.TabIndex = 19
        Me.txt基準日.TabStop = False
        Me.txt基準日.Text = "2007/04"
        Me.txt基準日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl締日
        '
        Me.lbl締日.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl締日.Location = New System.Drawing.Point(24, 54)
        Me.lbl締日.Name = "lbl締日"
        Me.lbl締日.Size = New System.Drawing.Size(88, 20)
        Me.lbl締日.TabIndex = 16
        Me.lbl締日.Text = "店舗 :"
        Me.lbl締日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt締日
        '
        Me.txt締日.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt締日.Location = New System.Drawing.Point(112, 52)
        Me.txt締日.Name = "txt締日"
        Me.txt締日.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuNasi
        Me.txt締日.NnsDecimal = 0
        Me.txt締日.NnsDefault = ""
        Me.txt締日.NnsErrValue = False
        Me.txt締日.NnsExitCheck = True
        Me.txt締日.NnsFormat = ""
        Me.txt締日.NnsMaxByte = 32767
        Me.txt締日.NnsMaxValue = CType(99999999, Long)
        Me.txt締日.NnsMinValue = CType(0, Long)
        Me.txt締日.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.All
        Me.txt締日.NnsMsg = ""
        Me.txt締日.NnsNextFocus = True
        Me.txt締日.NnsOnlyChar = ""
        Me.txt締日.NnsSelAll = True
        Me.txt締日.Nnsﾏｲﾅｽ = False
        Me.txt締日.ReadOnly = True
        Me.txt締日.Size = New System.Drawing.Size(72, 22)
        Me.txt締日.TabIndex = 17
        Me.txt締日.TabStop = False
        Me.txt締日.Text = "2007/04"
        Me.txt締日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '仕入先
        '
        Me.仕入先.DataPropertyName = "SIIRECD"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.仕入先.DefaultCellStyle = DataGridViewCellStyle2
        Me.仕入先.HeaderText = "仕入先*"
        Me.仕入先.Name = "仕入先"
        Me.仕入先.ReadOnly = True
        Me.仕入先.Width = 87
        '
        '仕入先名称
        '
        Me.仕入先名称.DataPropertyName = "SIIRENM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.仕入先名称.DefaultCellStyle = DataGridViewCellStyle3
        Me.仕入先名称.HeaderText = "仕入先名称*"
        Me.仕入先名称.Name = "仕入先名称"
        Me.仕入先名称.ReadOnly = True
        Me.仕入先名称.Width = 296
        '
        '前残高
        '
        Me.前残高.DataPropertyName = "ZENZAN"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "###,###,###,##0"
        Me.前残高.DefaultCellStyle = DataGridViewCellStyle4
        Me.前残高.HeaderText = "前残高*"
        Me.前残高.Name = "前残高"
        Me.前残高.ReadOnly = True
        '
        '仕入金額
        '
        Me.仕入金額.DataPropertyName = "SIIRE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "###,###,###,##0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.仕入金額.DefaultCellStyle = DataGridViewCellStyle5
        Me.仕入金額.HeaderText = "仕入金額*"
        Me.仕入金額.Name = "仕入金額"
        Me.仕入金額.ReadOnly = True
        '
        '消費税
        '
        Me.消費税.DataPropertyName = "TAX"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "###,###,###,##0"
        Me.消費税.DefaultCellStyle = DataGridViewCellStyle6
        Me.消費税.HeaderText = "消費税*"
        Me.消費税.Name = "消費税"
        Me.消費税.ReadOnly = True
        '
        '支払額
        '
        Me.支払額.DataPropertyName = "HARAI"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "###,###,###,##0"
        Me.支払額.DefaultCellStyle = DataGridViewCellStyle7
        Me.支払額.HeaderText = "支払額*"
        Me.支払額.Name = "支払額"
        Me.支払額.ReadOnly = True
        '
        '請求時消費税
        '
        Me.請求時消費税.DataPropertyName = "ADDTAX"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "###,###,###,##0"
        Me.請求時消費税.DefaultCellStyle = DataGridViewCellStyle8
        Me.請求時消費税.HeaderText = "請求時消費税*"
        Me.請求時消費税.Name = "請求時消費税"
        Me.請求時消費税.ReadOnly = True
        Me.請求時消費税.Width = 98
        '
        '繰越残高
        '
        Me.繰越残高.DataPropertyName = "ZAN"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "###,###,###,##0"
        Me.繰越残高.DefaultCellStyle = DataGridViewCellStyle9
        Me.繰越残高.HeaderText = "繰越残高*"
        Me.繰越残高.Name = "繰越残高"
        Me.繰越残高.ReadOnly = True
        '
        '税金対象
        '
        Me.税金対象.DataPropertyName = "OUTDKEI"
        Me.税金対象.HeaderText = "税金対象"
        Me.税金対象.Name = "税金対象"
        Me.税金対象.ReadOnly = True
        Me.税金対象.Visible = False
        '
        'Frm買掛繰越
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 694)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.dgv1)
        Me.KeyPreview = True
        Me.Name = "Frm買掛繰越"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm買掛繰越実行"
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv1 As System.Windows.Forms.DataGridView
    Public WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Public WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl店舗NmTo As System.Windows.Forms.Label
    Friend WithEvents lbl店舗NmFrom As System.Windows.Forms.Label
    Friend WithEvents txt店舗To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗から As System.Windows.Forms.Label
    Friend WithEvents txt店舗From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl締日 As System.Windows.Forms.Label
    Friend WithEvents txt締日 As NnsTextBox.NnsTextBox
    Friend WithEvents lbl基準日 As System.Windows.Forms.Label
    Friend WithEvents txt基準日 As NnsTextBox.NnsTextBox
    Friend WithEvents lbl仕入To As System.Windows.Forms.Label
    Friend WithEvents lbl仕入 As System.Windows.Forms.Label
    Friend WithEvents lbl仕入from As System.Windows.Forms.Label
    Friend WithEvents txt仕入From As NnsTextBox.NnsTextBox
    Friend WithEvents txt仕入To As NnsTextBox.NnsTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents 仕入先 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 仕入先名称 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 前残高 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 仕入金額 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 消費税 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 支払額 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 請求時消費税 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 繰越残高 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 税金対象 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
