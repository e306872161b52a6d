Partial Class mFrmH0711HT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDate = New NnsTextBox.NnsTextBox()
        Me.lblTenpoTo = New System.Windows.Forms.Label()
        Me.lblKara = New System.Windows.Forms.Label()
        Me.lblTenpoFrom = New System.Windows.Forms.Label()
        Me.txtTenpoTo = New NnsTextBox.NnsTextBox()
        Me.txtTenpoFrom = New NnsTextBox.NnsTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtA = New NnsTextBox.NnsTextBox()
        Me.dgvTenpo = New System.Windows.Forms.DataGridView()
        Me.TenpoCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TenpoNM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TenpoDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TENPODATENEXT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TenpoOk = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TenpoNG = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.NnsTextBox1 = New NnsTextBox.NnsTextBox()
        Me.NnsTextBox2 = New NnsTextBox.NnsTextBox()
        Me.dgvBumon = New System.Windows.Forms.DataGridView()
        Me.BUMONCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BUMONNM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BUMONTANA = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.BUMONTYOU = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.BUMONZERO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.BUMONNG = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvTenpo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvBumon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 104)
        Me.CntHP.TabIndex = 0
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 608)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 104)
        Me.CntFP.TabIndex = 1
        Me.CntFP.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtDate)
        Me.Panel1.Controls.Add(Me.lblTenpoTo)
        Me.Panel1.Controls.Add(Me.lblKara)
        Me.Panel1.Controls.Add(Me.lblTenpoFrom)
        Me.Panel1.Controls.Add(Me.txtTenpoTo)
        Me.Panel1.Controls.Add(Me.txtTenpoFrom)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtA)
        Me.Panel1.Location = New System.Drawing.Point(-2, 104)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1016, 68)
        Me.Panel1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(192, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 24)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "棚卸更新日付 :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(200, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "棚卸更新店舗 :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDate
        '
        Me.txtDate.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDate.Location = New System.Drawing.Point(356, 32)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.FULL_KANJI
        Me.txtDate.NnsDecimal = 0
        Me.txtDate.NnsDefault = ""
        Me.txtDate.NnsErrValue = False
        Me.txtDate.NnsExitCheck = True
        Me.txtDate.NnsFormat = ""
        Me.txtDate.NnsMaxByte = CType(32767, Short)
        Me.txtDate.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDate.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDate.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DEFAULT
        Me.txtDate.NnsMsg = ""
        Me.txtDate.NnsNextFocus = True
        Me.txtDate.NnsOnlyChar = ""
        Me.txtDate.NnsSelAll = True
        Me.txtDate.Nnsﾏｲﾅｽ = False
        Me.txtDate.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(128, 26)
        Me.txtDate.TabIndex = 6
        Me.txtDate.Text = "9999/99/99"
        Me.txtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTenpoTo
        '
        Me.lblTenpoTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoTo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoTo.ForeColor = System.Drawing.Color.Black
        Me.lblTenpoTo.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblTenpoTo.Location = New System.Drawing.Point(736, 8)
        Me.lblTenpoTo.Name = "lblTenpoTo"
        Me.lblTenpoTo.Size = New System.Drawing.Size(204, 24)
        Me.lblTenpoTo.TabIndex = 5
        Me.lblTenpoTo.Text = "棚卸更新基本項目"
        '
        'lblKara
        '
        Me.lblKara.BackColor = System.Drawing.Color.Transparent
        Me.lblKara.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKara.ForeColor = System.Drawing.Color.Black
        Me.lblKara.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblKara.Location = New System.Drawing.Point(628, 6)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(36, 24)
        Me.lblKara.TabIndex = 4
        Me.lblKara.Text = "～"
        Me.lblKara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTenpoFrom
        '
        Me.lblTenpoFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoFrom.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoFrom.ForeColor = System.Drawing.Color.Black
        Me.lblTenpoFrom.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblTenpoFrom.Location = New System.Drawing.Point(420, 6)
        Me.lblTenpoFrom.Name = "lblTenpoFrom"
        Me.lblTenpoFrom.Size = New System.Drawing.Size(204, 24)
        Me.lblTenpoFrom.TabIndex = 3
        Me.lblTenpoFrom.Text = "棚卸更新基本項目"
        '
        'txtTenpoTo
        '
        Me.txtTenpoTo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpoTo.Location = New System.Drawing.Point(668, 4)
        Me.txtTenpoTo.Name = "txtTenpoTo"
        Me.txtTenpoTo.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.FULL_KANJI
        Me.txtTenpoTo.NnsDecimal = 0
        Me.txtTenpoTo.NnsDefault = ""
        Me.txtTenpoTo.NnsErrValue = False
        Me.txtTenpoTo.NnsExitCheck = True
        Me.txtTenpoTo.NnsFormat = ""
        Me.txtTenpoTo.NnsMaxByte = CType(32767, Short)
        Me.txtTenpoTo.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtTenpoTo.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpoTo.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DEFAULT
        Me.txtTenpoTo.NnsMsg = ""
        Me.txtTenpoTo.NnsNextFocus = True
        Me.txtTenpoTo.NnsOnlyChar = ""
        Me.txtTenpoTo.NnsSelAll = True
        Me.txtTenpoTo.Nnsﾏｲﾅｽ = False
        Me.txtTenpoTo.ReadOnly = True
        Me.txtTenpoTo.Size = New System.Drawing.Size(64, 26)
        Me.txtTenpoTo.TabIndex = 2
        Me.txtTenpoTo.Text = "99999"
        Me.txtTenpoTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTenpoFrom
        '
        Me.txtTenpoFrom.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpoFrom.Location = New System.Drawing.Point(356, 4)
        Me.txtTenpoFrom.Name = "txtTenpoFrom"
        Me.txtTenpoFrom.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.FULL_KANJI
        Me.txtTenpoFrom.NnsDecimal = 0
        Me.txtTenpoFrom.NnsDefault = ""
        Me.txtTenpoFrom.NnsErrValue = False
        Me.txtTenpoFrom.NnsExitCheck = True
        Me.txtTenpoFrom.NnsFormat = ""
        Me.txtTenpoFrom.NnsMaxByte = CType(32767, Short)
        Me.txtTenpoFrom.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtTenpoFrom.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpoFrom.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DEFAULT
        Me.txtTenpoFrom.NnsMsg = ""
        Me.txtTenpoFrom.NnsNextFocus = True
        Me.txtTenpoFrom.NnsOnlyChar = ""
        Me.txtTenpoFrom.NnsSelAll = True
        Me.txtTenpoFrom.Nnsﾏｲﾅｽ = False
        Me.txtTenpoFrom.ReadOnly = True
        Me.txtTenpoFrom.Size = New System.Drawing.Size(64, 26)
        Me.txtTenpoFrom.TabIndex = 1
        Me.txtTenpoFrom.Text = "99999"
        Me.txtTenpoFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "棚卸更新基本項目"
        '
        'txtA
        '
        Me.txtA.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtA.Location = New System.Drawing.Point(372, 32)
        Me.txtA.Name = "txtA"
        Me.txtA.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.FULL_KANJI
        Me.txtA.NnsDecimal = 0
        Me.txtA.NnsDefault = ""
        Me.txtA.NnsErrValue = False
        Me.txtA.NnsExitCheck = True
        Me.txtA.NnsFormat = ""
        Me.txtA.NnsMaxByte = CType(32767, Short)
        Me.txtA.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtA.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtA.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DEFAULT
        Me.txtA.NnsMsg = ""
        Me.txtA.NnsNextFocus = True
        Me.txtA.NnsOnlyChar = ""
        Me.txtA.NnsSelAll = True
        Me.txtA.Nnsﾏｲﾅｽ = False
        Me.txtA.ReadOnly = True
        Me.txtA.Size = New System.Drawing.Size(10, 26)
        Me.txtA.TabIndex = 9
        Me.txtA.Text = "9999/99/99"
        Me.txtA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvTenpo
        '
        Me.dgvTenpo.AllowUserToAddRows = False
        Me.dgvTenpo.AllowUserToDeleteRows = False
        Me.dgvTenpo.AllowUserToResizeColumns = False
        Me.dgvTenpo.AllowUserToResizeRows = False
        Me.dgvTenpo.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.dgvTenpo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvTenpo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTenpo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TenpoCD, Me.TenpoNM, Me.TenpoDate, Me.TENPODATENEXT, Me.TenpoOk, Me.TenpoNG})
        Me.dgvTenpo.GridColor = System.Drawing.SystemColors.Control
        Me.dgvTenpo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.dgvTenpo.Location = New System.Drawing.Point(2, 204)
        Me.dgvTenpo.MultiSelect = False
        Me.dgvTenpo.Name = "dgvTenpo"
        Me.dgvTenpo.RowHeadersVisible = False
        Me.dgvTenpo.RowHeadersWidth = 40
        Me.dgvTenpo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTenpo.RowTemplate.Height = 21
        Me.dgvTenpo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTenpo.Size = New System.Drawing.Size(500, 404)
        Me.dgvTenpo.TabIndex = 4
        '
        'TenpoCD
        '
        Me.TenpoCD.DataPropertyName = "TENPOCD"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.TenpoCD.DefaultCellStyle = DataGridViewCellStyle1
        Me.TenpoCD.HeaderText = "店舗*"
        Me.TenpoCD.Name = "TenpoCD"
        Me.TenpoCD.ReadOnly = True
        Me.TenpoCD.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TenpoCD.Width = 50
        '
        'TenpoNM
        '
        Me.TenpoNM.DataPropertyName = "TENPONM"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Black
        Me.TenpoNM.DefaultCellStyle = DataGridViewCellStyle9
        Me.TenpoNM.HeaderText = "店舗名称*"
        Me.TenpoNM.Name = "TenpoNM"
        Me.TenpoNM.ReadOnly = True
        Me.TenpoNM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TenpoNM.Width = 148
        '
        'TenpoDate
        '
        Me.TenpoDate.DataPropertyName = "TENPODATE"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.Format = "0000/00/00"
        Me.TenpoDate.DefaultCellStyle = DataGridViewCellStyle10
        Me.TenpoDate.HeaderText = "前回更新日*"
        Me.TenpoDate.Name = "TenpoDate"
        Me.TenpoDate.ReadOnly = True
        Me.TenpoDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TenpoDate.Width = 80
        '
        'TENPODATENEXT
        '
        Me.TENPODATENEXT.DataPropertyName = "TENPODATENEXT"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.TENPODATENEXT.DefaultCellStyle = DataGridViewCellStyle2
        Me.TENPODATENEXT.HeaderText = "予定更新日*"
        Me.TENPODATENEXT.Name = "TENPODATENEXT"
        Me.TENPODATENEXT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TENPODATENEXT.Width = 80
        '
        'TenpoOk
        '
        Me.TenpoOk.DataPropertyName = "TENPOOK"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        Me.TenpoOk.DefaultCellStyle = DataGridViewCellStyle3
        Me.TenpoOk.HeaderText = "対象*"
        Me.TenpoOk.Name = "TenpoOk"
        Me.TenpoOk.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TenpoOk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.TenpoOk.Width = 60
        '
        'TenpoNG
        '
        Me.TenpoNG.DataPropertyName = "TENPONG"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        Me.TenpoNG.DefaultCellStyle = DataGridViewCellStyle4
        Me.TenpoNG.HeaderText = "対象外*"
        Me.TenpoNG.Name = "TenpoNG"
        Me.TenpoNG.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TenpoNG.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.TenpoNG.Width = 60
        '
        'NnsTextBox1
        '
        Me.NnsTextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NnsTextBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NnsTextBox1.ForeColor = System.Drawing.Color.White
        Me.NnsTextBox1.Location = New System.Drawing.Point(2, 172)
        Me.NnsTextBox1.Name = "NnsTextBox1"
        Me.NnsTextBox1.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.FULL_KANJI
        Me.NnsTextBox1.NnsDecimal = 0
        Me.NnsTextBox1.NnsDefault = ""
        Me.NnsTextBox1.NnsErrValue = False
        Me.NnsTextBox1.NnsExitCheck = True
        Me.NnsTextBox1.NnsFormat = ""
        Me.NnsTextBox1.NnsMaxByte = CType(32767, Short)
        Me.NnsTextBox1.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.NnsTextBox1.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NnsTextBox1.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DEFAULT
        Me.NnsTextBox1.NnsMsg = ""
        Me.NnsTextBox1.NnsNextFocus = True
        Me.NnsTextBox1.NnsOnlyChar = ""
        Me.NnsTextBox1.NnsSelAll = True
        Me.NnsTextBox1.Nnsﾏｲﾅｽ = False
        Me.NnsTextBox1.ReadOnly = True
        Me.NnsTextBox1.Size = New System.Drawing.Size(500, 31)
        Me.NnsTextBox1.TabIndex = 9
        Me.NnsTextBox1.Text = "棚卸更新対象店舗設定"
        Me.NnsTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NnsTextBox2
        '
        Me.NnsTextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NnsTextBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NnsTextBox2.ForeColor = System.Drawing.Color.White
        Me.NnsTextBox2.Location = New System.Drawing.Point(506, 172)
        Me.NnsTextBox2.Name = "NnsTextBox2"
        Me.NnsTextBox2.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.FULL_KANJI
        Me.NnsTextBox2.NnsDecimal = 0
        Me.NnsTextBox2.NnsDefault = ""
        Me.NnsTextBox2.NnsErrValue = False
        Me.NnsTextBox2.NnsExitCheck = True
        Me.NnsTextBox2.NnsFormat = ""
        Me.NnsTextBox2.NnsMaxByte = CType(32767, Short)
        Me.NnsTextBox2.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.NnsTextBox2.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NnsTextBox2.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DEFAULT
        Me.NnsTextBox2.NnsMsg = ""
        Me.NnsTextBox2.NnsNextFocus = True
        Me.NnsTextBox2.NnsOnlyChar = ""
        Me.NnsTextBox2.NnsSelAll = True
        Me.NnsTextBox2.Nnsﾏｲﾅｽ = False
        Me.NnsTextBox2.ReadOnly = True
        Me.NnsTextBox2.Size = New System.Drawing.Size(504, 31)
        Me.NnsTextBox2.TabIndex = 10
        Me.NnsTextBox2.Text = "棚卸更新対象部門設定"
        Me.NnsTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvBumon
        '
        Me.dgvBumon.AllowUserToAddRows = False
        Me.dgvBumon.AllowUserToDeleteRows = False
        Me.dgvBumon.AllowUserToResizeColumns = False
        Me.dgvBumon.AllowUserToResizeRows = False
        Me.dgvBumon.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.dgvBumon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvBumon.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBumon.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BUMONCD, Me.BUMONNM, Me.BUMONTANA, Me.BUMONTYOU, Me.BUMONZERO, Me.BUMONNG})
        Me.dgvBumon.GridColor = System.Drawing.SystemColors.Control
        Me.dgvBumon.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.dgvBumon.Location = New System.Drawing.Point(506, 204)
        Me.dgvBumon.MultiSelect = False
        Me.dgvBumon.Name = "dgvBumon"
        Me.dgvBumon.RowHeadersVisible = False
        Me.dgvBumon.RowHeadersWidth = 40
        Me.dgvBumon.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvBumon.RowTemplate.Height = 21
        Me.dgvBumon.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBumon.Size = New System.Drawing.Size(504, 402)
        Me.dgvBumon.TabIndex = 11
        '
        'BUMONCD
        '
        Me.BUMONCD.DataPropertyName = "BUMONCD"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        Me.BUMONCD.DefaultCellStyle = DataGridViewCellStyle5
        Me.BUMONCD.HeaderText = "部門部門*"
        Me.BUMONCD.Name = "BUMONCD"
        Me.BUMONCD.ReadOnly = True
        Me.BUMONCD.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUMONCD.Width = 70
        '
        'BUMONNM
        '
        Me.BUMONNM.DataPropertyName = "BUMONNM"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        Me.BUMONNM.DefaultCellStyle = DataGridViewCellStyle6
        Me.BUMONNM.HeaderText = "部門名称*"
        Me.BUMONNM.Name = "BUMONNM"
        Me.BUMONNM.ReadOnly = True
        Me.BUMONNM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUMONNM.Width = 172
        '
        'BUMONTANA
        '
        Me.BUMONTANA.DataPropertyName = "BUMONTANA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        Me.BUMONTANA.DefaultCellStyle = DataGridViewCellStyle7
        Me.BUMONTANA.HeaderText = "棚卸*"
        Me.BUMONTANA.Name = "BUMONTANA"
        Me.BUMONTANA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUMONTANA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BUMONTANA.Width = 60
        '
        'BUMONTYOU
        '
        Me.BUMONTYOU.DataPropertyName = "BUMONTYOU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        Me.BUMONTYOU.DefaultCellStyle = DataGridViewCellStyle8
        Me.BUMONTYOU.HeaderText = "帳簿*"
        Me.BUMONTYOU.Name = "BUMONTYOU"
        Me.BUMONTYOU.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUMONTYOU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BUMONTYOU.Width = 60
        '
        'BUMONZERO
        '
        Me.BUMONZERO.DataPropertyName = "BUMONZERO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Black
        Me.BUMONZERO.DefaultCellStyle = DataGridViewCellStyle11
        Me.BUMONZERO.HeaderText = "０ *"
        Me.BUMONZERO.Name = "BUMONZERO"
        Me.BUMONZERO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUMONZERO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BUMONZERO.Width = 60
        '
        'BUMONNG
        '
        Me.BUMONNG.DataPropertyName = "BUMONNG"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Black
        Me.BUMONNG.DefaultCellStyle = DataGridViewCellStyle12
        Me.BUMONNG.HeaderText = "対象外*"
        Me.BUMONNG.Name = "BUMONNG"
        Me.BUMONNG.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BUMONNG.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BUMONNG.Width = 60
        '
        'mFrmH0711HT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1010, 710)
        Me.ControlBox = False
        Me.Controls.Add(Me.dgvBumon)
        Me.Controls.Add(Me.NnsTextBox2)
        Me.Controls.Add(Me.NnsTextBox1)
        Me.Controls.Add(Me.dgvTenpo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mFrmH0711HT"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = " "
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvTenpo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvBumon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
