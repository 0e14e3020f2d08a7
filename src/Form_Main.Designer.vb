<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'Form override dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.PB_Arrow_Left = New System.Windows.Forms.PictureBox()
        Me.PB_Arrow_Right = New System.Windows.Forms.PictureBox()
        Me.WebBrowser_Stats = New System.Windows.Forms.WebBrowser()
        Me.PB_PayPal = New System.Windows.Forms.PictureBox()
        Me.CMS_HDD = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Lock = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Hide = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Autostart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Refresh_Fast = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Refresh_Normal = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Refresh_Slow = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Rescan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Update = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Donate = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_Line = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer_SPEED = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_POS = New System.Windows.Forms.Timer(Me.components)
        Me.Label_Donate = New System.Windows.Forms.Label()
        Me.NotifyIcon_HDD = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer_Rescan = New System.Windows.Forms.Timer(Me.components)
        Me.PB_Arrow_Left_BW = New System.Windows.Forms.PictureBox()
        Me.PB_Arrow_Right_BW = New System.Windows.Forms.PictureBox()
        Me.PB_Stats = New System.Windows.Forms.PictureBox()
        Me.Timer_Update = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Close = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_SystrayRecreate = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PB_Arrow_Left, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Arrow_Right, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_PayPal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_HDD.SuspendLayout()
        CType(Me.PB_Arrow_Left_BW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Arrow_Right_BW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Stats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PB_Arrow_Left
        '
        Me.PB_Arrow_Left.Image = CType(resources.GetObject("PB_Arrow_Left.Image"), System.Drawing.Image)
        Me.PB_Arrow_Left.Location = New System.Drawing.Point(20, 1)
        Me.PB_Arrow_Left.Name = "PB_Arrow_Left"
        Me.PB_Arrow_Left.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Left.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Left.TabIndex = 5
        Me.PB_Arrow_Left.TabStop = False
        Me.PB_Arrow_Left.Visible = False
        '
        'PB_Arrow_Right
        '
        Me.PB_Arrow_Right.Image = CType(resources.GetObject("PB_Arrow_Right.Image"), System.Drawing.Image)
        Me.PB_Arrow_Right.Location = New System.Drawing.Point(119, 1)
        Me.PB_Arrow_Right.Name = "PB_Arrow_Right"
        Me.PB_Arrow_Right.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Right.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Right.TabIndex = 6
        Me.PB_Arrow_Right.TabStop = False
        Me.PB_Arrow_Right.Visible = False
        '
        'WebBrowser_Stats
        '
        Me.WebBrowser_Stats.Location = New System.Drawing.Point(5, 41)
        Me.WebBrowser_Stats.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowser_Stats.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Stats.Name = "WebBrowser_Stats"
        Me.WebBrowser_Stats.ScrollBarsEnabled = False
        Me.WebBrowser_Stats.Size = New System.Drawing.Size(48, 21)
        Me.WebBrowser_Stats.TabIndex = 108
        Me.WebBrowser_Stats.Visible = False
        '
        'PB_PayPal
        '
        Me.PB_PayPal.BackColor = System.Drawing.Color.White
        Me.PB_PayPal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB_PayPal.ContextMenuStrip = Me.CMS_HDD
        Me.PB_PayPal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_PayPal.Image = CType(resources.GetObject("PB_PayPal.Image"), System.Drawing.Image)
        Me.PB_PayPal.Location = New System.Drawing.Point(1, 20)
        Me.PB_PayPal.Name = "PB_PayPal"
        Me.PB_PayPal.Size = New System.Drawing.Size(57, 18)
        Me.PB_PayPal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_PayPal.TabIndex = 110
        Me.PB_PayPal.TabStop = False
        Me.PB_PayPal.Tag = "PAYPAL"
        '
        'CMS_HDD
        '
        Me.CMS_HDD.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Lock, Me.TSM_Hide, Me.TSM_Autostart, Me.ToolStripSeparator1, Me.ToolStripMenuItem1, Me.TSM_Rescan, Me.ToolStripSeparator3, Me.TSM_Update, Me.ToolStripSeparator2, Me.TSM_Donate, Me.TSM_About, Me.TSM_Exit})
        Me.CMS_HDD.Name = "CMS_HDD"
        Me.CMS_HDD.Size = New System.Drawing.Size(202, 220)
        '
        'TSM_Lock
        '
        Me.TSM_Lock.Name = "TSM_Lock"
        Me.TSM_Lock.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Lock.Text = "Lock window position"
        '
        'TSM_Hide
        '
        Me.TSM_Hide.Name = "TSM_Hide"
        Me.TSM_Hide.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Hide.Text = "Minimize to systray"
        '
        'TSM_Autostart
        '
        Me.TSM_Autostart.Name = "TSM_Autostart"
        Me.TSM_Autostart.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Autostart.Text = "Autostart with Windows"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Refresh_Fast, Me.TSM_Refresh_Normal, Me.TSM_Refresh_Slow})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem1.Text = "HDD's refresh rate"
        '
        'TSM_Refresh_Fast
        '
        Me.TSM_Refresh_Fast.Name = "TSM_Refresh_Fast"
        Me.TSM_Refresh_Fast.Size = New System.Drawing.Size(159, 22)
        Me.TSM_Refresh_Fast.Tag = "250"
        Me.TSM_Refresh_Fast.Text = "Fast (250ms)"
        '
        'TSM_Refresh_Normal
        '
        Me.TSM_Refresh_Normal.Name = "TSM_Refresh_Normal"
        Me.TSM_Refresh_Normal.Size = New System.Drawing.Size(159, 22)
        Me.TSM_Refresh_Normal.Tag = "500"
        Me.TSM_Refresh_Normal.Text = "Normal (500ms)"
        '
        'TSM_Refresh_Slow
        '
        Me.TSM_Refresh_Slow.Name = "TSM_Refresh_Slow"
        Me.TSM_Refresh_Slow.Size = New System.Drawing.Size(159, 22)
        Me.TSM_Refresh_Slow.Tag = "1000"
        Me.TSM_Refresh_Slow.Text = "Slow (1 second)"
        '
        'TSM_Rescan
        '
        Me.TSM_Rescan.Name = "TSM_Rescan"
        Me.TSM_Rescan.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Rescan.Text = "Rescan drives"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(198, 6)
        '
        'TSM_Update
        '
        Me.TSM_Update.Name = "TSM_Update"
        Me.TSM_Update.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Update.Text = "Check for updates"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(198, 6)
        '
        'TSM_Donate
        '
        Me.TSM_Donate.Name = "TSM_Donate"
        Me.TSM_Donate.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Donate.Text = "Donate and register"
        '
        'TSM_About
        '
        Me.TSM_About.Name = "TSM_About"
        Me.TSM_About.Size = New System.Drawing.Size(201, 22)
        Me.TSM_About.Text = "About"
        '
        'TSM_Exit
        '
        Me.TSM_Exit.Name = "TSM_Exit"
        Me.TSM_Exit.Size = New System.Drawing.Size(201, 22)
        Me.TSM_Exit.Text = "Exit"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 14)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "C"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(40, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 14)
        Me.Label2.TabIndex = 112
        Me.Label2.Text = "999.999 KB/s"
        Me.Label2.Visible = False
        '
        'Label_Line
        '
        Me.Label_Line.BackColor = System.Drawing.Color.White
        Me.Label_Line.Location = New System.Drawing.Point(112, 2)
        Me.Label_Line.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_Line.Name = "Label_Line"
        Me.Label_Line.Size = New System.Drawing.Size(5, 14)
        Me.Label_Line.TabIndex = 113
        Me.Label_Line.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(139, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 14)
        Me.Label3.TabIndex = 114
        Me.Label3.Text = "999.999 KB/s"
        Me.Label3.Visible = False
        '
        'Timer_SPEED
        '
        Me.Timer_SPEED.Interval = 500
        '
        'Timer_POS
        '
        Me.Timer_POS.Interval = 25
        '
        'Label_Donate
        '
        Me.Label_Donate.BackColor = System.Drawing.Color.Transparent
        Me.Label_Donate.ContextMenuStrip = Me.CMS_HDD
        Me.Label_Donate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_Donate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Donate.ForeColor = System.Drawing.Color.White
        Me.Label_Donate.Location = New System.Drawing.Point(70, 22)
        Me.Label_Donate.Name = "Label_Donate"
        Me.Label_Donate.Size = New System.Drawing.Size(143, 14)
        Me.Label_Donate.TabIndex = 116
        Me.Label_Donate.Text = "Register to hide this icon!"
        Me.Label_Donate.Visible = False
        '
        'NotifyIcon_HDD
        '
        Me.NotifyIcon_HDD.ContextMenuStrip = Me.CMS_HDD
        Me.NotifyIcon_HDD.Icon = CType(resources.GetObject("NotifyIcon_HDD.Icon"), System.Drawing.Icon)
        Me.NotifyIcon_HDD.Text = "My HDD Speed"
        Me.NotifyIcon_HDD.Visible = True
        '
        'Timer_Rescan
        '
        Me.Timer_Rescan.Interval = 10000
        '
        'PB_Arrow_Left_BW
        '
        Me.PB_Arrow_Left_BW.Image = CType(resources.GetObject("PB_Arrow_Left_BW.Image"), System.Drawing.Image)
        Me.PB_Arrow_Left_BW.Location = New System.Drawing.Point(82, 39)
        Me.PB_Arrow_Left_BW.Name = "PB_Arrow_Left_BW"
        Me.PB_Arrow_Left_BW.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Left_BW.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Left_BW.TabIndex = 117
        Me.PB_Arrow_Left_BW.TabStop = False
        Me.PB_Arrow_Left_BW.Visible = False
        '
        'PB_Arrow_Right_BW
        '
        Me.PB_Arrow_Right_BW.Image = CType(resources.GetObject("PB_Arrow_Right_BW.Image"), System.Drawing.Image)
        Me.PB_Arrow_Right_BW.Location = New System.Drawing.Point(115, 39)
        Me.PB_Arrow_Right_BW.Name = "PB_Arrow_Right_BW"
        Me.PB_Arrow_Right_BW.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Right_BW.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Right_BW.TabIndex = 118
        Me.PB_Arrow_Right_BW.TabStop = False
        Me.PB_Arrow_Right_BW.Visible = False
        '
        'PB_Stats
        '
        Me.PB_Stats.Image = CType(resources.GetObject("PB_Stats.Image"), System.Drawing.Image)
        Me.PB_Stats.Location = New System.Drawing.Point(152, 39)
        Me.PB_Stats.Name = "PB_Stats"
        Me.PB_Stats.Size = New System.Drawing.Size(16, 16)
        Me.PB_Stats.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Stats.TabIndex = 119
        Me.PB_Stats.TabStop = False
        Me.PB_Stats.Visible = False
        '
        'Timer_Update
        '
        Me.Timer_Update.Interval = 30000
        '
        'Timer_Close
        '
        Me.Timer_Close.Interval = 10000
        '
        'Timer_SystrayRecreate
        '
        Me.Timer_SystrayRecreate.Interval = 30000
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(215, 58)
        Me.ContextMenuStrip = Me.CMS_HDD
        Me.Controls.Add(Me.PB_Stats)
        Me.Controls.Add(Me.PB_Arrow_Right_BW)
        Me.Controls.Add(Me.PB_Arrow_Left_BW)
        Me.Controls.Add(Me.Label_Donate)
        Me.Controls.Add(Me.PB_Arrow_Right)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label_Line)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PB_Arrow_Left)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PB_PayPal)
        Me.Controls.Add(Me.WebBrowser_Stats)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Main"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "My HDD Speed"
        Me.TopMost = True
        CType(Me.PB_Arrow_Left, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Arrow_Right, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_PayPal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_HDD.ResumeLayout(False)
        CType(Me.PB_Arrow_Left_BW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Arrow_Right_BW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Stats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents PB_Arrow_Left As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Arrow_Right As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser_Stats As System.Windows.Forms.WebBrowser
    Friend WithEvents PB_PayPal As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label_Line As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer_SPEED As System.Windows.Forms.Timer
    Friend WithEvents Timer_POS As System.Windows.Forms.Timer
    Friend WithEvents CMS_HDD As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_Donate As System.Windows.Forms.Label
    Friend WithEvents TSM_Lock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Autostart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_Update As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Donate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Hide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifyIcon_HDD As System.Windows.Forms.NotifyIcon
    Friend WithEvents Timer_Rescan As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Refresh_Fast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Refresh_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Refresh_Slow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PB_Arrow_Left_BW As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Arrow_Right_BW As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Stats As System.Windows.Forms.PictureBox
    Friend WithEvents TSM_Rescan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Update As System.Windows.Forms.Timer
    Friend WithEvents Timer_Close As System.Windows.Forms.Timer
    Friend WithEvents Timer_SystrayRecreate As System.Windows.Forms.Timer

End Class
