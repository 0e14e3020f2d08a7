''' <summary>
''' Fills the window's title, name label and three link labels from program-wide values at load,
''' keeping each link's target address in its Tag. One click handler serves all three links and
''' opens whichever one was clicked, and the button closes the window.
''' </summary>
Public Class Form_About

    Private Sub Form_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & PRG_Name
        Label_Name.Text = PRG_Name & " " & PRG_Version
        LinkLabel_Site.Text = WEB_Site_URL
        LinkLabel_Site.Tag = WEB_Site_URL
        ' For the two credit links the shown Text and the Tag come from different values, so the
        ' address that opens need not match the label.
        LinkLabel_Icons.Text = DAT_Icons
        LinkLabel_Icons.Tag = DAT_Icons_URL
        LinkLabel_Icons2.Text = DAT_Icons2
        LinkLabel_Icons2.Tag = DAT_Icons2_URL
    End Sub

    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Site.LinkClicked, LinkLabel_Icons.LinkClicked, LinkLabel_Icons2.LinkClicked
        ' The Tag holds the address that the link opens.
        Process.Start(sender.tag)
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub

End Class
