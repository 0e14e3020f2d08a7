<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_About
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
        Me.Label_Name = New System.Windows.Forms.Label
        Me.LinkLabel_Site = New System.Windows.Forms.LinkLabel
        Me.LinkLabel_Icons = New System.Windows.Forms.LinkLabel
        Me.LinkLabel_Icons2 = New System.Windows.Forms.LinkLabel
        Me.Button_Close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        'Label_Name
        Me.Label_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Name.ForeColor = System.Drawing.Color.White
        Me.Label_Name.Location = New System.Drawing.Point(0, 8)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(300, 18)
        Me.Label_Name.TabIndex = 0
        Me.Label_Name.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'LinkLabel_Site
        Me.LinkLabel_Site.LinkColor = System.Drawing.Color.White
        Me.LinkLabel_Site.Location = New System.Drawing.Point(8, 32)
        Me.LinkLabel_Site.Name = "LinkLabel_Site"
        Me.LinkLabel_Site.Size = New System.Drawing.Size(284, 14)
        Me.LinkLabel_Site.TabIndex = 1
        'LinkLabel_Icons
        Me.LinkLabel_Icons.LinkColor = System.Drawing.Color.Silver
        Me.LinkLabel_Icons.Location = New System.Drawing.Point(8, 56)
        Me.LinkLabel_Icons.Name = "LinkLabel_Icons"
        Me.LinkLabel_Icons.Size = New System.Drawing.Size(284, 14)
        Me.LinkLabel_Icons.TabIndex = 2
        'LinkLabel_Icons2
        Me.LinkLabel_Icons2.LinkColor = System.Drawing.Color.Silver
        Me.LinkLabel_Icons2.Location = New System.Drawing.Point(8, 72)
        Me.LinkLabel_Icons2.Name = "LinkLabel_Icons2"
        Me.LinkLabel_Icons2.Size = New System.Drawing.Size(284, 14)
        Me.LinkLabel_Icons2.TabIndex = 3
        'Button_Close
        Me.Button_Close.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(112, 96)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(75, 23)
        Me.Button_Close.TabIndex = 4
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        'Form_About
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(300, 128)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.LinkLabel_Icons2)
        Me.Controls.Add(Me.LinkLabel_Icons)
        Me.Controls.Add(Me.LinkLabel_Site)
        Me.Controls.Add(Me.Label_Name)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_Site As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_Icons As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_Icons2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class
