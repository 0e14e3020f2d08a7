''' <summary>
''' Lets the user open the donation page or enter a registration code. The code is stored in the
''' config, checked against the site by Donate_Check and the result is shown. The main window's
''' donate strip is redrawn only when the donation state flips.
''' </summary>
Public Class Form_Donate

    Private Sub LinkLabel_Donate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Donate.LinkClicked
        Process.Start(WEB_Site_URL & "donate.html")
    End Sub

    Private Sub Button_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Register.Click
        If TextBox_Code.Text.Trim = "" Then
            my_MsgBox("Please enter your registration code.", MessageBoxIcon.Exclamation, False)
            Exit Sub
        End If

        ' Saved before the check, since Donate_Check reads the code back from the config rather
        ' than taking it as an argument.
        Config_Save("registrationCode", TextBox_Code.Text.Trim, "", False, False)

        ' The donate strip is rebuilt only when the donation state changes.
        Dim my_Donate As Boolean = PRG_Donate
        Donate_Check(PRG_Donate_Days)
        If my_Donate <> PRG_Donate Then Form_Main.Donate_Set()

        If PRG_Donate Then
            my_MsgBox("Thank you! Your registration code is confirmed.", MessageBoxIcon.Information, False)
        Else
            my_MsgBox("Your registration code could not be confirmed.", MessageBoxIcon.Exclamation, False)
        End If
    End Sub

End Class
