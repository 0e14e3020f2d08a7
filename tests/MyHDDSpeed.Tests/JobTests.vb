Imports System.IO

' One test a job of the program (../shared/JOBS.md), through the program as its start joins it.
Public Class JobTests
    Inherits ProgramTest

    <Fact>
    Public Sub Job01_Start_lists_each_fixed_drive_and_restores_position()
        ' Saved before the start so the form reads them while loading. The checks after
        ' With_Second_Drive look at state set during that start, once the bound drive is gone
        ' again.
        Config_Save("positionX", "100")
        Config_Save("positionY", "50")
        With_Second_Drive(Sub()
                              Start_Program()
                              Assert.Equal(2, PRV_PCounter.Length)
                              ' The bound folder sits under /mnt, and the test expects the drive
                              ' to be named by its first two characters in upper case, "/M".
                              Assert.Equal("/M", PRV_PCounter(1).pDisk)
                          End Sub)
        Assert.Equal(New Point(100, 50), Main.Location)
        Assert.Equal("/", PRV_PCounter(0).pLabelD.Text)
        Assert.True(Main.NotifyIcon_HDD.Visible)
        Assert.True(Main.FRM_Visible)
    End Sub

    <Fact>
    Public Sub Job02_Live_speeds_and_arrows_follow_the_drive()
        With_Second_Drive(Sub()
                              Start_Program()
                              ' Writes 4 MB blocks with write-through until the write arrow and a
                              ' non-zero KB/s figure appear. Since nothing reads the drive, the
                              ' read side must then fall to zero with the grey left arrow.
                              Write_Until(Function() PRV_PCounter(0).pImageW.Image Is Main.PB_Arrow_Right.Image AndAlso PRV_PCounter(0).pLabelW.Text.EndsWith(" KB/s") AndAlso PRV_PCounter(0).pLabelW.Text <> "0 KB/s")
                              Wait_For(Function() PRV_PCounter(0).pImageR.Image Is Main.PB_Arrow_Left_BW.Image AndAlso PRV_PCounter(0).pLabelR.Text = "0 KB/s")
                              Assert.EndsWith(" KB/s", PRV_PCounter(1).pLabelW.Text)
                          End Sub)
    End Sub

    <Fact>
    Public Sub Job03_Refresh_rate_is_saved_and_restored()
        Start_Program()
        ' The fast setting means a 250 ms speed timer. The restart checks that the choice comes
        ' back from the config, with only its own menu item checked.
        On_UI(Sub() Main.TSM_Refresh_Fast.PerformClick())
        Assert.Equal(250, Main.Timer_SPEED.Interval)
        Stop_Program()
        Start_Program()
        Assert.True(Main.TSM_Refresh_Fast.Checked)
        Assert.False(Main.TSM_Refresh_Normal.Checked)
        Assert.Equal(250, Main.Timer_SPEED.Interval)
    End Sub

    <Fact>
    Public Sub Job04_Dragging_moves_and_saves_unless_locked()
        Start_Program()
        On_UI(Sub()
                  ' The cursor moves 50 right and 20 down after the mouse down, so after mouse up
                  ' the form must have shifted by the same 50 in X and saved its new position.
                  Cursor.Position = New Point(300, 300)
                  Fire(PRV_PCounter(0).pLabelR, "OnMouseDown", Left_Click())
                  Cursor.Position = New Point(350, 320)
              End Sub)
        Dim start As Point = Main.Location
        Wait_For(Function() Main.Location <> start)
        On_UI(Sub() Fire(PRV_PCounter(0).pLabelR, "OnMouseUp", Left_Click()))
        Assert.Equal(start.X + 50, Main.Location.X)
        Assert.Equal(Main.Location.X.ToString, Config_Read("positionX"))
        Assert.Equal(Main.Location.Y.ToString, Config_Read("positionY"))

        On_UI(Sub()
                  ' After locking, a mouse down on the form must not start the position timer, and
                  ' the lock is stored as "Y".
                  Main.TSM_Lock.PerformClick()
                  Fire(Main, "OnMouseDown", Left_Click())
              End Sub)
        Assert.Equal("Y", Config_Read("lockPosition"))
        Assert.False(Main.Timer_POS.Enabled)
    End Sub

    <Fact>
    Public Sub Job05_Minimize_to_systray_and_back()
        Start_Program()
        Dim stats As Form_Stats = Open_Stats()
        Assert.True(stats.Visible)
        ' Hiding to the tray also hides an open statistics window and stores minimizedTray as "Y".
        ' A tray click brings the form back and stores "N".
        On_UI(Sub() Main.TSM_Hide.PerformClick())
        Assert.False(Main.FRM_Visible)
        Assert.False(stats.Visible)
        Assert.Equal("Y", Config_Read("minimizedTray"))
        On_UI(Sub() Raise(Main, "NotifyIcon_HDD_MouseClick", Main.NotifyIcon_HDD, Left_Click()))
        Assert.True(Main.FRM_Visible)
        Assert.True(Main.Visible)
        Assert.Equal("N", Config_Read("minimizedTray"))

        ' With "Y" saved, the next start must come up hidden, with the menu item checked and the
        ' form either invisible or off the primary screen.
        Config_Save("minimizedTray", "Y")
        Stop_Program()
        Start_Program()
        Assert.False(Main.FRM_Visible)
        Assert.True(Main.TSM_Hide.Checked)
        Assert.False(Screen.PrimaryScreen.Bounds.IntersectsWith(Main.Bounds) AndAlso Main.Visible)
    End Sub

    <Fact>
    Public Sub Job06_Autostart_adds_and_removes_the_Run_entry()
        Dim run As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"
        ' The Run value is removed first, with no error if absent, so the start always sees
        ' autostart off.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").DeleteValue(PRG_Name, False)
        Start_Program()
        Assert.False(Main.TSM_Autostart.Checked)
        On_UI(Sub() Main.TSM_Autostart.PerformClick())
        ' The command is the quoted executable path plus " -autostart". After the restart the
        ' check mark must come from the registry alone.
        Assert.Equal("""" & Application.ExecutablePath & """ -autostart", Microsoft.Win32.Registry.GetValue(run, PRG_Name, Nothing))
        Stop_Program()
        Start_Program()
        Assert.True(Main.TSM_Autostart.Checked)
        On_UI(Sub() Main.TSM_Autostart.PerformClick())
        Assert.False(Main.TSM_Autostart.Checked)
        Assert.Null(Microsoft.Win32.Registry.GetValue(run, PRG_Name, Nothing))
    End Sub

    <Fact>
    Public Sub Job07_Rescan_from_the_menu_and_when_the_drive_count_changes()
        Start_Program()
        Dim first As Label = PRV_PCounter(0).pLabelD
        On_UI(Sub() Main.TSM_Rescan.PerformClick())
        ' A menu rescan rebuilds the rows and disposes the old labels, while a tick with an
        ' unchanged drive count keeps the same label object.
        Assert.True(first.IsDisposed)
        Dim second As Label = PRV_PCounter(0).pLabelD
        On_UI(Sub() Raise(Main, "Timer_Rescan_Tick", Main.Timer_Rescan, EventArgs.Empty))
        Assert.Same(second, PRV_PCounter(0).pLabelD)
        Dim count As Reflection.FieldInfo = GetType(Form_Main).GetField("HDD_RescanLenght", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Setting the private drive count to 99 makes the next tick see a change. The tick then
        ' rebuilds the rows and stores the real count, and the rescan timer keeps running.
        count.SetValue(Main, 99)
        On_UI(Sub() Raise(Main, "Timer_Rescan_Tick", Main.Timer_Rescan, EventArgs.Empty))
        Assert.True(second.IsDisposed)
        Assert.Equal(IO.DriveInfo.GetDrives().Length, count.GetValue(Main))
        Assert.True(Main.Timer_Rescan.Enabled)
    End Sub

    <Fact>
    Public Sub Job08_Accepting_a_newer_version_opens_its_page_and_closes()
        ' 2.31 is newer than the 2.30 the base class publishes. The click goes through BeginInvoke
        ' because the message box blocks the UI thread until Answer presses OK.
        Publish("#myhddspeed.ver:2.31|##myhddspeed.upd:http://www.toolsite.example/download.html|#")
        Start_Program()
        Main.BeginInvoke(Sub() Main.TSM_Update.PerformClick())
        Assert.Contains("2.31", Answer(DialogResult.OK))
        Wait_For(Function() Main.Timer_Close.Enabled)
        ' The program's Process.Start prints "open " and the address to the console, which Harness
        ' collects in Out. Timer_Close must then end the UI thread.
        Assert.Contains("open http://www.toolsite.example/download.html", Out.ToString)
        Assert.True(Ended())
        Assert.True(PRG_Exit)
    End Sub

    <Fact>
    Public Sub Job09_A_wrong_published_MD5_warns_and_the_right_one_does_not()
        ' A made-up MD5 for the current version must bring the warning during start. The log is
        ' then deleted, so the second run can show that it writes nothing.
        Publish("#myhddspeed.ver:2.30|##myhddspeed.md5_2.30:0123456789ABCDEF0123456789ABCDEF|#")
        Start_Program()
        Assert.Contains("not the one published", Answer(DialogResult.OK))
        Stop_Program()
        File.Delete(DAT_Path & "myhddspeed.log")

        Dim md5 As String
        Using hash = Security.Cryptography.MD5.Create(), exe = File.OpenRead(Application.ExecutablePath)
            md5 = BitConverter.ToString(hash.ComputeHash(exe)).Replace("-", "").ToLower
        End Using
        ' The right hash is published in lower case and still matches, because the program
        ' compares without regard to case. So there must be no dialog and no log file.
        Publish("#myhddspeed.ver:2.30|##myhddspeed.md5_2.30:" & md5 & "|#")
        Start_Program()
        Assert.Null(Dialog())
        Assert.False(File.Exists(DAT_Path & "myhddspeed.log"))
    End Sub

    <Fact>
    Public Sub Job10_Donate_form_refuses_an_empty_code_and_sends_a_code_to_the_site()
        Start_Program()
        ' With no confirmed registration the donate strip is shown, and each of the three openers
        ' must show the default Form_Donate.
        Assert.True(Main.PB_PayPal.Visible)
        Assert.True(Main.Label_Donate.Visible)
        Dim donate As Form_Donate = Nothing
        For Each opener As Action In {Sub() Main.TSM_Donate.PerformClick(), Sub() Fire(Main.PB_PayPal, "OnClick", EventArgs.Empty), Sub() Fire(Main.Label_Donate, "OnClick", EventArgs.Empty)}
            On_UI(opener)
            donate = Program_Forms().Form_Donate
            Assert.True(donate.Visible)
            On_UI(Sub() donate.Close())
        Next
        On_UI(Sub() Main.TSM_Donate.PerformClick())
        donate = Program_Forms().Form_Donate
        Main.BeginInvoke(Sub() donate.Button_Register.PerformClick())
        Assert.Contains("enter your registration code", Answer(DialogResult.OK))
        ' A code with a space is sent as "ABC+1" and the site refuses it, so PRG_Donate stays
        ' False and the strip stays visible. The code is still saved.
        On_UI(Sub() donate.TextBox_Code.Text = "ABC 1")
        Main.BeginInvoke(Sub() donate.Button_Register.PerformClick())
        Assert.Contains("could not be confirmed", Answer(DialogResult.OK))
        Assert.Contains("register.php?code=ABC+1 200", Out.ToString)
        Assert.Equal("ABC 1", Config_Read("registrationCode"))
        Assert.False(PRG_Donate)
        Assert.True(Main.PB_PayPal.Visible)
    End Sub

    <Fact>
    Public Sub Job11_About_shows_version_and_credits_and_opens_their_links()
        Start_Program()
        On_UI(Sub() Main.TSM_About.PerformClick())
        Dim about As Form_About = Program_Forms().Form_About
        Assert.True(about.Visible)
        Assert.Contains(PRG_Version, about.Label_Name.Text)
        Assert.Equal(DAT_Icons, about.LinkLabel_Icons.Text)
        Assert.Equal(DAT_Icons2, about.LinkLabel_Icons2.Text)
        For Each link As LinkLabel In {about.LinkLabel_Site, about.LinkLabel_Icons, about.LinkLabel_Icons2}
            ' Each click must print its link's Tag. The trailing line feed makes the check match
            ' the whole address, not a prefix of a longer one.
            On_UI(Sub() Fire(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0))))
        Next
        For Each address As String In {WEB_Site_URL, DAT_Icons_URL, DAT_Icons2_URL}
            Assert.Contains("open " & address & vbLf, Out.ToString)
        Next
        On_UI(Sub() about.Button_Close.PerformClick())
        Assert.True(about.IsDisposed)
    End Sub

    <Fact>
    Public Sub Job12_Exit_closes_the_program()
        Start_Program()
        ' Exit must end the program's thread within the 15 seconds that Ended waits, and must set
        ' PRG_Exit.
        On_UI(Sub() Main.TSM_Exit.PerformClick())
        Assert.True(Ended())
        Assert.True(PRG_Exit)
    End Sub

    <Fact>
    Public Sub Job13_Statistics_window_follows_the_drive()
        Start_Program()
        Dim stats As Form_Stats = Open_Stats()
        Assert.True(stats.Visible)
        Assert.Equal("Drive: / [" & PRV_PCounter(0).pDiskLabel & "]", stats.Label_Drive.Text)
        Write_Until(Function() Not stats.Label_W_SpeedMax.Text.StartsWith("0 ") AndAlso Not stats.Label_W_SpeedAverage.Text.StartsWith("0 "))
        ' The test treats sW_MaxSpeed as 1024 times the unit of sW_AverageSpeed, and expects the
        ' maximum to be at least the average.
        Assert.True(PRV_PCounter(0).sW_MaxSpeed / 1024 >= PRV_PCounter(0).sW_AverageSpeed)
        On_UI(Sub() Fire(stats.PB_Close, "OnClick", EventArgs.Empty))
        Assert.False(stats.Visible)
    End Sub

    <Fact>
    Public Sub Job14_Reset_read_and_write_statistics()
        Start_Program()
        Dim stats As Form_Stats = Open_Stats()
        Write_Until(Function() PRV_PCounter(0).sW_MaxSpeed > 0)
        On_UI(Sub()
                  ' The read maximum is set by hand so the write reset can be seen to leave it
                  ' alone; the read reset then clears it.
                  PRV_PCounter(0).sR_MaxSpeed = 1000
                  Fire(stats.PB_Reset_W, "OnClick", EventArgs.Empty)
              End Sub)
        Assert.Equal(0, PRV_PCounter(0).sW_MaxSpeed)
        Assert.Equal(0, PRV_PCounter(0).sW_AverageSpeed)
        Assert.Equal("0 KB/s", stats.Label_W_SpeedMax.Text)
        Assert.Equal(1000, PRV_PCounter(0).sR_MaxSpeed)
        On_UI(Sub() Fire(stats.PB_Reset_R, "OnClick", EventArgs.Empty))
        Assert.Equal(0, PRV_PCounter(0).sR_MaxSpeed)
        Assert.Equal("0 KB/s", stats.Label_R_SpeedAverage.Text)
    End Sub

    <Fact>
    Public Sub Job15_Speed_test_writes_then_reads_and_reports()
        ' Three buffers instead of 1 GB keep the test short, though the confirmation text still
        ' says 1GB. The Finally puts the 1 GB size back for later tests.
        HDD_SpeedTest_Size = 3 * HDD_SpeedTest_Buffer
        Try
            Start_Program()
            Dim stats As Form_Stats = Open_Stats()
            Main.BeginInvoke(Sub() stats.Button_SpeedTest.PerformClick())
            Assert.Contains("This test will write 1GB of data on drive /", Answer(DialogResult.Yes))
            ' The second box carries the report. Afterwards the labels must return to their place,
            ' the button and its text come back, and the speed timer runs at 500 ms.
            Dim result As String = Answer(DialogResult.No)
            Assert.Contains("Test completed!", result)
            Assert.DoesNotContain("write speed: 0 KB/s", result)
            Wait_For(Function() stats.Label_W_SpeedAverage.Location = New Point(109, 88))
            Assert.True(stats.Button_SpeedTest.Enabled)
            Assert.Equal("Test Hard Drive speed", stats.Button_SpeedTest.Text)
            Assert.Equal(500, Main.Timer_SPEED.Interval)
            Assert.Equal(PRV_PCounter(0).sW_AverageSpeed * 1024, PRV_PCounter(0).sW_MaxSpeed)
        Finally
            HDD_SpeedTest_Size = 1024 * 1024 * 1024
        End Try
    End Sub

    <Fact>
    Public Sub Job16_Save_stats_writes_a_new_screenshot()
        Start_Program()
        Dim stats As Form_Stats = Open_Stats()
        ' The base class deletes earlier screenshots, so each save must add a file under a free
        ' name instead of overwriting one. The newest name is then loaded and must have the
        ' window's size.
        Dim before As Integer = Directory.GetFiles(DAT_Path, "HDD_Test_*.png").Length
        For i As Integer = 1 To 2
            Main.BeginInvoke(Sub() stats.Button_SaveStats.PerformClick())
            Assert.Equal("Screenshot saved in " & DAT_Path, Answer(DialogResult.OK))
        Next
        Dim saved() As String = Directory.GetFiles(DAT_Path, "HDD_Test_*.png")
        Assert.Equal(before + 2, saved.Length)
        Using image As Drawing.Image = Drawing.Image.FromFile(saved.Max)
            Assert.Equal(stats.Size, image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Job17_Stats_window_site_link_opens_the_site()
        Start_Program()
        Dim stats As Form_Stats = Open_Stats()
        ' Clicking the site label must print the site's root address and leave the main window
        ' visible.
        On_UI(Sub() Fire(stats.Label_URL, "OnClick", EventArgs.Empty))
        Assert.Contains("open http://www.toolsite.example/" & vbLf, Out.ToString)
        Assert.True(Main.Visible)
    End Sub

End Class
