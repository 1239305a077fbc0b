<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mtavari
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Ch_enb1 = New System.Windows.Forms.CheckBox()
        Me.B_delete_us = New System.Windows.Forms.Button()
        Me.bt_new = New System.Windows.Forms.Button()
        Me.Ch_stum_ufl = New System.Windows.Forms.CheckBox()
        Me.Ch_wak_ufl = New System.Windows.Forms.CheckBox()
        Me.Ch_red_ufl = New System.Windows.Forms.CheckBox()
        Me.Ch_admin_ufl = New System.Windows.Forms.CheckBox()
        Me.bt_save = New System.Windows.Forms.Button()
        Me.T_flg_ufl = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.T_ini_fl = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.T_baza = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.T_pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.T_user = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.T_sn = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.enb1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.sn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.user = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.admin_ufl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.red_ufl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.wak_ufl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.stum_ufl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.baza = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ini_fl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ch_enb1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.B_delete_us)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bt_new)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ch_stum_ufl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ch_wak_ufl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ch_red_ufl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ch_admin_ufl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bt_save)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_flg_ufl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_ini_fl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_baza)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_pass)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_user)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.T_sn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Size = New System.Drawing.Size(984, 321)
        Me.SplitContainer1.SplitterDistance = 87
        Me.SplitContainer1.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.BackgroundImage = My.Resources.database_add
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button3.Location = New System.Drawing.Point(416, 88)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(33, 33)
        Me.Button3.TabIndex = 16
        Me.Button3.Tag = "New"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Ch_enb1
        '
        Me.Ch_enb1.AutoSize = True
        Me.Ch_enb1.Location = New System.Drawing.Point(416, 60)
        Me.Ch_enb1.Name = "Ch_enb1"
        Me.Ch_enb1.Size = New System.Drawing.Size(76, 17)
        Me.Ch_enb1.TabIndex = 15
        Me.Ch_enb1.Text = "აქტიური"
        Me.Ch_enb1.UseVisualStyleBackColor = True
        '
        'B_delete_us
        '
        Me.B_delete_us.BackgroundImage = My.Resources.user_delete
        Me.B_delete_us.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.B_delete_us.Location = New System.Drawing.Point(915, 45)
        Me.B_delete_us.Name = "B_delete_us"
        Me.B_delete_us.Size = New System.Drawing.Size(33, 33)
        Me.B_delete_us.TabIndex = 13
        Me.B_delete_us.UseVisualStyleBackColor = True
        '
        'bt_new
        '
        Me.bt_new.BackgroundImage = My.Resources.new_user
        Me.bt_new.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.bt_new.Location = New System.Drawing.Point(892, 6)
        Me.bt_new.Name = "bt_new"
        Me.bt_new.Size = New System.Drawing.Size(33, 33)
        Me.bt_new.TabIndex = 12
        Me.bt_new.Tag = "New"
        Me.bt_new.UseVisualStyleBackColor = True
        '
        'Ch_stum_ufl
        '
        Me.Ch_stum_ufl.AutoSize = True
        Me.Ch_stum_ufl.Location = New System.Drawing.Point(601, 60)
        Me.Ch_stum_ufl.Name = "Ch_stum_ufl"
        Me.Ch_stum_ufl.Size = New System.Drawing.Size(75, 17)
        Me.Ch_stum_ufl.TabIndex = 3
        Me.Ch_stum_ufl.Text = "სტუმარი"
        Me.Ch_stum_ufl.UseVisualStyleBackColor = True
        '
        'Ch_wak_ufl
        '
        Me.Ch_wak_ufl.AutoSize = True
        Me.Ch_wak_ufl.Location = New System.Drawing.Point(699, 57)
        Me.Ch_wak_ufl.Name = "Ch_wak_ufl"
        Me.Ch_wak_ufl.Size = New System.Drawing.Size(166, 17)
        Me.Ch_wak_ufl.TabIndex = 3
        Me.Ch_wak_ufl.Text = "მხოლოდ დათვალიერება"
        Me.Ch_wak_ufl.UseVisualStyleBackColor = True
        '
        'Ch_red_ufl
        '
        Me.Ch_red_ufl.AutoSize = True
        Me.Ch_red_ufl.Location = New System.Drawing.Point(699, 34)
        Me.Ch_red_ufl.Name = "Ch_red_ufl"
        Me.Ch_red_ufl.Size = New System.Drawing.Size(160, 17)
        Me.Ch_red_ufl.TabIndex = 3
        Me.Ch_red_ufl.Text = "რედაქტირების უფლება"
        Me.Ch_red_ufl.UseVisualStyleBackColor = True
        '
        'Ch_admin_ufl
        '
        Me.Ch_admin_ufl.AutoSize = True
        Me.Ch_admin_ufl.Location = New System.Drawing.Point(699, 10)
        Me.Ch_admin_ufl.Name = "Ch_admin_ufl"
        Me.Ch_admin_ufl.Size = New System.Drawing.Size(113, 17)
        Me.Ch_admin_ufl.TabIndex = 3
        Me.Ch_admin_ufl.Text = "სრული წვდომა"
        Me.Ch_admin_ufl.UseVisualStyleBackColor = True
        '
        'bt_save
        '
        Me.bt_save.BackgroundImage = My.Resources.save_user
        Me.bt_save.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bt_save.Location = New System.Drawing.Point(939, 6)
        Me.bt_save.Name = "bt_save"
        Me.bt_save.Size = New System.Drawing.Size(33, 33)
        Me.bt_save.TabIndex = 7
        Me.bt_save.UseVisualStyleBackColor = True
        '
        'T_flg_ufl
        '
        Me.T_flg_ufl.Location = New System.Drawing.Point(284, 58)
        Me.T_flg_ufl.Name = "T_flg_ufl"
        Me.T_flg_ufl.Size = New System.Drawing.Size(126, 20)
        Me.T_flg_ufl.TabIndex = 1
        Me.T_flg_ufl.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(652, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'T_ini_fl
        '
        Me.T_ini_fl.Location = New System.Drawing.Point(416, 32)
        Me.T_ini_fl.Name = "T_ini_fl"
        Me.T_ini_fl.Size = New System.Drawing.Size(230, 20)
        Me.T_ini_fl.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(268, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "კონფიგურაციის ფაილი"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(652, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'T_baza
        '
        Me.T_baza.Location = New System.Drawing.Point(416, 6)
        Me.T_baza.Name = "T_baza"
        Me.T_baza.Size = New System.Drawing.Size(230, 20)
        Me.T_baza.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(318, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "მონაცემთა ბაზა"
        '
        'T_pass
        '
        Me.T_pass.Location = New System.Drawing.Point(109, 58)
        Me.T_pass.Name = "T_pass"
        Me.T_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_pass.Size = New System.Drawing.Size(144, 20)
        Me.T_pass.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(49, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "პაროლი"
        '
        'T_user
        '
        Me.T_user.Location = New System.Drawing.Point(109, 32)
        Me.T_user.Name = "T_user"
        Me.T_user.Size = New System.Drawing.Size(144, 20)
        Me.T_user.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "მომხმარებელი"
        '
        'T_sn
        '
        Me.T_sn.Location = New System.Drawing.Point(109, 6)
        Me.T_sn.Name = "T_sn"
        Me.T_sn.Size = New System.Drawing.Size(144, 20)
        Me.T_sn.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(45, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "შენიშვნა"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.enb1, Me.sn, Me.user, Me.admin_ufl, Me.red_ufl, Me.wak_ufl, Me.stum_ufl, Me.baza, Me.ini_fl})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(984, 230)
        Me.DataGridView1.TabIndex = 0
        '
        'enb1
        '
        Me.enb1.DataPropertyName = "enb1"
        Me.enb1.FalseValue = "False"
        Me.enb1.HeaderText = "აქტიური"
        Me.enb1.IndeterminateValue = "False"
        Me.enb1.Name = "enb1"
        Me.enb1.ReadOnly = True
        Me.enb1.TrueValue = "True"
        Me.enb1.Width = 75
        '
        'sn
        '
        Me.sn.DataPropertyName = "sn"
        Me.sn.HeaderText = "შენიშვნა"
        Me.sn.Name = "sn"
        Me.sn.ReadOnly = True
        '
        'user
        '
        Me.user.DataPropertyName = "user"
        Me.user.HeaderText = "მომხმარებელი"
        Me.user.Name = "user"
        Me.user.ReadOnly = True
        Me.user.Width = 150
        '
        'admin_ufl
        '
        Me.admin_ufl.DataPropertyName = "admin_ufl"
        Me.admin_ufl.FalseValue = "False"
        Me.admin_ufl.HeaderText = "სრული წვდომა"
        Me.admin_ufl.IndeterminateValue = "False"
        Me.admin_ufl.Name = "admin_ufl"
        Me.admin_ufl.ReadOnly = True
        Me.admin_ufl.TrueValue = "True"
        Me.admin_ufl.Width = 75
        '
        'red_ufl
        '
        Me.red_ufl.DataPropertyName = "red_ufl"
        Me.red_ufl.FalseValue = "False"
        Me.red_ufl.HeaderText = "ჩანაწერების რედაქტირება"
        Me.red_ufl.IndeterminateValue = "False"
        Me.red_ufl.Name = "red_ufl"
        Me.red_ufl.ReadOnly = True
        Me.red_ufl.TrueValue = "True"
        Me.red_ufl.Width = 75
        '
        'wak_ufl
        '
        Me.wak_ufl.DataPropertyName = "wak_ufl"
        Me.wak_ufl.FalseValue = "False"
        Me.wak_ufl.HeaderText = "მხოლოდ დათვალიერება"
        Me.wak_ufl.IndeterminateValue = "False"
        Me.wak_ufl.Name = "wak_ufl"
        Me.wak_ufl.ReadOnly = True
        Me.wak_ufl.TrueValue = "True"
        Me.wak_ufl.Width = 75
        '
        'stum_ufl
        '
        Me.stum_ufl.DataPropertyName = "stum_ufl"
        Me.stum_ufl.FalseValue = "False"
        Me.stum_ufl.HeaderText = "სტუმარი"
        Me.stum_ufl.IndeterminateValue = "False"
        Me.stum_ufl.Name = "stum_ufl"
        Me.stum_ufl.ReadOnly = True
        Me.stum_ufl.TrueValue = "True"
        Me.stum_ufl.Width = 75
        '
        'baza
        '
        Me.baza.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.baza.DataPropertyName = "baza"
        Me.baza.HeaderText = "მონაცემთა ბაზა"
        Me.baza.Name = "baza"
        Me.baza.ReadOnly = True
        Me.baza.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.baza.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ini_fl
        '
        Me.ini_fl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ini_fl.DataPropertyName = "ini_fl"
        Me.ini_fl.HeaderText = "კონფიგურაციის ფაილი"
        Me.ini_fl.Name = "ini_fl"
        Me.ini_fl.ReadOnly = True
        Me.ini_fl.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ini_fl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Mtavari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 321)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "Mtavari"
        Me.Text = "Web Service"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Ch_admin_ufl As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents T_ini_fl As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents T_baza As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents T_pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents T_user As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents T_sn As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bt_save As System.Windows.Forms.Button
    Friend WithEvents B_delete_us As System.Windows.Forms.Button
    Friend WithEvents bt_new As System.Windows.Forms.Button
    Friend WithEvents Ch_stum_ufl As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_wak_ufl As System.Windows.Forms.CheckBox
    Friend WithEvents Ch_red_ufl As System.Windows.Forms.CheckBox
    Friend WithEvents T_flg_ufl As System.Windows.Forms.TextBox
    Friend WithEvents Ch_enb1 As System.Windows.Forms.CheckBox
    Friend WithEvents enb1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents sn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents user As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents admin_ufl As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents red_ufl As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents wak_ufl As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents stum_ufl As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents baza As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ini_fl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button

End Class
