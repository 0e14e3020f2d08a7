<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Stats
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Stats))
        Me.Label_DR_SpeedMax = New System.Windows.Forms.Label
        Me.Label_DR_SpeedAverage = New System.Windows.Forms.Label
        Me.Label_R_SpeedMax = New System.Windows.Forms.Label
        Me.Label_R_SpeedAverage = New System.Windows.Forms.Label
        Me.Label_URL = New System.Windows.Forms.Label
        Me.PB_Close = New System.Windows.Forms.PictureBox
        Me.Label_Drive = New System.Windows.Forms.Label
        Me.Label_Line = New System.Windows.Forms.Label
        Me.PB_Arrow_Left = New System.Windows.Forms.PictureBox
        Me.PB_Arrow_Right = New System.Windows.Forms.PictureBox
        Me.PB_Arrow_Right2 = New System.Windows.Forms.PictureBox
        Me.PB_Arrow_Left2 = New System.Windows.Forms.PictureBox
        Me.Label_W_SpeedAverage = New System.Windows.Forms.Label
        Me.Label_W_SpeedMax = New System.Windows.Forms.Label
        Me.Label_DW_SpeedAverage = New System.Windows.Forms.Label
        Me.Label_DW_SpeedMax = New System.Windows.Forms.Label
        Me.PB_Reset_R = New System.Windows.Forms.PictureBox
        Me.PB_Reset_W = New System.Windows.Forms.PictureBox
        Me.Button_SpeedTest = New System.Windows.Forms.Button
        Me.Button_SaveStats = New System.Windows.Forms.Button
        CType(Me.PB_Close, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Arrow_Left, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Arrow_Right, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Arrow_Right2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Arrow_Left2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Reset_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Reset_W, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Label_DR_SpeedMax
        Me.Label_DR_SpeedMax.BackColor = System.Drawing.Color.Transparent
        Me.Label_DR_SpeedMax.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_DR_SpeedMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DR_SpeedMax.ForeColor = System.Drawing.Color.White
        Me.Label_DR_SpeedMax.Location = New System.Drawing.Point(18, 29)
        Me.Label_DR_SpeedMax.Name = "Label_DR_SpeedMax"
        Me.Label_DR_SpeedMax.Size = New System.Drawing.Size(83, 14)
        Me.Label_DR_SpeedMax.TabIndex = 117
        Me.Label_DR_SpeedMax.Text = "Max speed:"
        'Label_DR_SpeedAverage
        Me.Label_DR_SpeedAverage.BackColor = System.Drawing.Color.Transparent
        Me.Label_DR_SpeedAverage.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_DR_SpeedAverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DR_SpeedAverage.ForeColor = System.Drawing.Color.White
        Me.Label_DR_SpeedAverage.Location = New System.Drawing.Point(18, 48)
        Me.Label_DR_SpeedAverage.Name = "Label_DR_SpeedAverage"
        Me.Label_DR_SpeedAverage.Size = New System.Drawing.Size(83, 14)
        Me.Label_DR_SpeedAverage.TabIndex = 118
        Me.Label_DR_SpeedAverage.Text = "Average speed:"
        'Label_R_SpeedMax
        Me.Label_R_SpeedMax.BackColor = System.Drawing.Color.Transparent
        Me.Label_R_SpeedMax.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_R_SpeedMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_R_SpeedMax.ForeColor = System.Drawing.Color.White
        Me.Label_R_SpeedMax.Location = New System.Drawing.Point(109, 29)
        Me.Label_R_SpeedMax.Name = "Label_R_SpeedMax"
        Me.Label_R_SpeedMax.Size = New System.Drawing.Size(101, 14)
        Me.Label_R_SpeedMax.TabIndex = 119
        Me.Label_R_SpeedMax.Text = "56.340 KB/S"
        'Label_R_SpeedAverage
        Me.Label_R_SpeedAverage.BackColor = System.Drawing.Color.Transparent
        Me.Label_R_SpeedAverage.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_R_SpeedAverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_R_SpeedAverage.ForeColor = System.Drawing.Color.White
        Me.Label_R_SpeedAverage.Location = New System.Drawing.Point(109, 48)
        Me.Label_R_SpeedAverage.Name = "Label_R_SpeedAverage"
        Me.Label_R_SpeedAverage.Size = New System.Drawing.Size(101, 14)
        Me.Label_R_SpeedAverage.TabIndex = 120
        Me.Label_R_SpeedAverage.Text = "18.423 KB/S"
        'Label_URL
        Me.Label_URL.BackColor = System.Drawing.Color.Transparent
        Me.Label_URL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_URL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_URL.ForeColor = System.Drawing.Color.White
        Me.Label_URL.Location = New System.Drawing.Point(0, 133)
        Me.Label_URL.Name = "Label_URL"
        Me.Label_URL.Size = New System.Drawing.Size(235, 14)
        Me.Label_URL.TabIndex = 121
        Me.Label_URL.Text = "www.toolsite.example"
        Me.Label_URL.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'PB_Close
        Me.PB_Close.Image = CType(resources.GetObject("PB_Close.Image"), System.Drawing.Image)
        Me.PB_Close.Location = New System.Drawing.Point(216, 2)
        Me.PB_Close.Name = "PB_Close"
        Me.PB_Close.Size = New System.Drawing.Size(16, 16)
        Me.PB_Close.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Close.TabIndex = 122
        Me.PB_Close.TabStop = False
        'Label_Drive
        Me.Label_Drive.BackColor = System.Drawing.Color.Transparent
        Me.Label_Drive.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Drive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Drive.ForeColor = System.Drawing.Color.White
        Me.Label_Drive.Location = New System.Drawing.Point(0, 4)
        Me.Label_Drive.Name = "Label_Drive"
        Me.Label_Drive.Size = New System.Drawing.Size(190, 14)
        Me.Label_Drive.TabIndex = 123
        Me.Label_Drive.Text = "Drive: C []"
        'Label_Line
        Me.Label_Line.BackColor = System.Drawing.Color.White
        Me.Label_Line.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Line.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_Line.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Line.ForeColor = System.Drawing.Color.White
        Me.Label_Line.Location = New System.Drawing.Point(0, 22)
        Me.Label_Line.Name = "Label_Line"
        Me.Label_Line.Size = New System.Drawing.Size(235, 5)
        Me.Label_Line.TabIndex = 124
        'PB_Arrow_Left
        Me.PB_Arrow_Left.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PB_Arrow_Left.Image = CType(resources.GetObject("PB_Arrow_Left.Image"), System.Drawing.Image)
        Me.PB_Arrow_Left.Location = New System.Drawing.Point(1, 27)
        Me.PB_Arrow_Left.Name = "PB_Arrow_Left"
        Me.PB_Arrow_Left.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Left.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Left.TabIndex = 125
        Me.PB_Arrow_Left.TabStop = False
        'PB_Arrow_Right
        Me.PB_Arrow_Right.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PB_Arrow_Right.Image = CType(resources.GetObject("PB_Arrow_Right.Image"), System.Drawing.Image)
        Me.PB_Arrow_Right.Location = New System.Drawing.Point(1, 67)
        Me.PB_Arrow_Right.Name = "PB_Arrow_Right"
        Me.PB_Arrow_Right.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Right.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Right.TabIndex = 126
        Me.PB_Arrow_Right.TabStop = False
        'PB_Arrow_Right2
        Me.PB_Arrow_Right2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PB_Arrow_Right2.Image = CType(resources.GetObject("PB_Arrow_Right2.Image"), System.Drawing.Image)
        Me.PB_Arrow_Right2.Location = New System.Drawing.Point(1, 86)
        Me.PB_Arrow_Right2.Name = "PB_Arrow_Right2"
        Me.PB_Arrow_Right2.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Right2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Right2.TabIndex = 132
        Me.PB_Arrow_Right2.TabStop = False
        'PB_Arrow_Left2
        Me.PB_Arrow_Left2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PB_Arrow_Left2.Image = CType(resources.GetObject("PB_Arrow_Left2.Image"), System.Drawing.Image)
        Me.PB_Arrow_Left2.Location = New System.Drawing.Point(1, 46)
        Me.PB_Arrow_Left2.Name = "PB_Arrow_Left2"
        Me.PB_Arrow_Left2.Size = New System.Drawing.Size(16, 16)
        Me.PB_Arrow_Left2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Arrow_Left2.TabIndex = 131
        Me.PB_Arrow_Left2.TabStop = False
        'Label_W_SpeedAverage
        Me.Label_W_SpeedAverage.BackColor = System.Drawing.Color.Transparent
        Me.Label_W_SpeedAverage.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_W_SpeedAverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_W_SpeedAverage.ForeColor = System.Drawing.Color.White
        Me.Label_W_SpeedAverage.Location = New System.Drawing.Point(109, 88)
        Me.Label_W_SpeedAverage.Name = "Label_W_SpeedAverage"
        Me.Label_W_SpeedAverage.Size = New System.Drawing.Size(101, 14)
        Me.Label_W_SpeedAverage.TabIndex = 130
        Me.Label_W_SpeedAverage.Text = "18.423 KB/S"
        'Label_W_SpeedMax
        Me.Label_W_SpeedMax.BackColor = System.Drawing.Color.Transparent
        Me.Label_W_SpeedMax.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_W_SpeedMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_W_SpeedMax.ForeColor = System.Drawing.Color.White
        Me.Label_W_SpeedMax.Location = New System.Drawing.Point(109, 69)
        Me.Label_W_SpeedMax.Name = "Label_W_SpeedMax"
        Me.Label_W_SpeedMax.Size = New System.Drawing.Size(101, 14)
        Me.Label_W_SpeedMax.TabIndex = 129
        Me.Label_W_SpeedMax.Text = "56.340 KB/S"
        'Label_DW_SpeedAverage
        Me.Label_DW_SpeedAverage.BackColor = System.Drawing.Color.Transparent
        Me.Label_DW_SpeedAverage.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_DW_SpeedAverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DW_SpeedAverage.ForeColor = System.Drawing.Color.White
        Me.Label_DW_SpeedAverage.Location = New System.Drawing.Point(18, 88)
        Me.Label_DW_SpeedAverage.Name = "Label_DW_SpeedAverage"
        Me.Label_DW_SpeedAverage.Size = New System.Drawing.Size(83, 14)
        Me.Label_DW_SpeedAverage.TabIndex = 128
        Me.Label_DW_SpeedAverage.Text = "Average speed:"
        'Label_DW_SpeedMax
        Me.Label_DW_SpeedMax.BackColor = System.Drawing.Color.Transparent
        Me.Label_DW_SpeedMax.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label_DW_SpeedMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DW_SpeedMax.ForeColor = System.Drawing.Color.White
        Me.Label_DW_SpeedMax.Location = New System.Drawing.Point(18, 69)
        Me.Label_DW_SpeedMax.Name = "Label_DW_SpeedMax"
        Me.Label_DW_SpeedMax.Size = New System.Drawing.Size(83, 14)
        Me.Label_DW_SpeedMax.TabIndex = 127
        Me.Label_DW_SpeedMax.Text = "Max speed:"
        'PB_Reset_R
        Me.PB_Reset_R.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Reset_R.Image = CType(resources.GetObject("PB_Reset_R.Image"), System.Drawing.Image)
        Me.PB_Reset_R.Location = New System.Drawing.Point(216, 37)
        Me.PB_Reset_R.Name = "PB_Reset_R"
        Me.PB_Reset_R.Size = New System.Drawing.Size(16, 16)
        Me.PB_Reset_R.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Reset_R.TabIndex = 133
        Me.PB_Reset_R.TabStop = False
        Me.PB_Reset_R.Tag = "R"
        'PB_Reset_W
        Me.PB_Reset_W.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Reset_W.Image = CType(resources.GetObject("PB_Reset_W.Image"), System.Drawing.Image)
        Me.PB_Reset_W.Location = New System.Drawing.Point(216, 77)
        Me.PB_Reset_W.Name = "PB_Reset_W"
        Me.PB_Reset_W.Size = New System.Drawing.Size(16, 16)
        Me.PB_Reset_W.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Reset_W.TabIndex = 135
        Me.PB_Reset_W.TabStop = False
        Me.PB_Reset_W.Tag = "W"
        'Button_SpeedTest
        Me.Button_SpeedTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_SpeedTest.Location = New System.Drawing.Point(2, 107)
        Me.Button_SpeedTest.Name = "Button_SpeedTest"
        Me.Button_SpeedTest.Size = New System.Drawing.Size(148, 23)
        Me.Button_SpeedTest.TabIndex = 136
        Me.Button_SpeedTest.Text = "Test Hard Drive speed"
        Me.Button_SpeedTest.UseVisualStyleBackColor = True
        'Button_SaveStats
        Me.Button_SaveStats.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_SaveStats.Location = New System.Drawing.Point(157, 107)
        Me.Button_SaveStats.Name = "Button_SaveStats"
        Me.Button_SaveStats.Size = New System.Drawing.Size(75, 23)
        Me.Button_SaveStats.TabIndex = 137
        Me.Button_SaveStats.Text = "Save stats"
        Me.Button_SaveStats.UseVisualStyleBackColor = True
        'Form_Stats
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(235, 150)
        Me.Controls.Add(Me.Button_SaveStats)
        Me.Controls.Add(Me.Button_SpeedTest)
        Me.Controls.Add(Me.PB_Reset_W)
        Me.Controls.Add(Me.PB_Reset_R)
        Me.Controls.Add(Me.PB_Arrow_Right2)
        Me.Controls.Add(Me.PB_Arrow_Left2)
        Me.Controls.Add(Me.Label_W_SpeedAverage)
        Me.Controls.Add(Me.Label_W_SpeedMax)
        Me.Controls.Add(Me.Label_DW_SpeedAverage)
        Me.Controls.Add(Me.Label_DW_SpeedMax)
        Me.Controls.Add(Me.PB_Arrow_Right)
        Me.Controls.Add(Me.PB_Arrow_Left)
        Me.Controls.Add(Me.Label_Line)
        Me.Controls.Add(Me.Label_Drive)
        Me.Controls.Add(Me.PB_Close)
        Me.Controls.Add(Me.Label_URL)
        Me.Controls.Add(Me.Label_R_SpeedAverage)
        Me.Controls.Add(Me.Label_R_SpeedMax)
        Me.Controls.Add(Me.Label_DR_SpeedAverage)
        Me.Controls.Add(Me.Label_DR_SpeedMax)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Stats"
        Me.ShowInTaskbar = False
        Me.Text = "Form_Stats"
        Me.TopMost = True
        CType(Me.PB_Close, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Arrow_Left, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Arrow_Right, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Arrow_Right2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Arrow_Left2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Reset_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Reset_W, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_DR_SpeedMax As System.Windows.Forms.Label
    Friend WithEvents Label_DR_SpeedAverage As System.Windows.Forms.Label
    Friend WithEvents Label_R_SpeedMax As System.Windows.Forms.Label
    Friend WithEvents Label_R_SpeedAverage As System.Windows.Forms.Label
    Friend WithEvents Label_URL As System.Windows.Forms.Label
    Friend WithEvents PB_Close As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Drive As System.Windows.Forms.Label
    Friend WithEvents Label_Line As System.Windows.Forms.Label
    Friend WithEvents PB_Arrow_Left As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Arrow_Right As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Arrow_Right2 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Arrow_Left2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_W_SpeedAverage As System.Windows.Forms.Label
    Friend WithEvents Label_W_SpeedMax As System.Windows.Forms.Label
    Friend WithEvents Label_DW_SpeedAverage As System.Windows.Forms.Label
    Friend WithEvents Label_DW_SpeedMax As System.Windows.Forms.Label
    Friend WithEvents PB_Reset_R As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Reset_W As System.Windows.Forms.PictureBox
    Friend WithEvents Button_SpeedTest As System.Windows.Forms.Button
    Friend WithEvents Button_SaveStats As System.Windows.Forms.Button
End Class
