<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Setting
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Setting))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.bt_shenaxva = New System.Windows.Forms.Button()
        Me.gb_MSSQL = New System.Windows.Forms.GroupBox()
        Me.T_serv_ps0 = New System.Windows.Forms.TextBox()
        Me.Ch_5 = New System.Windows.Forms.CheckBox()
        Me.Ch_4 = New System.Windows.Forms.CheckBox()
        Me.Ch_3 = New System.Windows.Forms.CheckBox()
        Me.Ch_2 = New System.Windows.Forms.CheckBox()
        Me.Ch_1 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.T_serv_ps = New System.Windows.Forms.TextBox()
        Me.T_bnm5 = New System.Windows.Forms.TextBox()
        Me.T_bnm4 = New System.Windows.Forms.TextBox()
        Me.T_bnm3 = New System.Windows.Forms.TextBox()
        Me.T_bnm2 = New System.Windows.Forms.TextBox()
        Me.T_bnm1 = New System.Windows.Forms.TextBox()
        Me.T_serv_user = New System.Windows.Forms.TextBox()
        Me.T_serv_port = New System.Windows.Forms.TextBox()
        Me.T_serv_ip = New System.Windows.Forms.TextBox()
        Me.bt_mssql_shem5 = New System.Windows.Forms.Button()
        Me.bt_mssql_shem4 = New System.Windows.Forms.Button()
        Me.bt_mssql_shem3 = New System.Windows.Forms.Button()
        Me.bt_mssql_shem2 = New System.Windows.Forms.Button()
        Me.bt_mssql_shem1 = New System.Windows.Forms.Button()
        Me.T_baza5 = New System.Windows.Forms.TextBox()
        Me.T_baza4 = New System.Windows.Forms.TextBox()
        Me.T_baza3 = New System.Windows.Forms.TextBox()
        Me.T_baza2 = New System.Windows.Forms.TextBox()
        Me.T_baza1 = New System.Windows.Forms.TextBox()
        Me.chk_avt = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.int_3 = New System.Windows.Forms.NumericUpDown()
        Me.int_2 = New System.Windows.Forms.NumericUpDown()
        Me.int_1 = New System.Windows.Forms.NumericUpDown()
        Me.tm3_stp = New System.Windows.Forms.MaskedTextBox()
        Me.tm2_stp = New System.Windows.Forms.MaskedTextBox()
        Me.tm1_stp = New System.Windows.Forms.MaskedTextBox()
        Me.tm3_str = New System.Windows.Forms.MaskedTextBox()
        Me.tm2_str = New System.Windows.Forms.MaskedTextBox()
        Me.tm1_str = New System.Windows.Forms.MaskedTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Ch_b5 = New System.Windows.Forms.CheckBox()
        Me.Ch_b4 = New System.Windows.Forms.CheckBox()
        Me.Ch_b3 = New System.Windows.Forms.CheckBox()
        Me.Ch_b2 = New System.Windows.Forms.CheckBox()
        Me.Ch_b1 = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.T_rsnm5 = New System.Windows.Forms.TextBox()
        Me.T_rsnm4 = New System.Windows.Forms.TextBox()
        Me.T_rsnm3 = New System.Windows.Forms.TextBox()
        Me.T_rsnm2 = New System.Windows.Forms.TextBox()
        Me.T_rsnm1 = New System.Windows.Forms.TextBox()
        Me.bt_rs5 = New System.Windows.Forms.Button()
        Me.bt_rs4 = New System.Windows.Forms.Button()
        Me.bt_rs3 = New System.Windows.Forms.Button()
        Me.bt_rs2 = New System.Windows.Forms.Button()
        Me.bt_rs1 = New System.Windows.Forms.Button()
        Me.T_rsps5 = New System.Windows.Forms.TextBox()
        Me.T_rspss5 = New System.Windows.Forms.TextBox()
        Me.T_rsus5 = New System.Windows.Forms.TextBox()
        Me.T_rsps4 = New System.Windows.Forms.TextBox()
        Me.T_rspss4 = New System.Windows.Forms.TextBox()
        Me.T_rsus4 = New System.Windows.Forms.TextBox()
        Me.T_rsps3 = New System.Windows.Forms.TextBox()
        Me.T_rspss3 = New System.Windows.Forms.TextBox()
        Me.T_rsus3 = New System.Windows.Forms.TextBox()
        Me.T_rsps2 = New System.Windows.Forms.TextBox()
        Me.T_rspss2 = New System.Windows.Forms.TextBox()
        Me.T_rsus2 = New System.Windows.Forms.TextBox()
        Me.T_rsps1 = New System.Windows.Forms.TextBox()
        Me.T_rspss1 = New System.Windows.Forms.TextBox()
        Me.T_rsus1 = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.int_rs3 = New System.Windows.Forms.NumericUpDown()
        Me.int_rs2 = New System.Windows.Forms.NumericUpDown()
        Me.int_rs1 = New System.Windows.Forms.NumericUpDown()
        Me.tm3_rs_stp = New System.Windows.Forms.MaskedTextBox()
        Me.tm2_rs_stp = New System.Windows.Forms.MaskedTextBox()
        Me.tm1_rs_stp = New System.Windows.Forms.MaskedTextBox()
        Me.tm3_rs_str = New System.Windows.Forms.MaskedTextBox()
        Me.tm2_rs_str = New System.Windows.Forms.MaskedTextBox()
        Me.tm1_rs_str = New System.Windows.Forms.MaskedTextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.gb_MSSQL.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.int_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.int_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.int_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.int_rs3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.int_rs2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.int_rs1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bt_shenaxva
        '
        Me.bt_shenaxva.Location = New System.Drawing.Point(357, 413)
        Me.bt_shenaxva.Name = "bt_shenaxva"
        Me.bt_shenaxva.Size = New System.Drawing.Size(75, 23)
        Me.bt_shenaxva.TabIndex = 1
        Me.bt_shenaxva.Text = "შენახვა"
        Me.bt_shenaxva.UseVisualStyleBackColor = True
        '
        'gb_MSSQL
        '
        Me.gb_MSSQL.Controls.Add(Me.T_serv_ps0)
        Me.gb_MSSQL.Controls.Add(Me.Ch_5)
        Me.gb_MSSQL.Controls.Add(Me.Ch_4)
        Me.gb_MSSQL.Controls.Add(Me.Ch_3)
        Me.gb_MSSQL.Controls.Add(Me.Ch_2)
        Me.gb_MSSQL.Controls.Add(Me.Ch_1)
        Me.gb_MSSQL.Controls.Add(Me.Label7)
        Me.gb_MSSQL.Controls.Add(Me.Label4)
        Me.gb_MSSQL.Controls.Add(Me.Label3)
        Me.gb_MSSQL.Controls.Add(Me.Label2)
        Me.gb_MSSQL.Controls.Add(Me.Label1)
        Me.gb_MSSQL.Controls.Add(Me.Label6)
        Me.gb_MSSQL.Controls.Add(Me.Label5)
        Me.gb_MSSQL.Controls.Add(Me.Label11)
        Me.gb_MSSQL.Controls.Add(Me.Label8)
        Me.gb_MSSQL.Controls.Add(Me.Label9)
        Me.gb_MSSQL.Controls.Add(Me.Label10)
        Me.gb_MSSQL.Controls.Add(Me.T_serv_ps)
        Me.gb_MSSQL.Controls.Add(Me.T_bnm5)
        Me.gb_MSSQL.Controls.Add(Me.T_bnm4)
        Me.gb_MSSQL.Controls.Add(Me.T_bnm3)
        Me.gb_MSSQL.Controls.Add(Me.T_bnm2)
        Me.gb_MSSQL.Controls.Add(Me.T_bnm1)
        Me.gb_MSSQL.Controls.Add(Me.T_serv_user)
        Me.gb_MSSQL.Controls.Add(Me.T_serv_port)
        Me.gb_MSSQL.Controls.Add(Me.T_serv_ip)
        Me.gb_MSSQL.Controls.Add(Me.bt_mssql_shem5)
        Me.gb_MSSQL.Controls.Add(Me.bt_mssql_shem4)
        Me.gb_MSSQL.Controls.Add(Me.bt_mssql_shem3)
        Me.gb_MSSQL.Controls.Add(Me.bt_mssql_shem2)
        Me.gb_MSSQL.Controls.Add(Me.bt_mssql_shem1)
        Me.gb_MSSQL.Controls.Add(Me.T_baza5)
        Me.gb_MSSQL.Controls.Add(Me.T_baza4)
        Me.gb_MSSQL.Controls.Add(Me.T_baza3)
        Me.gb_MSSQL.Controls.Add(Me.T_baza2)
        Me.gb_MSSQL.Controls.Add(Me.T_baza1)
        Me.gb_MSSQL.Location = New System.Drawing.Point(12, 12)
        Me.gb_MSSQL.Name = "gb_MSSQL"
        Me.gb_MSSQL.Size = New System.Drawing.Size(408, 280)
        Me.gb_MSSQL.TabIndex = 12
        Me.gb_MSSQL.TabStop = False
        Me.gb_MSSQL.Text = "MS SQL Server ბაზები"
        '
        'T_serv_ps0
        '
        Me.T_serv_ps0.Location = New System.Drawing.Point(187, 44)
        Me.T_serv_ps0.Name = "T_serv_ps0"
        Me.T_serv_ps0.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_serv_ps0.Size = New System.Drawing.Size(221, 20)
        Me.T_serv_ps0.TabIndex = 8
        Me.T_serv_ps0.Visible = False
        '
        'Ch_5
        '
        Me.Ch_5.AutoSize = True
        Me.Ch_5.Location = New System.Drawing.Point(22, 196)
        Me.Ch_5.Name = "Ch_5"
        Me.Ch_5.Size = New System.Drawing.Size(15, 14)
        Me.Ch_5.TabIndex = 6
        Me.Ch_5.UseVisualStyleBackColor = True
        '
        'Ch_4
        '
        Me.Ch_4.AutoSize = True
        Me.Ch_4.Location = New System.Drawing.Point(22, 170)
        Me.Ch_4.Name = "Ch_4"
        Me.Ch_4.Size = New System.Drawing.Size(15, 14)
        Me.Ch_4.TabIndex = 7
        Me.Ch_4.UseVisualStyleBackColor = True
        '
        'Ch_3
        '
        Me.Ch_3.AutoSize = True
        Me.Ch_3.Location = New System.Drawing.Point(22, 144)
        Me.Ch_3.Name = "Ch_3"
        Me.Ch_3.Size = New System.Drawing.Size(15, 14)
        Me.Ch_3.TabIndex = 5
        Me.Ch_3.UseVisualStyleBackColor = True
        '
        'Ch_2
        '
        Me.Ch_2.AutoSize = True
        Me.Ch_2.Location = New System.Drawing.Point(22, 118)
        Me.Ch_2.Name = "Ch_2"
        Me.Ch_2.Size = New System.Drawing.Size(15, 14)
        Me.Ch_2.TabIndex = 3
        Me.Ch_2.UseVisualStyleBackColor = True
        '
        'Ch_1
        '
        Me.Ch_1.AutoSize = True
        Me.Ch_1.Location = New System.Drawing.Point(22, 92)
        Me.Ch_1.Name = "Ch_1"
        Me.Ch_1.Size = New System.Drawing.Size(15, 14)
        Me.Ch_1.TabIndex = 4
        Me.Ch_1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 257)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "პაროლი:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(60, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "ბაზა 5:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(60, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "ბაზა 4:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(60, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ბაზა 3:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(60, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ბაზა 2:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(121, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "შენიშვნა"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "ბაზის სახელი"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(60, 92)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "ბაზა 1:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(51, 231)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "ლოგინი:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(60, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "პორტი:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(35, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "მისამართი:"
        '
        'T_serv_ps
        '
        Me.T_serv_ps.Location = New System.Drawing.Point(111, 253)
        Me.T_serv_ps.Name = "T_serv_ps"
        Me.T_serv_ps.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_serv_ps.Size = New System.Drawing.Size(281, 20)
        Me.T_serv_ps.TabIndex = 0
        '
        'T_bnm5
        '
        Me.T_bnm5.Location = New System.Drawing.Point(111, 193)
        Me.T_bnm5.Name = "T_bnm5"
        Me.T_bnm5.Size = New System.Drawing.Size(97, 20)
        Me.T_bnm5.TabIndex = 0
        '
        'T_bnm4
        '
        Me.T_bnm4.Location = New System.Drawing.Point(111, 167)
        Me.T_bnm4.Name = "T_bnm4"
        Me.T_bnm4.Size = New System.Drawing.Size(97, 20)
        Me.T_bnm4.TabIndex = 0
        '
        'T_bnm3
        '
        Me.T_bnm3.Location = New System.Drawing.Point(111, 141)
        Me.T_bnm3.Name = "T_bnm3"
        Me.T_bnm3.Size = New System.Drawing.Size(97, 20)
        Me.T_bnm3.TabIndex = 0
        '
        'T_bnm2
        '
        Me.T_bnm2.Location = New System.Drawing.Point(111, 115)
        Me.T_bnm2.Name = "T_bnm2"
        Me.T_bnm2.Size = New System.Drawing.Size(97, 20)
        Me.T_bnm2.TabIndex = 0
        '
        'T_bnm1
        '
        Me.T_bnm1.Location = New System.Drawing.Point(111, 89)
        Me.T_bnm1.Name = "T_bnm1"
        Me.T_bnm1.Size = New System.Drawing.Size(97, 20)
        Me.T_bnm1.TabIndex = 0
        '
        'T_serv_user
        '
        Me.T_serv_user.Location = New System.Drawing.Point(111, 227)
        Me.T_serv_user.Name = "T_serv_user"
        Me.T_serv_user.Size = New System.Drawing.Size(281, 20)
        Me.T_serv_user.TabIndex = 0
        '
        'T_serv_port
        '
        Me.T_serv_port.Location = New System.Drawing.Point(111, 43)
        Me.T_serv_port.Name = "T_serv_port"
        Me.T_serv_port.Size = New System.Drawing.Size(63, 20)
        Me.T_serv_port.TabIndex = 0
        '
        'T_serv_ip
        '
        Me.T_serv_ip.Location = New System.Drawing.Point(111, 17)
        Me.T_serv_ip.Name = "T_serv_ip"
        Me.T_serv_ip.Size = New System.Drawing.Size(281, 20)
        Me.T_serv_ip.TabIndex = 0
        '
        'bt_mssql_shem5
        '
        Me.bt_mssql_shem5.Location = New System.Drawing.Point(317, 192)
        Me.bt_mssql_shem5.Name = "bt_mssql_shem5"
        Me.bt_mssql_shem5.Size = New System.Drawing.Size(75, 23)
        Me.bt_mssql_shem5.TabIndex = 1
        Me.bt_mssql_shem5.Text = "შემოწმება"
        Me.bt_mssql_shem5.UseVisualStyleBackColor = True
        '
        'bt_mssql_shem4
        '
        Me.bt_mssql_shem4.Location = New System.Drawing.Point(317, 166)
        Me.bt_mssql_shem4.Name = "bt_mssql_shem4"
        Me.bt_mssql_shem4.Size = New System.Drawing.Size(75, 23)
        Me.bt_mssql_shem4.TabIndex = 1
        Me.bt_mssql_shem4.Text = "შემოწმება"
        Me.bt_mssql_shem4.UseVisualStyleBackColor = True
        '
        'bt_mssql_shem3
        '
        Me.bt_mssql_shem3.Location = New System.Drawing.Point(317, 140)
        Me.bt_mssql_shem3.Name = "bt_mssql_shem3"
        Me.bt_mssql_shem3.Size = New System.Drawing.Size(75, 23)
        Me.bt_mssql_shem3.TabIndex = 1
        Me.bt_mssql_shem3.Text = "შემოწმება"
        Me.bt_mssql_shem3.UseVisualStyleBackColor = True
        '
        'bt_mssql_shem2
        '
        Me.bt_mssql_shem2.Location = New System.Drawing.Point(317, 114)
        Me.bt_mssql_shem2.Name = "bt_mssql_shem2"
        Me.bt_mssql_shem2.Size = New System.Drawing.Size(75, 23)
        Me.bt_mssql_shem2.TabIndex = 1
        Me.bt_mssql_shem2.Text = "შემოწმება"
        Me.bt_mssql_shem2.UseVisualStyleBackColor = True
        '
        'bt_mssql_shem1
        '
        Me.bt_mssql_shem1.Location = New System.Drawing.Point(317, 86)
        Me.bt_mssql_shem1.Name = "bt_mssql_shem1"
        Me.bt_mssql_shem1.Size = New System.Drawing.Size(75, 23)
        Me.bt_mssql_shem1.TabIndex = 1
        Me.bt_mssql_shem1.Text = "შემოწმება"
        Me.bt_mssql_shem1.UseVisualStyleBackColor = True
        '
        'T_baza5
        '
        Me.T_baza5.Location = New System.Drawing.Point(214, 193)
        Me.T_baza5.Name = "T_baza5"
        Me.T_baza5.Size = New System.Drawing.Size(97, 20)
        Me.T_baza5.TabIndex = 0
        '
        'T_baza4
        '
        Me.T_baza4.Location = New System.Drawing.Point(214, 167)
        Me.T_baza4.Name = "T_baza4"
        Me.T_baza4.Size = New System.Drawing.Size(97, 20)
        Me.T_baza4.TabIndex = 0
        '
        'T_baza3
        '
        Me.T_baza3.Location = New System.Drawing.Point(214, 141)
        Me.T_baza3.Name = "T_baza3"
        Me.T_baza3.Size = New System.Drawing.Size(97, 20)
        Me.T_baza3.TabIndex = 0
        '
        'T_baza2
        '
        Me.T_baza2.Location = New System.Drawing.Point(214, 115)
        Me.T_baza2.Name = "T_baza2"
        Me.T_baza2.Size = New System.Drawing.Size(97, 20)
        Me.T_baza2.TabIndex = 0
        '
        'T_baza1
        '
        Me.T_baza1.Location = New System.Drawing.Point(214, 89)
        Me.T_baza1.Name = "T_baza1"
        Me.T_baza1.Size = New System.Drawing.Size(97, 20)
        Me.T_baza1.TabIndex = 0
        '
        'chk_avt
        '
        Me.chk_avt.AutoSize = True
        Me.chk_avt.Location = New System.Drawing.Point(628, 411)
        Me.chk_avt.Name = "chk_avt"
        Me.chk_avt.Size = New System.Drawing.Size(94, 17)
        Me.chk_avt.TabIndex = 17
        Me.chk_avt.Text = "ავტოგაშვება"
        Me.chk_avt.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.int_3)
        Me.GroupBox1.Controls.Add(Me.int_2)
        Me.GroupBox1.Controls.Add(Me.int_1)
        Me.GroupBox1.Controls.Add(Me.tm3_stp)
        Me.GroupBox1.Controls.Add(Me.tm2_stp)
        Me.GroupBox1.Controls.Add(Me.tm1_stp)
        Me.GroupBox1.Controls.Add(Me.tm3_str)
        Me.GroupBox1.Controls.Add(Me.tm2_str)
        Me.GroupBox1.Controls.Add(Me.tm1_str)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 298)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 109)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ბაზების შემოწმების დრო"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(367, 79)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 13)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "წთ.-ში"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(367, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(44, 13)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "წთ.-ში"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(367, 28)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(44, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "წთ.-ში"
        '
        'int_3
        '
        Me.int_3.Location = New System.Drawing.Point(321, 77)
        Me.int_3.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.int_3.Name = "int_3"
        Me.int_3.Size = New System.Drawing.Size(43, 20)
        Me.int_3.TabIndex = 6
        '
        'int_2
        '
        Me.int_2.Location = New System.Drawing.Point(321, 52)
        Me.int_2.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.int_2.Name = "int_2"
        Me.int_2.Size = New System.Drawing.Size(43, 20)
        Me.int_2.TabIndex = 6
        '
        'int_1
        '
        Me.int_1.Location = New System.Drawing.Point(321, 26)
        Me.int_1.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.int_1.Name = "int_1"
        Me.int_1.Size = New System.Drawing.Size(43, 20)
        Me.int_1.TabIndex = 6
        Me.int_1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tm3_stp
        '
        Me.tm3_stp.Location = New System.Drawing.Point(199, 77)
        Me.tm3_stp.Mask = "00:00"
        Me.tm3_stp.Name = "tm3_stp"
        Me.tm3_stp.Size = New System.Drawing.Size(37, 20)
        Me.tm3_stp.TabIndex = 3
        Me.tm3_stp.ValidatingType = GetType(Date)
        '
        'tm2_stp
        '
        Me.tm2_stp.Location = New System.Drawing.Point(199, 52)
        Me.tm2_stp.Mask = "00:00"
        Me.tm2_stp.Name = "tm2_stp"
        Me.tm2_stp.Size = New System.Drawing.Size(37, 20)
        Me.tm2_stp.TabIndex = 3
        Me.tm2_stp.ValidatingType = GetType(Date)
        '
        'tm1_stp
        '
        Me.tm1_stp.Location = New System.Drawing.Point(199, 26)
        Me.tm1_stp.Mask = "00:00"
        Me.tm1_stp.Name = "tm1_stp"
        Me.tm1_stp.Size = New System.Drawing.Size(37, 20)
        Me.tm1_stp.TabIndex = 3
        Me.tm1_stp.ValidatingType = GetType(Date)
        '
        'tm3_str
        '
        Me.tm3_str.Location = New System.Drawing.Point(121, 77)
        Me.tm3_str.Mask = "00:00"
        Me.tm3_str.Name = "tm3_str"
        Me.tm3_str.Size = New System.Drawing.Size(37, 20)
        Me.tm3_str.TabIndex = 3
        Me.tm3_str.ValidatingType = GetType(Date)
        '
        'tm2_str
        '
        Me.tm2_str.Location = New System.Drawing.Point(121, 52)
        Me.tm2_str.Mask = "00:00"
        Me.tm2_str.Name = "tm2_str"
        Me.tm2_str.Size = New System.Drawing.Size(37, 20)
        Me.tm2_str.TabIndex = 3
        Me.tm2_str.ValidatingType = GetType(Date)
        '
        'tm1_str
        '
        Me.tm1_str.Location = New System.Drawing.Point(121, 26)
        Me.tm1_str.Mask = "00:00"
        Me.tm1_str.Name = "tm1_str"
        Me.tm1_str.Size = New System.Drawing.Size(37, 20)
        Me.tm1_str.TabIndex = 3
        Me.tm1_str.ValidatingType = GetType(Date)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(161, 81)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "-დან"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(161, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "-დან"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(22, 81)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "ინტერვალი 3:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(242, 81)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 13)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "-მდე ყოველ"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(242, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 13)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "-მდე ყოველ"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(242, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "-მდე ყოველ"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(22, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "ინტერვალი 2:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(161, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "-დან"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(22, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "ინტერვალი 1:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Ch_b5)
        Me.GroupBox2.Controls.Add(Me.Ch_b4)
        Me.GroupBox2.Controls.Add(Me.Ch_b3)
        Me.GroupBox2.Controls.Add(Me.Ch_b2)
        Me.GroupBox2.Controls.Add(Me.Ch_b1)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.T_rsnm5)
        Me.GroupBox2.Controls.Add(Me.T_rsnm4)
        Me.GroupBox2.Controls.Add(Me.T_rsnm3)
        Me.GroupBox2.Controls.Add(Me.T_rsnm2)
        Me.GroupBox2.Controls.Add(Me.T_rsnm1)
        Me.GroupBox2.Controls.Add(Me.bt_rs5)
        Me.GroupBox2.Controls.Add(Me.bt_rs4)
        Me.GroupBox2.Controls.Add(Me.bt_rs3)
        Me.GroupBox2.Controls.Add(Me.bt_rs2)
        Me.GroupBox2.Controls.Add(Me.bt_rs1)
        Me.GroupBox2.Controls.Add(Me.T_rsps5)
        Me.GroupBox2.Controls.Add(Me.T_rspss5)
        Me.GroupBox2.Controls.Add(Me.T_rsus5)
        Me.GroupBox2.Controls.Add(Me.T_rsps4)
        Me.GroupBox2.Controls.Add(Me.T_rspss4)
        Me.GroupBox2.Controls.Add(Me.T_rsus4)
        Me.GroupBox2.Controls.Add(Me.T_rsps3)
        Me.GroupBox2.Controls.Add(Me.T_rspss3)
        Me.GroupBox2.Controls.Add(Me.T_rsus3)
        Me.GroupBox2.Controls.Add(Me.T_rsps2)
        Me.GroupBox2.Controls.Add(Me.T_rspss2)
        Me.GroupBox2.Controls.Add(Me.T_rsus2)
        Me.GroupBox2.Controls.Add(Me.T_rsps1)
        Me.GroupBox2.Controls.Add(Me.T_rspss1)
        Me.GroupBox2.Controls.Add(Me.T_rsus1)
        Me.GroupBox2.Location = New System.Drawing.Point(426, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(465, 247)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "rs.ge შემოსავლები"
        '
        'Ch_b5
        '
        Me.Ch_b5.AutoSize = True
        Me.Ch_b5.Location = New System.Drawing.Point(21, 149)
        Me.Ch_b5.Name = "Ch_b5"
        Me.Ch_b5.Size = New System.Drawing.Size(32, 17)
        Me.Ch_b5.TabIndex = 2
        Me.Ch_b5.Text = "5"
        Me.Ch_b5.UseVisualStyleBackColor = True
        '
        'Ch_b4
        '
        Me.Ch_b4.AutoSize = True
        Me.Ch_b4.Location = New System.Drawing.Point(21, 123)
        Me.Ch_b4.Name = "Ch_b4"
        Me.Ch_b4.Size = New System.Drawing.Size(32, 17)
        Me.Ch_b4.TabIndex = 2
        Me.Ch_b4.Text = "4"
        Me.Ch_b4.UseVisualStyleBackColor = True
        '
        'Ch_b3
        '
        Me.Ch_b3.AutoSize = True
        Me.Ch_b3.Location = New System.Drawing.Point(21, 95)
        Me.Ch_b3.Name = "Ch_b3"
        Me.Ch_b3.Size = New System.Drawing.Size(32, 17)
        Me.Ch_b3.TabIndex = 2
        Me.Ch_b3.Text = "3"
        Me.Ch_b3.UseVisualStyleBackColor = True
        '
        'Ch_b2
        '
        Me.Ch_b2.AutoSize = True
        Me.Ch_b2.Location = New System.Drawing.Point(21, 69)
        Me.Ch_b2.Name = "Ch_b2"
        Me.Ch_b2.Size = New System.Drawing.Size(32, 17)
        Me.Ch_b2.TabIndex = 2
        Me.Ch_b2.Text = "2"
        Me.Ch_b2.UseVisualStyleBackColor = True
        '
        'Ch_b1
        '
        Me.Ch_b1.AutoSize = True
        Me.Ch_b1.Location = New System.Drawing.Point(21, 43)
        Me.Ch_b1.Name = "Ch_b1"
        Me.Ch_b1.Size = New System.Drawing.Size(32, 17)
        Me.Ch_b1.TabIndex = 2
        Me.Ch_b1.Text = "1"
        Me.Ch_b1.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(72, 27)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "შენიშვნა"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(273, 27)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "პაროლი"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(170, 27)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(90, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "მომხმარებელი"
        '
        'T_rsnm5
        '
        Me.T_rsnm5.Location = New System.Drawing.Point(62, 147)
        Me.T_rsnm5.Name = "T_rsnm5"
        Me.T_rsnm5.Size = New System.Drawing.Size(97, 20)
        Me.T_rsnm5.TabIndex = 0
        '
        'T_rsnm4
        '
        Me.T_rsnm4.Location = New System.Drawing.Point(62, 121)
        Me.T_rsnm4.Name = "T_rsnm4"
        Me.T_rsnm4.Size = New System.Drawing.Size(97, 20)
        Me.T_rsnm4.TabIndex = 0
        '
        'T_rsnm3
        '
        Me.T_rsnm3.Location = New System.Drawing.Point(62, 93)
        Me.T_rsnm3.Name = "T_rsnm3"
        Me.T_rsnm3.Size = New System.Drawing.Size(97, 20)
        Me.T_rsnm3.TabIndex = 0
        '
        'T_rsnm2
        '
        Me.T_rsnm2.Location = New System.Drawing.Point(62, 67)
        Me.T_rsnm2.Name = "T_rsnm2"
        Me.T_rsnm2.Size = New System.Drawing.Size(97, 20)
        Me.T_rsnm2.TabIndex = 0
        '
        'T_rsnm1
        '
        Me.T_rsnm1.Location = New System.Drawing.Point(62, 41)
        Me.T_rsnm1.Name = "T_rsnm1"
        Me.T_rsnm1.Size = New System.Drawing.Size(97, 20)
        Me.T_rsnm1.TabIndex = 0
        '
        'bt_rs5
        '
        Me.bt_rs5.Location = New System.Drawing.Point(373, 146)
        Me.bt_rs5.Name = "bt_rs5"
        Me.bt_rs5.Size = New System.Drawing.Size(75, 23)
        Me.bt_rs5.TabIndex = 1
        Me.bt_rs5.Text = "შემოწმება"
        Me.bt_rs5.UseVisualStyleBackColor = True
        '
        'bt_rs4
        '
        Me.bt_rs4.Location = New System.Drawing.Point(373, 120)
        Me.bt_rs4.Name = "bt_rs4"
        Me.bt_rs4.Size = New System.Drawing.Size(75, 23)
        Me.bt_rs4.TabIndex = 1
        Me.bt_rs4.Text = "შემოწმება"
        Me.bt_rs4.UseVisualStyleBackColor = True
        '
        'bt_rs3
        '
        Me.bt_rs3.Location = New System.Drawing.Point(373, 92)
        Me.bt_rs3.Name = "bt_rs3"
        Me.bt_rs3.Size = New System.Drawing.Size(75, 23)
        Me.bt_rs3.TabIndex = 1
        Me.bt_rs3.Text = "შემოწმება"
        Me.bt_rs3.UseVisualStyleBackColor = True
        '
        'bt_rs2
        '
        Me.bt_rs2.Location = New System.Drawing.Point(373, 66)
        Me.bt_rs2.Name = "bt_rs2"
        Me.bt_rs2.Size = New System.Drawing.Size(75, 23)
        Me.bt_rs2.TabIndex = 1
        Me.bt_rs2.Text = "შემოწმება"
        Me.bt_rs2.UseVisualStyleBackColor = True
        '
        'bt_rs1
        '
        Me.bt_rs1.Location = New System.Drawing.Point(373, 40)
        Me.bt_rs1.Name = "bt_rs1"
        Me.bt_rs1.Size = New System.Drawing.Size(75, 23)
        Me.bt_rs1.TabIndex = 1
        Me.bt_rs1.Text = "შემოწმება"
        Me.bt_rs1.UseVisualStyleBackColor = True
        '
        'T_rsps5
        '
        Me.T_rsps5.Location = New System.Drawing.Point(219, 215)
        Me.T_rsps5.Name = "T_rsps5"
        Me.T_rsps5.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rsps5.Size = New System.Drawing.Size(97, 20)
        Me.T_rsps5.TabIndex = 0
        Me.T_rsps5.Visible = False
        '
        'T_rspss5
        '
        Me.T_rspss5.Location = New System.Drawing.Point(266, 146)
        Me.T_rspss5.Name = "T_rspss5"
        Me.T_rspss5.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rspss5.Size = New System.Drawing.Size(97, 20)
        Me.T_rspss5.TabIndex = 0
        '
        'T_rsus5
        '
        Me.T_rsus5.Location = New System.Drawing.Point(165, 147)
        Me.T_rsus5.Name = "T_rsus5"
        Me.T_rsus5.Size = New System.Drawing.Size(97, 20)
        Me.T_rsus5.TabIndex = 0
        '
        'T_rsps4
        '
        Me.T_rsps4.Location = New System.Drawing.Point(62, 215)
        Me.T_rsps4.Name = "T_rsps4"
        Me.T_rsps4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rsps4.Size = New System.Drawing.Size(97, 20)
        Me.T_rsps4.TabIndex = 0
        Me.T_rsps4.Visible = False
        '
        'T_rspss4
        '
        Me.T_rspss4.Location = New System.Drawing.Point(266, 120)
        Me.T_rspss4.Name = "T_rspss4"
        Me.T_rspss4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rspss4.Size = New System.Drawing.Size(97, 20)
        Me.T_rspss4.TabIndex = 0
        '
        'T_rsus4
        '
        Me.T_rsus4.Location = New System.Drawing.Point(165, 121)
        Me.T_rsus4.Name = "T_rsus4"
        Me.T_rsus4.Size = New System.Drawing.Size(97, 20)
        Me.T_rsus4.TabIndex = 0
        '
        'T_rsps3
        '
        Me.T_rsps3.Location = New System.Drawing.Point(246, 189)
        Me.T_rsps3.Name = "T_rsps3"
        Me.T_rsps3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rsps3.Size = New System.Drawing.Size(97, 20)
        Me.T_rsps3.TabIndex = 0
        Me.T_rsps3.Visible = False
        '
        'T_rspss3
        '
        Me.T_rspss3.Location = New System.Drawing.Point(266, 92)
        Me.T_rspss3.Name = "T_rspss3"
        Me.T_rspss3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rspss3.Size = New System.Drawing.Size(97, 20)
        Me.T_rspss3.TabIndex = 0
        '
        'T_rsus3
        '
        Me.T_rsus3.Location = New System.Drawing.Point(165, 93)
        Me.T_rsus3.Name = "T_rsus3"
        Me.T_rsus3.Size = New System.Drawing.Size(97, 20)
        Me.T_rsus3.TabIndex = 0
        '
        'T_rsps2
        '
        Me.T_rsps2.Location = New System.Drawing.Point(140, 189)
        Me.T_rsps2.Name = "T_rsps2"
        Me.T_rsps2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rsps2.Size = New System.Drawing.Size(97, 20)
        Me.T_rsps2.TabIndex = 0
        Me.T_rsps2.Visible = False
        '
        'T_rspss2
        '
        Me.T_rspss2.Location = New System.Drawing.Point(266, 66)
        Me.T_rspss2.Name = "T_rspss2"
        Me.T_rspss2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rspss2.Size = New System.Drawing.Size(97, 20)
        Me.T_rspss2.TabIndex = 0
        '
        'T_rsus2
        '
        Me.T_rsus2.Location = New System.Drawing.Point(165, 67)
        Me.T_rsus2.Name = "T_rsus2"
        Me.T_rsus2.Size = New System.Drawing.Size(97, 20)
        Me.T_rsus2.TabIndex = 0
        '
        'T_rsps1
        '
        Me.T_rsps1.Location = New System.Drawing.Point(32, 189)
        Me.T_rsps1.Name = "T_rsps1"
        Me.T_rsps1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rsps1.Size = New System.Drawing.Size(97, 20)
        Me.T_rsps1.TabIndex = 0
        Me.T_rsps1.Visible = False
        '
        'T_rspss1
        '
        Me.T_rspss1.Location = New System.Drawing.Point(266, 40)
        Me.T_rspss1.Name = "T_rspss1"
        Me.T_rspss1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_rspss1.Size = New System.Drawing.Size(97, 20)
        Me.T_rspss1.TabIndex = 0
        '
        'T_rsus1
        '
        Me.T_rsus1.Location = New System.Drawing.Point(165, 41)
        Me.T_rsus1.Name = "T_rsus1"
        Me.T_rsus1.Size = New System.Drawing.Size(97, 20)
        Me.T_rsus1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.int_rs3)
        Me.GroupBox3.Controls.Add(Me.int_rs2)
        Me.GroupBox3.Controls.Add(Me.int_rs1)
        Me.GroupBox3.Controls.Add(Me.tm3_rs_stp)
        Me.GroupBox3.Controls.Add(Me.tm2_rs_stp)
        Me.GroupBox3.Controls.Add(Me.tm1_rs_stp)
        Me.GroupBox3.Controls.Add(Me.tm3_rs_str)
        Me.GroupBox3.Controls.Add(Me.tm2_rs_str)
        Me.GroupBox3.Controls.Add(Me.tm1_rs_str)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.Label36)
        Me.GroupBox3.Controls.Add(Me.Label37)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.Label39)
        Me.GroupBox3.Controls.Add(Me.Label40)
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Location = New System.Drawing.Point(427, 298)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(408, 109)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "შემოსავლის შემოწმების დრო"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(367, 79)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(44, 13)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "წთ.-ში"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(367, 54)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(44, 13)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "წთ.-ში"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(367, 28)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(44, 13)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "წთ.-ში"
        '
        'int_rs3
        '
        Me.int_rs3.Location = New System.Drawing.Point(321, 77)
        Me.int_rs3.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.int_rs3.Name = "int_rs3"
        Me.int_rs3.Size = New System.Drawing.Size(43, 20)
        Me.int_rs3.TabIndex = 6
        '
        'int_rs2
        '
        Me.int_rs2.Location = New System.Drawing.Point(321, 52)
        Me.int_rs2.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.int_rs2.Name = "int_rs2"
        Me.int_rs2.Size = New System.Drawing.Size(43, 20)
        Me.int_rs2.TabIndex = 6
        '
        'int_rs1
        '
        Me.int_rs1.Location = New System.Drawing.Point(321, 26)
        Me.int_rs1.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.int_rs1.Name = "int_rs1"
        Me.int_rs1.Size = New System.Drawing.Size(43, 20)
        Me.int_rs1.TabIndex = 6
        Me.int_rs1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tm3_rs_stp
        '
        Me.tm3_rs_stp.Location = New System.Drawing.Point(199, 77)
        Me.tm3_rs_stp.Mask = "00:00"
        Me.tm3_rs_stp.Name = "tm3_rs_stp"
        Me.tm3_rs_stp.Size = New System.Drawing.Size(37, 20)
        Me.tm3_rs_stp.TabIndex = 3
        Me.tm3_rs_stp.ValidatingType = GetType(Date)
        '
        'tm2_rs_stp
        '
        Me.tm2_rs_stp.Location = New System.Drawing.Point(199, 52)
        Me.tm2_rs_stp.Mask = "00:00"
        Me.tm2_rs_stp.Name = "tm2_rs_stp"
        Me.tm2_rs_stp.Size = New System.Drawing.Size(37, 20)
        Me.tm2_rs_stp.TabIndex = 3
        Me.tm2_rs_stp.ValidatingType = GetType(Date)
        '
        'tm1_rs_stp
        '
        Me.tm1_rs_stp.Location = New System.Drawing.Point(199, 26)
        Me.tm1_rs_stp.Mask = "00:00"
        Me.tm1_rs_stp.Name = "tm1_rs_stp"
        Me.tm1_rs_stp.Size = New System.Drawing.Size(37, 20)
        Me.tm1_rs_stp.TabIndex = 3
        Me.tm1_rs_stp.ValidatingType = GetType(Date)
        '
        'tm3_rs_str
        '
        Me.tm3_rs_str.Location = New System.Drawing.Point(121, 77)
        Me.tm3_rs_str.Mask = "00:00"
        Me.tm3_rs_str.Name = "tm3_rs_str"
        Me.tm3_rs_str.Size = New System.Drawing.Size(37, 20)
        Me.tm3_rs_str.TabIndex = 3
        Me.tm3_rs_str.ValidatingType = GetType(Date)
        '
        'tm2_rs_str
        '
        Me.tm2_rs_str.Location = New System.Drawing.Point(121, 52)
        Me.tm2_rs_str.Mask = "00:00"
        Me.tm2_rs_str.Name = "tm2_rs_str"
        Me.tm2_rs_str.Size = New System.Drawing.Size(37, 20)
        Me.tm2_rs_str.TabIndex = 3
        Me.tm2_rs_str.ValidatingType = GetType(Date)
        '
        'tm1_rs_str
        '
        Me.tm1_rs_str.Location = New System.Drawing.Point(121, 26)
        Me.tm1_rs_str.Mask = "00:00"
        Me.tm1_rs_str.Name = "tm1_rs_str"
        Me.tm1_rs_str.Size = New System.Drawing.Size(37, 20)
        Me.tm1_rs_str.TabIndex = 3
        Me.tm1_rs_str.ValidatingType = GetType(Date)
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(161, 81)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 13)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "-დან"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(161, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(31, 13)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "-დან"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(22, 81)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(84, 13)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "ინტერვალი 3:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(242, 81)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(73, 13)
        Me.Label38.TabIndex = 5
        Me.Label38.Text = "-მდე ყოველ"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(242, 56)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(73, 13)
        Me.Label39.TabIndex = 5
        Me.Label39.Text = "-მდე ყოველ"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(242, 30)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(73, 13)
        Me.Label40.TabIndex = 5
        Me.Label40.Text = "-მდე ყოველ"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(22, 56)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(84, 13)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "ინტერვალი 2:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(161, 30)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(31, 13)
        Me.Label42.TabIndex = 4
        Me.Label42.Text = "-დან"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(22, 30)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(84, 13)
        Me.Label43.TabIndex = 2
        Me.Label43.Text = "ინტერვალი 1:"
        '
        'frm_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(903, 442)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chk_avt)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gb_MSSQL)
        Me.Controls.Add(Me.bt_shenaxva)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Setting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.gb_MSSQL.ResumeLayout(False)
        Me.gb_MSSQL.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.int_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.int_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.int_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.int_rs3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.int_rs2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.int_rs1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents bt_shenaxva As System.Windows.Forms.Button
    Friend WithEvents gb_MSSQL As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents bt_mssql_shem1 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents T_serv_ps As System.Windows.Forms.TextBox
    Friend WithEvents T_serv_user As System.Windows.Forms.TextBox
    Friend WithEvents T_serv_port As System.Windows.Forms.TextBox
    Friend WithEvents T_serv_ip As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents T_baza1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_mssql_shem5 As System.Windows.Forms.Button
    Friend WithEvents bt_mssql_shem4 As System.Windows.Forms.Button
    Friend WithEvents bt_mssql_shem3 As System.Windows.Forms.Button
    Friend WithEvents bt_mssql_shem2 As System.Windows.Forms.Button
    Friend WithEvents T_baza5 As System.Windows.Forms.TextBox
    Friend WithEvents T_baza4 As System.Windows.Forms.TextBox
    Friend WithEvents T_baza3 As System.Windows.Forms.TextBox
    Friend WithEvents T_baza2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents T_bnm5 As System.Windows.Forms.TextBox
    Friend WithEvents T_bnm4 As System.Windows.Forms.TextBox
    Friend WithEvents T_bnm3 As System.Windows.Forms.TextBox
    Friend WithEvents T_bnm2 As System.Windows.Forms.TextBox
    Friend WithEvents T_bnm1 As System.Windows.Forms.TextBox
    Friend WithEvents chk_avt As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tm2_stp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm1_stp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm2_str As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm1_str As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents int_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents int_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents int_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents tm3_stp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm3_str As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents T_rsnm5 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsnm4 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsnm3 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsnm2 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsnm1 As System.Windows.Forms.TextBox
    Friend WithEvents bt_rs5 As System.Windows.Forms.Button
    Friend WithEvents bt_rs4 As System.Windows.Forms.Button
    Friend WithEvents bt_rs3 As System.Windows.Forms.Button
    Friend WithEvents bt_rs2 As System.Windows.Forms.Button
    Friend WithEvents bt_rs1 As System.Windows.Forms.Button
    Friend WithEvents T_rsps5 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsus5 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsps4 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsus4 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsps3 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsus3 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsps2 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsus2 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsps1 As System.Windows.Forms.TextBox
    Friend WithEvents T_rsus1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents int_rs3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents int_rs2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents int_rs1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents tm3_rs_stp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm2_rs_stp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm1_rs_stp As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm3_rs_str As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm2_rs_str As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tm1_rs_str As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Ch_b5 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_b4 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_b3 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_b2 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_b1 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_5 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_4 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_1 As System.Windows.Forms.CheckBox
    Friend WithEvents T_rspss5 As System.Windows.Forms.TextBox
    Friend WithEvents T_rspss4 As System.Windows.Forms.TextBox
    Friend WithEvents T_rspss3 As System.Windows.Forms.TextBox
    Friend WithEvents T_rspss2 As System.Windows.Forms.TextBox
    Friend WithEvents T_rspss1 As System.Windows.Forms.TextBox
    Friend WithEvents T_serv_ps0 As System.Windows.Forms.TextBox
End Class
