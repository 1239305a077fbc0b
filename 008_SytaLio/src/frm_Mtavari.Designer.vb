<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Mtavari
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Mtavari))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CNT_menu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GashlaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.GamosvlaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.T_msg = New System.Windows.Forms.RichTextBox
        Me.tmr_start = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.T_rs2_msg = New System.Windows.Forms.RichTextBox
        Me.T_rs_msg = New System.Windows.Forms.RichTextBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.bt_volume = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.bt_sound = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_Exit = New System.Windows.Forms.ToolStripButton
        Me.lbl_error = New System.Windows.Forms.ToolStripLabel
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Process1 = New System.Diagnostics.Process
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Tm_sound = New System.Windows.Forms.Timer(Me.components)
        Me.CNT_menu1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.CNT_menu1
        Me.NotifyIcon1.Text = "მონაცემთა შემოწმება"
        Me.NotifyIcon1.Visible = True
        '
        'CNT_menu1
        '
        Me.CNT_menu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateToolStripMenuItem, Me.GashlaToolStripMenuItem, Me.ToolStripSeparator3, Me.GamosvlaToolStripMenuItem})
        Me.CNT_menu1.Name = "CNT_menu1"
        Me.CNT_menu1.Size = New System.Drawing.Size(140, 76)
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.Image = My.Resources.Resources.upd
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.UpdateToolStripMenuItem.Text = "განახლება"
        '
        'GashlaToolStripMenuItem
        '
        Me.GashlaToolStripMenuItem.Image = My.Resources.Resources.FENLEREN
        Me.GashlaToolStripMenuItem.Name = "GashlaToolStripMenuItem"
        Me.GashlaToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.GashlaToolStripMenuItem.Text = "გაშლა"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(136, 6)
        '
        'GamosvlaToolStripMenuItem
        '
        Me.GamosvlaToolStripMenuItem.Image = My.Resources.Resources._370565_200
        Me.GamosvlaToolStripMenuItem.Name = "GamosvlaToolStripMenuItem"
        Me.GamosvlaToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.GamosvlaToolStripMenuItem.Text = "გამოსვლა"
        '
        'T_msg
        '
        Me.T_msg.Dock = System.Windows.Forms.DockStyle.Top
        Me.T_msg.Location = New System.Drawing.Point(0, 0)
        Me.T_msg.Name = "T_msg"
        Me.T_msg.ReadOnly = True
        Me.T_msg.Size = New System.Drawing.Size(431, 132)
        Me.T_msg.TabIndex = 0
        Me.T_msg.Text = ""
        '
        'tmr_start
        '
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.T_rs2_msg)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.T_rs_msg)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.T_msg)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(431, 347)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(431, 386)
        Me.ToolStripContainer1.TabIndex = 18
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'T_rs2_msg
        '
        Me.T_rs2_msg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T_rs2_msg.Location = New System.Drawing.Point(0, 255)
        Me.T_rs2_msg.Name = "T_rs2_msg"
        Me.T_rs2_msg.ReadOnly = True
        Me.T_rs2_msg.Size = New System.Drawing.Size(431, 92)
        Me.T_rs2_msg.TabIndex = 2
        Me.T_rs2_msg.Text = ""
        '
        'T_rs_msg
        '
        Me.T_rs_msg.Dock = System.Windows.Forms.DockStyle.Top
        Me.T_rs_msg.Location = New System.Drawing.Point(0, 132)
        Me.T_rs_msg.Name = "T_rs_msg"
        Me.T_rs_msg.ReadOnly = True
        Me.T_rs_msg.Size = New System.Drawing.Size(431, 123)
        Me.T_rs_msg.TabIndex = 1
        Me.T_rs_msg.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton2, Me.bt_volume, Me.ToolStripSeparator1, Me.bt_sound, Me.ToolStripButton1, Me.ToolStripSeparator2, Me.TSB_Exit, Me.lbl_error})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(204, 39)
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = My.Resources.Resources.upd
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton2.Text = "განახლება"
        '
        'bt_volume
        '
        Me.bt_volume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bt_volume.Image = My.Resources.Resources.volume1
        Me.bt_volume.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bt_volume.Name = "bt_volume"
        Me.bt_volume.Size = New System.Drawing.Size(36, 36)
        Me.bt_volume.Text = "ხმა"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'bt_sound
        '
        Me.bt_sound.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bt_sound.Image = My.Resources.Resources.volume
        Me.bt_sound.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bt_sound.Name = "bt_sound"
        Me.bt_sound.Size = New System.Drawing.Size(36, 36)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.config_tool_icon_light_gray
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "პარამეტრები"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'TSB_Exit
        '
        Me.TSB_Exit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Exit.Image = My.Resources.Resources._32567
        Me.TSB_Exit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Exit.Name = "TSB_Exit"
        Me.TSB_Exit.Size = New System.Drawing.Size(36, 36)
        Me.TSB_Exit.Text = "დახურვა"
        '
        'lbl_error
        '
        Me.lbl_error.Name = "lbl_error"
        Me.lbl_error.Size = New System.Drawing.Size(0, 36)
        '
        'Timer2
        '
        Me.Timer2.Interval = 60000
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'BackgroundWorker1
        '
        '
        'Timer3
        '
        Me.Timer3.Interval = 60000
        '
        'Tm_sound
        '
        Me.Tm_sound.Interval = 10000
        '
        'frm_Mtavari
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 386)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Mtavari"
        Me.Text = "მონაცემების შემოწმება"
        Me.CNT_menu1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents tmr_start As System.Windows.Forms.Timer
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents T_msg As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Exit As System.Windows.Forms.ToolStripButton
    Friend WithEvents CNT_menu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GashlaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GamosvlaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_error As System.Windows.Forms.ToolStripLabel
    Friend WithEvents T_rs_msg As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer2 As Timer
    Friend WithEvents T_rs2_msg As System.Windows.Forms.RichTextBox
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents bt_volume As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tm_sound As Timer
    Friend WithEvents bt_sound As System.Windows.Forms.ToolStripButton

End Class
