''' <summary>
''' Downloads the site's data file and picks values out of it, to check for a newer version and to
''' compare the running executable's MD5 with the published one. A separate request confirms a
''' registration code. Each download goes through WEB_Read, which throws on network errors, so each
''' caller catches and logs the error. After a failure the update check returns False, the MD5 check
''' stays silent and Donate_Check records "E". PRG_CheckUpdates only arms Form_Main's update timer.
''' </summary>
Module Module_Web

    '+----------------------------------------------------------------------------+
    '| WEB SITE DATA FILE                                                         |
    '+----------------------------------------------------------------------------+
    Private Function WEB_Read(ByVal my_URL As String) As String
        Using my_Client As New Net.WebClient()
            Return my_Client.DownloadString(my_URL)
        End Using
    End Function

    ' The value stands after the key's text up to ":" and ends at the next "|#".
    Private Function WEB_Get_Value(ByVal my_Data As String, ByVal my_Key As String) As String
        ' Example: for data "#k:2.30|#" and key "k", the key becomes "k:" and is found at 1. The
        ' value starts at 3 and ends before the "|#" at 7, giving "2.30". The first occurrence
        ' anywhere wins, even when it sits inside a longer key.
        my_Key = my_Key.Replace("|#", "").TrimEnd(":"c) & ":"
        Dim my_Start As Integer = my_Data.IndexOf(my_Key)
        If my_Start < 0 Then Return ""
        my_Start += my_Key.Length
        Dim my_End As Integer = my_Data.IndexOf("|#", my_Start)
        ' A value with no closing "|#" counts as absent rather than running on to the end of the
        ' data.
        If my_End < 0 Then Return ""
        Return my_Data.Substring(my_Start, my_End - my_Start).Trim
    End Function

    '+----------------------------------------------------------------------------+
    '| UPDATES                                                                    |
    '+----------------------------------------------------------------------------+
    Sub PRG_CheckUpdates(ByVal my_OnlyStats As Boolean)
        ' Nothing is downloaded here: the call stores the mode and zeroes the count in globals,
        ' then enables Form_Main.Timer_Update.
        GLB_Timer_CK_onlyStats = my_OnlyStats
        GLB_Timer_CK_count = 0
        Form_Main.Timer_Update.Enabled = True
    End Sub

    Function WEB_CheckUpdate(ByVal my_Silent As Boolean, ByVal my_NotifyIcon As NotifyIcon) As Boolean
        Dim my_Data, my_Version As String
        Dim my_Newer As Boolean
        Try
            my_Data = WEB_Read(WEB_Site_URL & PRG_KEY_DataFile)
            my_Version = WEB_Get_Value(my_Data, PRG_KEY_Version)
            If my_Version = "" Then Throw New Exception("no version published")
            ' Version compares numerically part by part, so "2.4" is older than "2.30" because 4 <
            ' 30. A malformed string throws and lands in the Catch just like a network error.
            my_Newer = New Version(my_Version) > New Version(PRG_Version)
        Catch ex As Exception
            Update_LOG("ERROR [WEB_CheckUpdate()] [" & ex.Message & "]", False, "", False)
            If Not my_Silent Then my_MsgBox("Unable to check for updates, please try again later." & vbNewLine & vbNewLine & ex.Message, MessageBoxIcon.Exclamation, False)
            Return False
        End Try

        If my_Newer Then
            '--- NEWER VERSION PUBLISHED
            If my_MsgBox("A new version of " & PRG_Name & " is available: " & my_Version & vbNewLine & vbNewLine & _
                         "Press OK to open the download page. " & PRG_Name & " will close in 10 seconds for the installation.", MessageBoxIcon.Information, True) = DialogResult.OK Then
                Process.Start(WEB_Get_Value(my_Data, PRG_KEY_UPD_URL))
                ' The page opens and Timer_Close starts only when the user presses OK; Cancel
                ' leaves the program running.
                Form_Main.Timer_Close.Enabled = True
            End If
        ElseIf Not my_Silent Then
            Dim my_Text As String = "You have the latest version of " & PRG_Name & " (" & PRG_Version & ")."
            If my_NotifyIcon IsNot Nothing Then
                my_NotifyIcon.BalloonTipTitle = PRG_Name
                my_NotifyIcon.BalloonTipText = my_Text
                my_NotifyIcon.BalloonTipIcon = ToolTipIcon.Info
                my_NotifyIcon.ShowBalloonTip(5000)
            Else
                my_MsgBox(my_Text, MessageBoxIcon.Information, False)
            End If
        End If
        ' True means the site answered with a readable version, whether or not that version was
        ' newer.
        Return True
    End Function

    Sub WEB_Verify_MD5_EXE()
        Try
            ' The key joins the MD5 prefix and the running version, so each published version has
            ' its own entry.
            Dim my_MD5 As String = WEB_Get_Value(WEB_Read(WEB_Site_URL & PRG_KEY_DataFile), PRG_KEY_MD5 & PRG_Version)
            If my_MD5 = "" Then
                Update_LOG("[WARNING] WEB_Verify_MD5_EXE: no MD5 published for version " & PRG_Version, False, "", False)
                Exit Sub
            End If
            Dim my_File_MD5 As String
            Using my_Hash As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create(), my_File As FileStream = File.OpenRead(Application.ExecutablePath)
                ' BitConverter gives pairs like "AB-CD", so removing the dashes leaves 32
                ' upper-case hex digits. The comparison below ignores case, so a published value
                ' in lower case matches too.
                my_File_MD5 = BitConverter.ToString(my_Hash.ComputeHash(my_File)).Replace("-", "")
            End Using
            If String.Compare(my_MD5, my_File_MD5, True) <> 0 Then
                Update_LOG("ERROR [WEB_Verify_MD5_EXE] [" & Application.ExecutablePath & " MD5 " & my_File_MD5 & ", published " & my_MD5 & "]", False, "", False)
                GA_Report_ERR("WEB_Verify_MD5_EXE [" & my_File_MD5 & "]")
                my_MsgBox("WARNING: this program file is not the one published for version " & PRG_Version & "!" & vbNewLine & vbNewLine & _
                          "It may be damaged or changed: please download it again from " & WEB_Site_URL, MessageBoxIcon.Exclamation, False)
            End If
        Catch ex As Exception
            Update_LOG("ERROR [WEB_Verify_MD5_EXE()] [" & ex.Message & "]", False, "", False)
        End Try
    End Sub

    '+----------------------------------------------------------------------------+
    '| DONATION / REGISTRATION                                                    |
    '+----------------------------------------------------------------------------+
    ' Only the site's answer confirms a code; my_Days has no use here.
    Sub Donate_Check(ByVal my_Days As Integer)
        ' Cleared first so that every exit, including a network error, leaves the program not
        ' registered.
        PRG_Donate = False
        Dim my_Code As String = Config_Read("registrationCode", "", False)
        If my_Code = "" Then
            PRG_Donate_Last_State = "N"
            Exit Sub
        End If
        Try
            ' UrlEncode turns a code such as "ABC 1" into "ABC+1". Only a reply of exactly "Y"
            ' after trimming confirms the code.
            If WEB_Read(WEB_Site_URL & "register.php?code=" & Web.HttpUtility.UrlEncode(my_Code)).Trim = "Y" Then
                PRG_Donate = True
                PRG_Donate_Last_State = "Y"
            Else
                PRG_Donate_Last_State = "N"
            End If
        Catch ex As Exception
            Update_LOG("ERROR [Donate_Check()] [" & ex.Message & "]", False, "", False)
            PRG_Donate_Last_State = "E"
        End Try
    End Sub

End Module
