Imports System.IO
Imports System.Runtime.InteropServices

' The rules, branches and error paths that the jobs rest on.
Public Class RuleTests
    Inherits ProgramTest

    ''' <summary>
    ''' Binds the libc call that changes the process's effective user id; it returns 0 on success,
    ''' so the test can assert the switch really happened.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function seteuid(ByVal uid As Integer) As Integer
    End Function

    <Fact>
    Public Sub Job18_Not_an_administrator_is_told_and_closed()
        ' Fails fast when no display is available, since the program must open a dialog for this
        ' test to check.
        Assert.NotEqual(Rectangle.Empty, Screen.PrimaryScreen.Bounds)
        ' Dropping the effective id away from 0 only works if the tests run with that id, and it
        ' makes the program see a non-administrator.
        Assert.Equal(0, seteuid(65534))
        Try
            Start_Program()
        Finally
            ' Restores the effective id even if startup throws, so later tests keep their
            ' privileges.
            seteuid(0)
        End Try
        Assert.Contains("must run as administrator", Answer(DialogResult.OK))
        Assert.True(Ended())
        Assert.True(PRG_Exit)
    End Sub

    <Fact>
    Public Sub Job18_No_drive_whose_counters_answer_is_told_offers_help_pages_and_closes()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MyHDDSpeed.exe")
        ' A private mount namespace lets /dev/null hide the disk counters from this child alone;
        ' exec makes mono the process whose output and exit are observed.
        Dim program As Object = Run("unshare", "-m --propagation private sh -c ""mount --bind /dev/null /proc/diskstats && exec mono '" & exe & "'""")
        ' Reading stdout asynchronously before waiting keeps a full pipe from stalling the child.
        Dim output As Object = program.StandardOutput.ReadToEndAsync()
        ' Up to 20 rounds of 1.5 seconds, pressing Return once per round so each dialog the child
        ' shows in turn gets dismissed.
        For i As Integer = 1 To 20
            If program.WaitForExit(1500) Then Exit For
            ' The newest window of that name is the other program's dialog.
            Run("sh", "-c ""xdotool key --window $(xdotool search --name '^" & PRG_Name & "$' | sort -n | tail -1) Return""").WaitForExit()
        Next
        Assert.True(program.HasExited)
        ' Both help pages must be requested, in this order and separated by a line feed.
        Assert.Contains("open http://support.microsoft.com/kb/300956" & vbLf & "open http://technet.microsoft.com/en-us/library/cc784382%28WS.10%29.aspx", output.Result)
        Assert.Contains("[/] Instance '/' does not exist in the specified Category.", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "myhddspeed.log")))
    End Sub

    <Fact>
    Public Sub Update_timer_retries_until_a_check_succeeds_then_reports_once()
        Publish("no version here")
        Start_Program()
        Assert.True(Main.Timer_Update.Enabled)
        ' Shortening the interval makes the next tick fire almost at once.
        On_UI(Sub() Main.Timer_Update.Interval = 50)
        Wait_For(Function() GLB_Timer_CK_count = 1 AndAlso Main.Timer_Update.Enabled)
        Assert.False(GLB_Timer_CK_onlyStats)
        ' After a failed check the timer stays on with its interval set back to 30000, so it tries
        ' again later.
        Assert.Equal(30000, Main.Timer_Update.Interval)
        Assert.Contains("ERROR [WEB_CheckUpdate()] [no version published]", File.ReadAllText(DAT_Path & "myhddspeed.log"))

        Publish("#myhddspeed.ver:2.30|#")
        On_UI(Sub() Main.Timer_Update.Interval = 50)
        ' Once a check succeeds, the next tick only sends statistics and shows no dialog.
        Wait_For(Function() GLB_Timer_CK_onlyStats)
        Assert.Null(Dialog())
        On_UI(Sub() Main.Timer_Update.Interval = 50)
        ' After that tick sends its statistics, the timer is off, so the report goes out once.
        Wait_For(Function() Out.ToString.Contains("%2ftrackApp%3fID%3dMyHDDSpeed"))
        Assert.False(Main.Timer_Update.Enabled)
        Assert.Equal("N", PRG_Donate_Last_State)
    End Sub

    <Fact>
    Public Sub Update_check_from_the_menu_tells_a_current_version_or_a_failed_check()
        Start_Program()
        ' PerformClick on the UI thread returns only after the check ends, so the balloon text is
        ' already set.
        On_UI(Sub() Main.TSM_Update.PerformClick())
        Assert.Contains("latest version", Main.NotifyIcon_HDD.BalloonTipText)
        Assert.Null(Dialog())
        ' Without the published data file the check fails.
        File.Delete(Path.Combine(Site_Folder, PRG_KEY_DataFile))
        ' BeginInvoke keeps the modal error dialog from blocking the test, which then answers it.
        Main.BeginInvoke(Sub() Main.TSM_Update.PerformClick())
        Assert.Contains("Unable to check for updates", Answer(DialogResult.OK))
        Assert.False(Main.Timer_Close.Enabled)
    End Sub

    <Fact>
    Public Sub Registration_check_asks_the_site_only_for_a_saved_code()
        Init_PRG_Data(Application.ExecutablePath)
        Donate_Check(PRG_Donate_Days)
        Assert.Equal("N", PRG_Donate_Last_State)
        Assert.DoesNotContain("register.php", Out.ToString)

        ' The ampersand must reach the site encoded, as the later request shows.
        Config_Save("registrationCode", "X&Y")
        Dim proxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        ' A proxy on port 1 makes the request fail, giving state "E" with no donation.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", 1)
        Try
            Donate_Check(PRG_Donate_Days)
        Finally
            Net.WebRequest.DefaultWebProxy = proxy
        End Try
        Assert.Equal("E", PRG_Donate_Last_State)
        Assert.False(PRG_Donate)

        ' With the proxy restored the same saved code reaches the site.
        Donate_Check(PRG_Donate_Days)
        Assert.Contains("register.php?code=X%26Y 200", Out.ToString)
        Assert.Equal("N", PRG_Donate_Last_State)
    End Sub

    <Fact>
    Public Sub Speed_test_failure_is_told_and_the_window_restored()
        ' A folder where the test file must go makes the write fail.
        Dim blocker As String = "/\myhddspeed.fennomex.speedtestfile.txt"
        ' A folder with the test file's name makes writing that file fail.
        Directory.CreateDirectory(blocker)
        Try
            Start_Program()
            Dim stats As Form_Stats = Open_Stats()
            Main.BeginInvoke(Sub() stats.Button_SpeedTest.PerformClick())
            Answer(DialogResult.Yes)
            Assert.Contains("ERROR [HDD_SpeedTest (/)]", Answer(DialogResult.OK))
            ' The average label moving back to this spot shows the window layout was restored.
            Wait_For(Function() stats.Label_W_SpeedAverage.Location = New Point(109, 88))
            Assert.True(stats.Button_SpeedTest.Enabled)
            Assert.True(stats.Label_W_SpeedMax.Visible)
            Assert.Equal("E", HDD_SpeedTest_Type)
            Assert.Null(Dialog())
        Finally
            Directory.Delete(blocker)
        End Try
    End Sub

    <Fact>
    Public Sub Config_keeps_one_line_a_key_and_reads_a_missing_key_as_empty()
        Init_PRG_Data(Application.ExecutablePath)
        Assert.Equal("", Config_Read("refreshHDD"))
        Config_Save("refreshHDD", "250")
        Config_Save("positionX", "7")
        ' Saving an existing key replaces its line, so the file holds two lines.
        Config_Save("refreshHDD", "1000")
        Assert.Equal("1000", Config_Read("refreshHDD"))
        Assert.Equal("7", Config_Read("positionX"))
        Assert.Equal(2, File.ReadAllLines(DAT_Path & "myhddspeed.cfg").Length)
    End Sub

End Class
