<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mtavari
    Inherits System.Windows.Forms.Form

    'Form-ი გადატვირთავს dispose-ს წაშლილი ობიექტების სანახავად.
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

    'საჭიროა Windows Form დიზაინერისთვის
    Private components As System.ComponentModel.IContainer

    'შენიშვნა: შემდეგი პროცედურა საჭიროა Windows Form დიზაინერისთვის
    'შეიძლება შეცვლილი იქნას Windows Form დიზაინერის გამოყენებით.  
    'ნუ გადააკეთებთ კოდის რედაქტორის გამოყენებით.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mtavari))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ID1 = New System.Windows.Forms.TextBox()
        Me.mkidv = New System.Windows.Forms.TextBox()
        Me.misam = New System.Windows.Forms.TextBox()
        Me.waybill_number1 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ERROR1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BAR_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.W_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UNIT_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UNIT_TXT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QUANTITY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QUANTITY_F = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PRICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AMOUNT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ERROR1, Me.ID, Me.BAR_CODE, Me.W_NAME, Me.UNIT_ID, Me.UNIT_TXT, Me.QUANTITY, Me.QUANTITY_F, Me.PRICE, Me.AMOUNT, Me.STATUS})
        Me.DataGridView1.Location = New System.Drawing.Point(4, 90)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(675, 211)
        Me.DataGridView1.TabIndex = 0
        '
        'ID1
        '
        Me.ID1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ID1.Location = New System.Drawing.Point(36, 12)
        Me.ID1.Name = "ID1"
        Me.ID1.ReadOnly = True
        Me.ID1.Size = New System.Drawing.Size(99, 20)
        Me.ID1.TabIndex = 1
        '
        'mkidv
        '
        Me.mkidv.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.mkidv.Location = New System.Drawing.Point(329, 38)
        Me.mkidv.Name = "mkidv"
        Me.mkidv.ReadOnly = True
        Me.mkidv.Size = New System.Drawing.Size(342, 20)
        Me.mkidv.TabIndex = 1
        '
        'misam
        '
        Me.misam.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.misam.Location = New System.Drawing.Point(329, 64)
        Me.misam.Name = "misam"
        Me.misam.ReadOnly = True
        Me.misam.Size = New System.Drawing.Size(342, 20)
        Me.misam.TabIndex = 1
        '
        'waybill_number1
        '
        Me.waybill_number1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.waybill_number1.Location = New System.Drawing.Point(273, 8)
        Me.waybill_number1.Name = "waybill_number1"
        Me.waybill_number1.ReadOnly = True
        Me.waybill_number1.Size = New System.Drawing.Size(146, 20)
        Me.waybill_number1.TabIndex = 4
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TextBox1.Location = New System.Drawing.Point(563, 307)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(116, 20)
        Me.TextBox1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(216, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "ზედდ. №"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(481, -3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 35)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "ზედდ. №"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(314, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "კლიენტის ს/ნ - დასახელება"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(314, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "ტრანსპორტირების დასრულების ადგილი"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(505, 310)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "თანხით"
        '
        'ERROR1
        '
        Me.ERROR1.DataPropertyName = "ERROR"
        Me.ERROR1.FillWeight = 25.0!
        Me.ERROR1.HeaderText = "ERROR"
        Me.ERROR1.Name = "ERROR1"
        Me.ERROR1.ReadOnly = True
        Me.ERROR1.Width = 25
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.FillWeight = 45.0!
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 45
        '
        'BAR_CODE
        '
        Me.BAR_CODE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BAR_CODE.DataPropertyName = "BAR_CODE"
        Me.BAR_CODE.HeaderText = "კოდი"
        Me.BAR_CODE.Name = "BAR_CODE"
        Me.BAR_CODE.ReadOnly = True
        Me.BAR_CODE.Width = 105
        '
        'W_NAME
        '
        Me.W_NAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.W_NAME.DataPropertyName = "W_NAME"
        Me.W_NAME.FillWeight = 150.0!
        Me.W_NAME.HeaderText = "დასახელება"
        Me.W_NAME.Name = "W_NAME"
        Me.W_NAME.ReadOnly = True
        '
        'UNIT_ID
        '
        Me.UNIT_ID.DataPropertyName = "UNIT_ID"
        Me.UNIT_ID.FillWeight = 25.0!
        Me.UNIT_ID.HeaderText = "UNIT_ID"
        Me.UNIT_ID.Name = "UNIT_ID"
        Me.UNIT_ID.ReadOnly = True
        Me.UNIT_ID.Visible = False
        Me.UNIT_ID.Width = 25
        '
        'UNIT_TXT
        '
        Me.UNIT_TXT.DataPropertyName = "UNIT_TXT"
        Me.UNIT_TXT.FillWeight = 35.0!
        Me.UNIT_TXT.HeaderText = "ერთ."
        Me.UNIT_TXT.Name = "UNIT_TXT"
        Me.UNIT_TXT.ReadOnly = True
        Me.UNIT_TXT.Width = 35
        '
        'QUANTITY
        '
        Me.QUANTITY.DataPropertyName = "QUANTITY"
        Me.QUANTITY.FillWeight = 65.0!
        Me.QUANTITY.HeaderText = "რაოდ."
        Me.QUANTITY.Name = "QUANTITY"
        Me.QUANTITY.ReadOnly = True
        Me.QUANTITY.Width = 65
        '
        'QUANTITY_F
        '
        Me.QUANTITY_F.DataPropertyName = "QUANTITY_F"
        Me.QUANTITY_F.FillWeight = 65.0!
        Me.QUANTITY_F.HeaderText = "ნაშთი"
        Me.QUANTITY_F.Name = "QUANTITY_F"
        Me.QUANTITY_F.ReadOnly = True
        Me.QUANTITY_F.Visible = False
        Me.QUANTITY_F.Width = 65
        '
        'PRICE
        '
        Me.PRICE.DataPropertyName = "PRICE"
        Me.PRICE.FillWeight = 65.0!
        Me.PRICE.HeaderText = "ფასი"
        Me.PRICE.Name = "PRICE"
        Me.PRICE.ReadOnly = True
        Me.PRICE.Width = 65
        '
        'AMOUNT
        '
        Me.AMOUNT.DataPropertyName = "AMOUNT"
        Me.AMOUNT.FillWeight = 70.0!
        Me.AMOUNT.HeaderText = "თანხით"
        Me.AMOUNT.Name = "AMOUNT"
        Me.AMOUNT.ReadOnly = True
        Me.AMOUNT.Width = 70
        '
        'STATUS
        '
        Me.STATUS.DataPropertyName = "STATUS"
        Me.STATUS.FillWeight = 25.0!
        Me.STATUS.HeaderText = "სტ"
        Me.STATUS.Name = "STATUS"
        Me.STATUS.ReadOnly = True
        Me.STATUS.Width = 25
        '
        'mtavari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 332)
        Me.Controls.Add(Me.waybill_number1)
        Me.Controls.Add(Me.misam)
        Me.Controls.Add(Me.mkidv)
        Me.Controls.Add(Me.ID1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "mtavari"
        Me.Text = "ატვირთვა"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ID1 As System.Windows.Forms.TextBox
    Friend WithEvents mkidv As System.Windows.Forms.TextBox
    Friend WithEvents misam As System.Windows.Forms.TextBox
    Friend WithEvents waybill_number1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ERROR1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BAR_CODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents W_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UNIT_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UNIT_TXT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QUANTITY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QUANTITY_F As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AMOUNT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
