<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PPC_E
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PPC_E))
        Me.T_key_rl = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Bt_PC_BD = New System.Windows.Forms.Button()
        Me.T_PC = New System.Windows.Forms.TextBox()
        Me.R_pock = New System.Windows.Forms.RadioButton()
        Me.L_ppk = New System.Windows.Forms.Label()
        Me.R_pc = New System.Windows.Forms.RadioButton()
        Me.Bt_ppk_ref = New System.Windows.Forms.Button()
        Me.bt_cancel = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dt1 = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rb_distr1 = New System.Windows.Forms.RadioButton()
        Me.rb_pris1 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.bt_shop = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Dgw_zed = New System.Windows.Forms.DataGridView()
        Me.key_m1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FULL_AMOUNT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tanxa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COMMENT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dgw_saq = New System.Windows.Forms.DataGridView()
        Me.BAR_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.W_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UNIT_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UNIT_TXT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QUANTITY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AMOUNT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.A_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VAT_TYPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.Dgw_shops = New System.Windows.Forms.DataGridView()
        Me.key_m = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.key_kl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_m = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_kl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.misam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_inv1 = New System.Windows.Forms.DataGridView()
        Me.KEY_MI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.key_klI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_mI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.misamI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.inv_marka = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.INV_NOM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.Dgw_zed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dgw_saq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.Dgw_shops, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_inv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'T_key_rl
        '
        Me.T_key_rl.Location = New System.Drawing.Point(244, 49)
        Me.T_key_rl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.T_key_rl.Name = "T_key_rl"
        Me.T_key_rl.Size = New System.Drawing.Size(64, 23)
        Me.T_key_rl.TabIndex = 0
        Me.T_key_rl.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "პრისეილერის (დისტრიბუტორის) კოდი"
        '
        'Bt_PC_BD
        '
        Me.Bt_PC_BD.Location = New System.Drawing.Point(218, 63)
        Me.Bt_PC_BD.Name = "Bt_PC_BD"
        Me.Bt_PC_BD.Size = New System.Drawing.Size(27, 23)
        Me.Bt_PC_BD.TabIndex = 26
        Me.Bt_PC_BD.Text = "..."
        Me.Bt_PC_BD.UseVisualStyleBackColor = True
        '
        'T_PC
        '
        Me.T_PC.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.T_PC.Location = New System.Drawing.Point(17, 63)
        Me.T_PC.Name = "T_PC"
        Me.T_PC.ReadOnly = True
        Me.T_PC.Size = New System.Drawing.Size(195, 23)
        Me.T_PC.TabIndex = 25
        '
        'R_pock
        '
        Me.R_pock.AutoSize = True
        Me.R_pock.Checked = True
        Me.R_pock.Location = New System.Drawing.Point(17, 9)
        Me.R_pock.Name = "R_pock"
        Me.R_pock.Size = New System.Drawing.Size(68, 20)
        Me.R_pock.TabIndex = 23
        Me.R_pock.TabStop = True
        Me.R_pock.Text = "პოკეტი"
        Me.R_pock.UseVisualStyleBackColor = True
        '
        'L_ppk
        '
        Me.L_ppk.AutoSize = True
        Me.L_ppk.Location = New System.Drawing.Point(42, 39)
        Me.L_ppk.Name = "L_ppk"
        Me.L_ppk.Size = New System.Drawing.Size(41, 16)
        Me.L_ppk.TabIndex = 21
        Me.L_ppk.Text = "Label1"
        '
        'R_pc
        '
        Me.R_pc.AutoSize = True
        Me.R_pc.Location = New System.Drawing.Point(99, 9)
        Me.R_pc.Name = "R_pc"
        Me.R_pc.Size = New System.Drawing.Size(88, 20)
        Me.R_pc.TabIndex = 24
        Me.R_pc.Text = "საქაღალდე"
        Me.R_pc.UseVisualStyleBackColor = True
        '
        'Bt_ppk_ref
        '
        Me.Bt_ppk_ref.Image = My.Resources.Resources.arrow_refresh_small
        Me.Bt_ppk_ref.Location = New System.Drawing.Point(12, 35)
        Me.Bt_ppk_ref.Name = "Bt_ppk_ref"
        Me.Bt_ppk_ref.Size = New System.Drawing.Size(22, 22)
        Me.Bt_ppk_ref.TabIndex = 22
        Me.Bt_ppk_ref.UseVisualStyleBackColor = True
        '
        'bt_cancel
        '
        Me.bt_cancel.Location = New System.Drawing.Point(320, 99)
        Me.bt_cancel.Name = "bt_cancel"
        Me.bt_cancel.Size = New System.Drawing.Size(92, 23)
        Me.bt_cancel.TabIndex = 27
        Me.bt_cancel.Text = "დასასრული"
        Me.bt_cancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "შეკვეთის თარიღი"
        '
        'dt1
        '
        Me.dt1.Location = New System.Drawing.Point(131, 79)
        Me.dt1.Name = "dt1"
        Me.dt1.Size = New System.Drawing.Size(180, 23)
        Me.dt1.TabIndex = 30
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rb_distr1)
        Me.GroupBox1.Controls.Add(Me.rb_pris1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.T_key_rl)
        Me.GroupBox1.Controls.Add(Me.dt1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(418, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(317, 113)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'rb_distr1
        '
        Me.rb_distr1.AutoSize = True
        Me.rb_distr1.Location = New System.Drawing.Point(131, 19)
        Me.rb_distr1.Name = "rb_distr1"
        Me.rb_distr1.Size = New System.Drawing.Size(123, 20)
        Me.rb_distr1.TabIndex = 25
        Me.rb_distr1.Text = "დისტრიბუტორი"
        Me.rb_distr1.UseVisualStyleBackColor = True
        '
        'rb_pris1
        '
        Me.rb_pris1.AutoSize = True
        Me.rb_pris1.Checked = True
        Me.rb_pris1.Location = New System.Drawing.Point(18, 19)
        Me.rb_pris1.Name = "rb_pris1"
        Me.rb_pris1.Size = New System.Drawing.Size(100, 20)
        Me.rb_pris1.TabIndex = 24
        Me.rb_pris1.TabStop = True
        Me.rb_pris1.Text = "პრისეილერი"
        Me.rb_pris1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(15, 99)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(99, 23)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "ნახვა"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.bt_shop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Bt_PC_BD)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_ppk)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Bt_ppk_ref)
        Me.SplitContainer1.Panel1.Controls.Add(Me.R_pc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.R_pock)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_PC)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bt_cancel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(747, 463)
        Me.SplitContainer1.SplitterDistance = 132
        Me.SplitContainer1.TabIndex = 33
        '
        'bt_shop
        '
        Me.bt_shop.Enabled = False
        Me.bt_shop.Location = New System.Drawing.Point(117, 99)
        Me.bt_shop.Name = "bt_shop"
        Me.bt_shop.Size = New System.Drawing.Size(149, 23)
        Me.bt_shop.TabIndex = 33
        Me.bt_shop.Text = "მონაცემთა გადაცემა"
        Me.bt_shop.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Size = New System.Drawing.Size(747, 327)
        Me.SplitContainer2.SplitterDistance = 385
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Dgw_zed)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Dgw_saq)
        Me.SplitContainer3.Size = New System.Drawing.Size(385, 327)
        Me.SplitContainer3.SplitterDistance = 128
        Me.SplitContainer3.TabIndex = 0
        '
        'Dgw_zed
        '
        Me.Dgw_zed.AllowUserToAddRows = False
        Me.Dgw_zed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgw_zed.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.key_m1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.FULL_AMOUNT, Me.tanxa, Me.COMMENT, Me.STATUS})
        Me.Dgw_zed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgw_zed.Location = New System.Drawing.Point(0, 0)
        Me.Dgw_zed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dgw_zed.Name = "Dgw_zed"
        Me.Dgw_zed.RowHeadersVisible = False
        Me.Dgw_zed.Size = New System.Drawing.Size(385, 128)
        Me.Dgw_zed.TabIndex = 1
        '
        'key_m1
        '
        Me.key_m1.DataPropertyName = "key_m"
        Me.key_m1.HeaderText = "კოდი"
        Me.key_m1.Name = "key_m1"
        Me.key_m1.ReadOnly = True
        Me.key_m1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "BUYER_TIN"
        Me.DataGridViewTextBoxColumn2.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "ს/ნ"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 85
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "WAYBILL_NUMBER"
        Me.DataGridViewTextBoxColumn3.FillWeight = 500.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "ზედდ.ნომ."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'FULL_AMOUNT
        '
        Me.FULL_AMOUNT.DataPropertyName = "FULL_AMOUNT"
        Me.FULL_AMOUNT.HeaderText = "თანხით"
        Me.FULL_AMOUNT.Name = "FULL_AMOUNT"
        Me.FULL_AMOUNT.ReadOnly = True
        Me.FULL_AMOUNT.Width = 80
        '
        'tanxa
        '
        Me.tanxa.DataPropertyName = "tanxa"
        Me.tanxa.HeaderText = "გადახდ."
        Me.tanxa.Name = "tanxa"
        Me.tanxa.ReadOnly = True
        Me.tanxa.Width = 80
        '
        'COMMENT
        '
        Me.COMMENT.DataPropertyName = "COMMENT"
        Me.COMMENT.HeaderText = "კომენტარი"
        Me.COMMENT.Name = "COMMENT"
        Me.COMMENT.ReadOnly = True
        Me.COMMENT.Visible = False
        '
        'STATUS
        '
        Me.STATUS.DataPropertyName = "STATUS"
        Me.STATUS.HeaderText = "სტატ."
        Me.STATUS.Name = "STATUS"
        Me.STATUS.ReadOnly = True
        Me.STATUS.Visible = False
        Me.STATUS.Width = 50
        '
        'Dgw_saq
        '
        Me.Dgw_saq.AllowUserToAddRows = False
        Me.Dgw_saq.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgw_saq.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BAR_CODE, Me.W_NAME, Me.UNIT_ID, Me.UNIT_TXT, Me.PRICE, Me.QUANTITY, Me.AMOUNT, Me.A_ID, Me.VAT_TYPE})
        Me.Dgw_saq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgw_saq.Location = New System.Drawing.Point(0, 0)
        Me.Dgw_saq.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dgw_saq.Name = "Dgw_saq"
        Me.Dgw_saq.RowHeadersVisible = False
        Me.Dgw_saq.Size = New System.Drawing.Size(385, 195)
        Me.Dgw_saq.TabIndex = 1
        '
        'BAR_CODE
        '
        Me.BAR_CODE.DataPropertyName = "BAR_CODE"
        Me.BAR_CODE.HeaderText = "კოდი"
        Me.BAR_CODE.Name = "BAR_CODE"
        Me.BAR_CODE.ReadOnly = True
        Me.BAR_CODE.Width = 55
        '
        'W_NAME
        '
        Me.W_NAME.DataPropertyName = "W_NAME"
        Me.W_NAME.FillWeight = 500.0!
        Me.W_NAME.HeaderText = "დასახელება"
        Me.W_NAME.Name = "W_NAME"
        '
        'UNIT_ID
        '
        Me.UNIT_ID.DataPropertyName = "UNIT_ID"
        Me.UNIT_ID.HeaderText = "ე.კ."
        Me.UNIT_ID.Name = "UNIT_ID"
        Me.UNIT_ID.Width = 45
        '
        'UNIT_TXT
        '
        Me.UNIT_TXT.DataPropertyName = "UNIT_TXT"
        Me.UNIT_TXT.HeaderText = "ერთ."
        Me.UNIT_TXT.Name = "UNIT_TXT"
        Me.UNIT_TXT.Width = 55
        '
        'PRICE
        '
        Me.PRICE.DataPropertyName = "PRICE"
        Me.PRICE.HeaderText = "ფასი"
        Me.PRICE.Name = "PRICE"
        Me.PRICE.Width = 50
        '
        'QUANTITY
        '
        Me.QUANTITY.DataPropertyName = "QUANTITY"
        Me.QUANTITY.HeaderText = "რაოდ."
        Me.QUANTITY.Name = "QUANTITY"
        Me.QUANTITY.Width = 50
        '
        'AMOUNT
        '
        Me.AMOUNT.DataPropertyName = "AMOUNT"
        Me.AMOUNT.HeaderText = "თანხით"
        Me.AMOUNT.Name = "AMOUNT"
        Me.AMOUNT.Width = 60
        '
        'A_ID
        '
        Me.A_ID.DataPropertyName = "A_ID"
        Me.A_ID.HeaderText = "A_ID"
        Me.A_ID.Name = "A_ID"
        Me.A_ID.ReadOnly = True
        Me.A_ID.Visible = False
        '
        'VAT_TYPE
        '
        Me.VAT_TYPE.DataPropertyName = "VAT_TYPE"
        Me.VAT_TYPE.HeaderText = "VAT_TYPE"
        Me.VAT_TYPE.Name = "VAT_TYPE"
        Me.VAT_TYPE.ReadOnly = True
        Me.VAT_TYPE.Visible = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.Dgw_shops)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.DGV_inv1)
        Me.SplitContainer4.Size = New System.Drawing.Size(358, 327)
        Me.SplitContainer4.SplitterDistance = 128
        Me.SplitContainer4.TabIndex = 2
        '
        'Dgw_shops
        '
        Me.Dgw_shops.AllowUserToAddRows = False
        Me.Dgw_shops.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgw_shops.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.key_m, Me.key_kl, Me.name_m, Me.name_kl, Me.misam})
        Me.Dgw_shops.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgw_shops.Location = New System.Drawing.Point(0, 0)
        Me.Dgw_shops.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dgw_shops.Name = "Dgw_shops"
        Me.Dgw_shops.RowHeadersVisible = False
        Me.Dgw_shops.Size = New System.Drawing.Size(358, 128)
        Me.Dgw_shops.TabIndex = 1
        '
        'key_m
        '
        Me.key_m.DataPropertyName = "key_m"
        Me.key_m.HeaderText = "კოდი"
        Me.key_m.Name = "key_m"
        Me.key_m.ReadOnly = True
        Me.key_m.Width = 55
        '
        'key_kl
        '
        Me.key_kl.DataPropertyName = "key_kl"
        Me.key_kl.HeaderText = "ს/ნ"
        Me.key_kl.Name = "key_kl"
        Me.key_kl.ReadOnly = True
        Me.key_kl.Width = 85
        '
        'name_m
        '
        Me.name_m.DataPropertyName = "name_m"
        Me.name_m.FillWeight = 500.0!
        Me.name_m.HeaderText = "ობიექტი"
        Me.name_m.Name = "name_m"
        Me.name_m.ReadOnly = True
        '
        'name_kl
        '
        Me.name_kl.DataPropertyName = "name_kl"
        Me.name_kl.FillWeight = 500.0!
        Me.name_kl.HeaderText = "იურ. დას."
        Me.name_kl.Name = "name_kl"
        Me.name_kl.ReadOnly = True
        '
        'misam
        '
        Me.misam.DataPropertyName = "misam"
        Me.misam.FillWeight = 500.0!
        Me.misam.HeaderText = "მისამ."
        Me.misam.Name = "misam"
        Me.misam.ReadOnly = True
        '
        'DGV_inv1
        '
        Me.DGV_inv1.AllowUserToAddRows = False
        Me.DGV_inv1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_inv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KEY_MI, Me.key_klI, Me.name_mI, Me.misamI, Me.inv_marka, Me.INV_NOM})
        Me.DGV_inv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_inv1.Location = New System.Drawing.Point(0, 0)
        Me.DGV_inv1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DGV_inv1.Name = "DGV_inv1"
        Me.DGV_inv1.RowHeadersVisible = False
        Me.DGV_inv1.Size = New System.Drawing.Size(358, 195)
        Me.DGV_inv1.TabIndex = 2
        '
        'KEY_MI
        '
        Me.KEY_MI.DataPropertyName = "key_m"
        Me.KEY_MI.HeaderText = "კოდი"
        Me.KEY_MI.Name = "KEY_MI"
        Me.KEY_MI.ReadOnly = True
        Me.KEY_MI.Width = 55
        '
        'key_klI
        '
        Me.key_klI.DataPropertyName = "key_kl"
        Me.key_klI.HeaderText = "ს/ნ"
        Me.key_klI.Name = "key_klI"
        Me.key_klI.ReadOnly = True
        Me.key_klI.Width = 85
        '
        'name_mI
        '
        Me.name_mI.DataPropertyName = "name_m"
        Me.name_mI.FillWeight = 500.0!
        Me.name_mI.HeaderText = "ობიექტი"
        Me.name_mI.Name = "name_mI"
        Me.name_mI.ReadOnly = True
        '
        'misamI
        '
        Me.misamI.DataPropertyName = "misam"
        Me.misamI.FillWeight = 500.0!
        Me.misamI.HeaderText = "მისამ."
        Me.misamI.Name = "misamI"
        Me.misamI.ReadOnly = True
        Me.misamI.Width = 168
        '
        'inv_marka
        '
        Me.inv_marka.DataPropertyName = "inv_marka"
        Me.inv_marka.HeaderText = "მარკა"
        Me.inv_marka.Name = "inv_marka"
        Me.inv_marka.ReadOnly = True
        Me.inv_marka.Width = 75
        '
        'INV_NOM
        '
        Me.INV_NOM.DataPropertyName = "INV_NOM"
        Me.INV_NOM.HeaderText = "ნომერი"
        Me.INV_NOM.Name = "INV_NOM"
        Me.INV_NOM.ReadOnly = True
        '
        'PPC_E
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 463)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "PPC_E"
        Me.Text = "მონაცემთა გადმოტანა"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.Dgw_zed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgw_saq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.Dgw_shops, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_inv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents T_key_rl As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Bt_PC_BD As System.Windows.Forms.Button
    Friend WithEvents T_PC As System.Windows.Forms.TextBox
    Friend WithEvents R_pock As System.Windows.Forms.RadioButton
    Friend WithEvents L_ppk As System.Windows.Forms.Label
    Friend WithEvents R_pc As System.Windows.Forms.RadioButton
    Friend WithEvents Bt_ppk_ref As System.Windows.Forms.Button
    Friend WithEvents bt_cancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dt1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_distr1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_pris1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Dgw_saq As System.Windows.Forms.DataGridView
    Friend WithEvents Dgw_shops As System.Windows.Forms.DataGridView
    Friend WithEvents Dgw_zed As System.Windows.Forms.DataGridView
    Friend WithEvents BAR_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents W_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UNIT_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UNIT_TXT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QUANTITY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AMOUNT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents A_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VAT_TYPE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents key_m As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents key_kl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_m As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_kl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents misam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bt_shop As System.Windows.Forms.Button
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents DGV_inv1 As System.Windows.Forms.DataGridView
    Friend WithEvents KEY_MI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents key_klI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_mI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents misamI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents inv_marka As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents INV_NOM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents key_m1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FULL_AMOUNT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tanxa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COMMENT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
