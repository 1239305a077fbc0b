<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PPC_I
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PPC_I))
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Bt_PPC_Imp = New System.Windows.Forms.Button()
        Me.R_pc = New System.Windows.Forms.RadioButton()
        Me.R_pock = New System.Windows.Forms.RadioButton()
        Me.Bt_ppk_ref = New System.Windows.Forms.Button()
        Me.L_ppk = New System.Windows.Forms.Label()
        Me.Chk_mag1 = New System.Windows.Forms.CheckBox()
        Me.Chk_nsh1 = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Rb_serv = New System.Windows.Forms.RadioButton()
        Me.Rb_ftp = New System.Windows.Forms.RadioButton()
        Me.T_key_rl = New System.Windows.Forms.TextBox()
        Me.T_date = New System.Windows.Forms.TextBox()
        Me.T_name_rl = New System.Windows.Forms.TextBox()
        Me.T_satr_nom = New System.Windows.Forms.TextBox()
        Me.T_satr_id = New System.Windows.Forms.TextBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.KEY_MI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.key_klI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_mI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.misamI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.inv_marka = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.INV_NOM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.key_p = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_p = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ert_kd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.prise2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.raod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tanxa_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.key_m = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.key_kl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_m = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.misam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.name_kl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vali = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dalag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(175, 109)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(87, 28)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "დასასრული"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Bt_PPC_Imp
        '
        Me.Bt_PPC_Imp.Location = New System.Drawing.Point(46, 109)
        Me.Bt_PPC_Imp.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Bt_PPC_Imp.Name = "Bt_PPC_Imp"
        Me.Bt_PPC_Imp.Size = New System.Drawing.Size(87, 28)
        Me.Bt_PPC_Imp.TabIndex = 16
        Me.Bt_PPC_Imp.Text = "ატვირტვა"
        Me.Bt_PPC_Imp.UseVisualStyleBackColor = True
        '
        'R_pc
        '
        Me.R_pc.AutoSize = True
        Me.R_pc.Location = New System.Drawing.Point(86, 38)
        Me.R_pc.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.R_pc.Name = "R_pc"
        Me.R_pc.Size = New System.Drawing.Size(88, 20)
        Me.R_pc.TabIndex = 11
        Me.R_pc.Text = "საქაღალდე"
        Me.R_pc.UseVisualStyleBackColor = True
        '
        'R_pock
        '
        Me.R_pock.AutoSize = True
        Me.R_pock.Checked = True
        Me.R_pock.Location = New System.Drawing.Point(14, 38)
        Me.R_pock.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.R_pock.Name = "R_pock"
        Me.R_pock.Size = New System.Drawing.Size(68, 20)
        Me.R_pock.TabIndex = 11
        Me.R_pock.TabStop = True
        Me.R_pock.Text = "პოკეტი"
        Me.R_pock.UseVisualStyleBackColor = True
        '
        'Bt_ppk_ref
        '
        Me.Bt_ppk_ref.Image = Global.PPC_imp.My.Resources.Resources.refresh
        Me.Bt_ppk_ref.Location = New System.Drawing.Point(14, 5)
        Me.Bt_ppk_ref.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Bt_ppk_ref.Name = "Bt_ppk_ref"
        Me.Bt_ppk_ref.Size = New System.Drawing.Size(26, 27)
        Me.Bt_ppk_ref.TabIndex = 9
        Me.Bt_ppk_ref.UseVisualStyleBackColor = True
        '
        'L_ppk
        '
        Me.L_ppk.AutoSize = True
        Me.L_ppk.Location = New System.Drawing.Point(47, 10)
        Me.L_ppk.Name = "L_ppk"
        Me.L_ppk.Size = New System.Drawing.Size(41, 16)
        Me.L_ppk.TabIndex = 8
        Me.L_ppk.Text = "Label1"
        '
        'Chk_mag1
        '
        Me.Chk_mag1.AutoSize = True
        Me.Chk_mag1.Location = New System.Drawing.Point(177, 79)
        Me.Chk_mag1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Chk_mag1.Name = "Chk_mag1"
        Me.Chk_mag1.Size = New System.Drawing.Size(87, 20)
        Me.Chk_mag1.TabIndex = 20
        Me.Chk_mag1.Text = "მაღაზიები"
        Me.Chk_mag1.UseVisualStyleBackColor = True
        '
        'Chk_nsh1
        '
        Me.Chk_nsh1.AutoSize = True
        Me.Chk_nsh1.Location = New System.Drawing.Point(46, 79)
        Me.Chk_nsh1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Chk_nsh1.Name = "Chk_nsh1"
        Me.Chk_nsh1.Size = New System.Drawing.Size(61, 20)
        Me.Chk_nsh1.TabIndex = 19
        Me.Chk_nsh1.Text = "ნაშთი"
        Me.Chk_nsh1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(964, 472)
        Me.SplitContainer1.SplitterDistance = 201
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 21
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Rb_serv)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Rb_ftp)
        Me.SplitContainer3.Panel1.Controls.Add(Me.T_key_rl)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button3)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Chk_mag1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.R_pock)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Bt_PPC_Imp)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Bt_ppk_ref)
        Me.SplitContainer3.Panel1.Controls.Add(Me.R_pc)
        Me.SplitContainer3.Panel1.Controls.Add(Me.L_ppk)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Chk_nsh1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.T_date)
        Me.SplitContainer3.Panel1.Controls.Add(Me.T_name_rl)
        Me.SplitContainer3.Panel1.Controls.Add(Me.T_satr_nom)
        Me.SplitContainer3.Panel1.Controls.Add(Me.T_satr_id)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.DataGridView3)
        Me.SplitContainer3.Size = New System.Drawing.Size(964, 201)
        Me.SplitContainer3.SplitterDistance = 374
        Me.SplitContainer3.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 16)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "სარეზერვო ასლი"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(122, 173)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(173, 23)
        Me.TextBox1.TabIndex = 30
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(301, 173)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 23)
        Me.Button1.TabIndex = 29
        Me.Button1.Text = "შეცვლა"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Rb_serv
        '
        Me.Rb_serv.AutoSize = True
        Me.Rb_serv.Enabled = False
        Me.Rb_serv.Location = New System.Drawing.Point(284, 38)
        Me.Rb_serv.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Rb_serv.Name = "Rb_serv"
        Me.Rb_serv.Size = New System.Drawing.Size(83, 20)
        Me.Rb_serv.TabIndex = 28
        Me.Rb_serv.Text = "სერვერზე"
        Me.Rb_serv.UseVisualStyleBackColor = True
        '
        'Rb_ftp
        '
        Me.Rb_ftp.AutoSize = True
        Me.Rb_ftp.Location = New System.Drawing.Point(176, 38)
        Me.Rb_ftp.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Rb_ftp.Name = "Rb_ftp"
        Me.Rb_ftp.Size = New System.Drawing.Size(102, 20)
        Me.Rb_ftp.TabIndex = 27
        Me.Rb_ftp.Text = "ვებ_გვერდზე"
        Me.Rb_ftp.UseVisualStyleBackColor = True
        '
        'T_key_rl
        '
        Me.T_key_rl.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.T_key_rl.Location = New System.Drawing.Point(10, 145)
        Me.T_key_rl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.T_key_rl.Name = "T_key_rl"
        Me.T_key_rl.ReadOnly = True
        Me.T_key_rl.Size = New System.Drawing.Size(49, 23)
        Me.T_key_rl.TabIndex = 25
        '
        'T_date
        '
        Me.T_date.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.T_date.Location = New System.Drawing.Point(252, 145)
        Me.T_date.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.T_date.Name = "T_date"
        Me.T_date.ReadOnly = True
        Me.T_date.Size = New System.Drawing.Size(115, 23)
        Me.T_date.TabIndex = 24
        '
        'T_name_rl
        '
        Me.T_name_rl.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.T_name_rl.Location = New System.Drawing.Point(65, 145)
        Me.T_name_rl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.T_name_rl.Name = "T_name_rl"
        Me.T_name_rl.ReadOnly = True
        Me.T_name_rl.Size = New System.Drawing.Size(181, 23)
        Me.T_name_rl.TabIndex = 26
        '
        'T_satr_nom
        '
        Me.T_satr_nom.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.T_satr_nom.Location = New System.Drawing.Point(131, 145)
        Me.T_satr_nom.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.T_satr_nom.Name = "T_satr_nom"
        Me.T_satr_nom.ReadOnly = True
        Me.T_satr_nom.Size = New System.Drawing.Size(115, 23)
        Me.T_satr_nom.TabIndex = 23
        Me.T_satr_nom.Visible = False
        '
        'T_satr_id
        '
        Me.T_satr_id.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.T_satr_id.Location = New System.Drawing.Point(10, 145)
        Me.T_satr_id.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.T_satr_id.Name = "T_satr_id"
        Me.T_satr_id.ReadOnly = True
        Me.T_satr_id.Size = New System.Drawing.Size(115, 23)
        Me.T_satr_id.TabIndex = 22
        Me.T_satr_id.Visible = False
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KEY_MI, Me.key_klI, Me.name_mI, Me.misamI, Me.inv_marka, Me.INV_NOM})
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowHeadersVisible = False
        Me.DataGridView3.Size = New System.Drawing.Size(586, 201)
        Me.DataGridView3.TabIndex = 1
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
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.DataGridView1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DataGridView2)
        Me.SplitContainer2.Size = New System.Drawing.Size(964, 266)
        Me.SplitContainer2.SplitterDistance = 419
        Me.SplitContainer2.SplitterWidth = 5
        Me.SplitContainer2.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.key_p, Me.name_p, Me.ert_kd, Me.ert, Me.prise2, Me.raod, Me.tanxa_2})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(419, 266)
        Me.DataGridView1.TabIndex = 0
        '
        'key_p
        '
        Me.key_p.DataPropertyName = "key_p"
        Me.key_p.HeaderText = "კოდი"
        Me.key_p.Name = "key_p"
        Me.key_p.ReadOnly = True
        Me.key_p.Width = 55
        '
        'name_p
        '
        Me.name_p.DataPropertyName = "name"
        Me.name_p.FillWeight = 500.0!
        Me.name_p.HeaderText = "დასახელება"
        Me.name_p.Name = "name_p"
        '
        'ert_kd
        '
        Me.ert_kd.DataPropertyName = "ert_kd"
        Me.ert_kd.HeaderText = "ე.კ."
        Me.ert_kd.Name = "ert_kd"
        Me.ert_kd.Width = 45
        '
        'ert
        '
        Me.ert.DataPropertyName = "ert"
        Me.ert.HeaderText = "ერთ."
        Me.ert.Name = "ert"
        Me.ert.Width = 55
        '
        'prise2
        '
        Me.prise2.DataPropertyName = "prise2"
        Me.prise2.HeaderText = "ფასი"
        Me.prise2.Name = "prise2"
        Me.prise2.Width = 50
        '
        'raod
        '
        Me.raod.DataPropertyName = "raod"
        Me.raod.HeaderText = "რაოდ."
        Me.raod.Name = "raod"
        Me.raod.Width = 50
        '
        'tanxa_2
        '
        Me.tanxa_2.DataPropertyName = "tanxa_2"
        Me.tanxa_2.HeaderText = "თანხით"
        Me.tanxa_2.Name = "tanxa_2"
        Me.tanxa_2.Width = 60
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.key_m, Me.key_kl, Me.name_m, Me.misam, Me.name_kl, Me.vali, Me.dalag})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.Size = New System.Drawing.Size(540, 266)
        Me.DataGridView2.TabIndex = 0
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
        'misam
        '
        Me.misam.DataPropertyName = "misam"
        Me.misam.FillWeight = 500.0!
        Me.misam.HeaderText = "მისამ."
        Me.misam.Name = "misam"
        Me.misam.ReadOnly = True
        '
        'name_kl
        '
        Me.name_kl.DataPropertyName = "name_kl"
        Me.name_kl.FillWeight = 500.0!
        Me.name_kl.HeaderText = "იურ. დას."
        Me.name_kl.Name = "name_kl"
        Me.name_kl.ReadOnly = True
        '
        'vali
        '
        Me.vali.DataPropertyName = "vali"
        Me.vali.HeaderText = "ვალი"
        Me.vali.Name = "vali"
        Me.vali.Width = 85
        '
        'dalag
        '
        Me.dalag.DataPropertyName = "dalag"
        Me.dalag.HeaderText = "დლგ."
        Me.dalag.Name = "dalag"
        Me.dalag.ReadOnly = True
        Me.dalag.Visible = False
        Me.dalag.Width = 10
        '
        'PPC_I
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 472)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Sylfaen", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "PPC_I"
        Me.Text = "მონაცემთა გადაცემა"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Bt_PPC_Imp As System.Windows.Forms.Button
    Friend WithEvents R_pc As System.Windows.Forms.RadioButton
    Friend WithEvents R_pock As System.Windows.Forms.RadioButton
    Friend WithEvents Bt_ppk_ref As System.Windows.Forms.Button
    Friend WithEvents L_ppk As System.Windows.Forms.Label
    Friend WithEvents Chk_mag1 As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_nsh1 As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents key_p As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_p As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ert_kd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents prise2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents raod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tanxa_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T_satr_id As System.Windows.Forms.TextBox
    Friend WithEvents T_date As System.Windows.Forms.TextBox
    Friend WithEvents T_satr_nom As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents key_m As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents key_kl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_m As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents misam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_kl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vali As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dalag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T_key_rl As System.Windows.Forms.TextBox
    Friend WithEvents T_name_rl As System.Windows.Forms.TextBox
    Friend WithEvents KEY_MI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents key_klI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents name_mI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents misamI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents inv_marka As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents INV_NOM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rb_serv As System.Windows.Forms.RadioButton
    Friend WithEvents Rb_ftp As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
