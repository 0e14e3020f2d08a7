<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Donate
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
        Me.Label_Text = New System.Windows.Forms.Label
        Me.LinkLabel_Donate = New System.Windows.Forms.LinkLabel
        Me.TextBox_Code = New System.Windows.Forms.TextBox
        Me.Button_Register = New System.Windows.Forms.Button
        Me.SuspendLayout()
        'Label_Text
        Me.Label_Text.ForeColor = System.Drawing.Color.White
        Me.Label_Text.Location = New System.Drawing.Point(4, 8)
        Me.Label_Text.Name = "Label_Text"
        Me.Label_Text.Size = New System.Drawing.Size(292, 44)
        Me.Label_Text.TabIndex = 0
        Me.Label_Text.Text = "If you like this program, please make a donation! After it you receive a registration code: enter it below and the donate icon will never be displayed anymore."
        'LinkLabel_Donate
        Me.LinkLabel_Donate.LinkColor = System.Drawing.Color.White
        Me.LinkLabel_Donate.Location = New System.Drawing.Point(4, 56)
        Me.LinkLabel_Donate.Name = "LinkLabel_Donate"
        Me.LinkLabel_Donate.Size = New System.Drawing.Size(292, 14)
        Me.LinkLabel_Donate.TabIndex = 1
        Me.LinkLabel_Donate.Text = "Make a donation"
        'TextBox_Code
        Me.TextBox_Code.Location = New System.Drawing.Point(4, 80)
        Me.TextBox_Code.Name = "TextBox_Code"
        Me.TextBox_Code.Size = New System.Drawing.Size(210, 20)
        Me.TextBox_Code.TabIndex = 2
        'Button_Register
        Me.Button_Register.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Register.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Register.Location = New System.Drawing.Point(221, 78)
        Me.Button_Register.Name = "Button_Register"
        Me.Button_Register.Size = New System.Drawing.Size(75, 23)
        Me.Button_Register.TabIndex = 3
        Me.Button_Register.Text = "Register"
        Me.Button_Register.UseVisualStyleBackColor = True
        'Form_Donate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(300, 110)
        Me.Controls.Add(Me.Button_Register)
        Me.Controls.Add(Me.TextBox_Code)
        Me.Controls.Add(Me.LinkLabel_Donate)
        Me.Controls.Add(Me.Label_Text)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_Donate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Donate and register"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Text As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_Donate As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox_Code As System.Windows.Forms.TextBox
    Friend WithEvents Button_Register As System.Windows.Forms.Button
End Class
