''' <summary>
''' Shows a small always-on-screen panel with one row per fixed, ready drive, giving live read and
''' write throughput from the LogicalDisk performance counters. Load and every rescan go through
''' initDrives, which disposes the old row controls, builds new counters and controls into the
''' shared PRV_PCounter array, and sizes the form to fit. Timer_SPEED_Tick then samples each entry's
''' counters, updates the row labels and arrow icons, and keeps the running average and maximum that
''' the stats window reads. The HDD_Rescan flag keeps sampling off while initDrives rebuilds. Mouse
''' handlers and Timer_POS drag the form, and saved config keys restore its position, visibility,
''' lock and refresh rate.
''' </summary>
Public Class Form_Main

    Private PRV_Timer_CKUPD As Integer = 0
    ''' <summary>
    ''' Offset from the form's top-left corner to the cursor, recorded on MouseDown; Timer_POS_Tick
    ''' subtracts it from the cursor position so the form keeps the same grip point while dragged.
    ''' </summary>
    Private PRV_DeltaX As Integer
    Private PRV_DeltaY As Integer

    ''' <summary>
    ''' Mirrors whether the panel is shown or sent to the tray; setFormLocation keeps it in step,
    ''' and TSM_Hide_Click reads it to decide which way to toggle.
    ''' </summary>
    Public FRM_Visible As Boolean
    ''' <summary>
    ''' Arrow images handed to each new row's read and write picture boxes; Form_Main_Load fills
    ''' index 1 (read) and index 2 (write) before the first initDrives call, which reads them.
    ''' </summary>
    Private HDD_IconsBMP(8) As Bitmap
    ''' <summary>
    ''' True while initDrives is rebuilding the rows; Timer_SPEED_Tick returns at once while it is
    ''' set, so no sample touches entries being disposed.
    ''' </summary>
    Private HDD_Rescan As Boolean = False
    ''' <summary>
    ''' Drive count from the last rebuild. Starting at -1 means the first initDrives call always
    ''' rebuilds, since GetDrives can never return a length of -1.
    ''' </summary>
    Private HDD_RescanLenght As Integer = -1

    Private Sub Form_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Program data is set up first, because the admin check and every config read below
            ' depend on it.
            Init_PRG_Data(Application.ExecutablePath)

            If Admin_Rights_Check() = False Then
                PRG_Exit = True
            Else

                ' The arrow images must be stored before initDrives runs, because each new row
                ' takes its icons from HDD_IconsBMP.
                HDD_IconsBMP(1) = PB_Arrow_Left.Image
                HDD_IconsBMP(2) = PB_Arrow_Right.Image


                '--- SHOW OR HIDE DONATE STUFF
                PRG_Donate = True
                ' With PRG_Donate True at this point, initDrives hides the donate strip and places
                ' rows from the top; the real donation state is applied later through Donate_Set.
                If initDrives(True) = False Then
                    PRG_Exit = True
                Else


                    '--- SHOW OR HIDE THIS FORM IN SYSTRAY
                    If Config_Read("minimizedTray", "", False) = "Y" Then
                        setFormLocation(True)
                        FRM_Visible = False
                    Else
                        setFormLocation(False)
                        FRM_Visible = True
                    End If


                    '--- SHOW!
                    PRG_Donate = False
                    Me.Show()


                    '--- REFRESH TIME
                    Select Case Config_Read("refreshHDD", "", False)
                        Case "250"
                            Me.TSM_Refresh_Fast.Checked = True
                            Timer_SPEED.Interval = 250
                        Case "1000"
                            Me.TSM_Refresh_Slow.Checked = True
                            Timer_SPEED.Interval = 1000
                        Case Else
                            Me.TSM_Refresh_Normal.Checked = True
                            Timer_SPEED.Interval = 500
                    End Select
                    Timer_SPEED.Enabled = True


                    '--- HDD RECAN
                    Timer_Rescan.Enabled = True


                    '--- CHECK UPDATES
                    PRG_CheckUpdates(False)


                    '--- AUTOSTARTUP
                    AutoStartup_Verify(TSM_Autostart)


                    '--- VER EXE MD5 ONLINE
                    WEB_Verify_MD5_EXE()


                    '--- VERIFY DONATION
                    Donate_Check(PRG_Donate_Days)
                    ' Donate_Check may set PRG_Donate; if it stays False, the rows are rebuilt
                    ' with the donate strip shown above them.
                    If PRG_Donate = False Then Donate_Set()


                    '--- SET THE TOOLTIP
                    Dim my_tt As New ToolTip
                    my_tt.SetToolTip(Me.PB_PayPal, "Donate and this icon will never displayed anymore! :)")
                    my_tt.IsBalloon = True
                    my_tt.ShowAlways = True


                    '--- TIMER SYSTRAY
                    Timer_SystrayRecreate.Enabled = True


                    ' PRG_Loading is cleared only once every startup step has passed without an
                    ' exception.
                    PRG_Loading = False

                End If

            End If

            ' Both failure paths above (no admin rights, no usable drive) only set PRG_Exit, and
            ' the exit happens here.
            If PRG_Exit = True Then Application.Exit()

        Catch ex As Exception

            ' Any startup exception is reported, logged and shown to the user; after a five-second
            ' pause the application quits.
            GA_Report_ERR("form.Load [" & ex.Message & "]")
            Update_LOG("ERROR [form.Load()] [" & ex.Message & "]", False, "", False)
            my_MsgBox("FATAL ERROR: " & ex.Message, MessageBoxIcon.Hand, False)
            my_Pause(5)
            PRG_Exit = True
            Application.Exit()

        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    Public Sub Donate_Set()

        ' This is a forced rebuild, so the donate strip is shown or hidden and the drive rows move
        ' to match. If no drive is left, initDrives has already told the user, and the application
        ' closes.
        If initDrives(True) = False Then Application.Exit()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Timer_Update_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Update.Tick

        Try

            Timer_Update.Enabled = False
            Timer_Update.Interval = 30000

            ' Stays True unless the stats-only branch actually reports, so in that mode the timer
            ' stops for good after one successful report.
            Dim my_Timer As Boolean = True

            ' The attempt count is shared by both branches. With 30-second ticks, the update check
            ' gives up after tick 11, and stats are sent on tick 6 or later even when the network
            ' looks down.
            GLB_Timer_CK_count += 1

            If GLB_Timer_CK_onlyStats = True Then

                '--- REFRESH ONLY STATS, NO DOWNLOAD
                If My.Computer.Network.IsAvailable Or GLB_Timer_CK_count > 5 Then

                    my_Timer = False
                    GA_Track_APP()

                    '--- IF DONATION IS ACTIVE IN ANY WAY, PROCESS!
                    If PRG_Freeware = False AndAlso (PRG_Donate_Last_State = "E" Or PRG_Donate_Last_State = "") Then

                        ' The state is saved before Donate_Check so the layout is rebuilt only
                        ' when the check actually changes it.
                        Dim my_Donate As Boolean = PRG_Donate

                        Donate_Check(PRG_Donate_Days)

                        If my_Donate <> PRG_Donate Then Donate_Set()

                    End If

                End If

            Else

                '--- CHECK ONLINE FOR UPDATES, SHOW USER MSG
                If WEB_CheckUpdate(True, Nothing) = True Then

                    '--- PROGRAM IS UPDATED, SO I CAN REPORT STATS
                    GLB_Timer_CK_onlyStats = True

                Else

                    '--- IF IT'S FAILING LONG TIME, LETS GO!
                    If GLB_Timer_CK_count > 10 Then GLB_Timer_CK_onlyStats = True

                End If

            End If

            ' False only after a stats report, which ends this timer; in every other case it ticks
            ' again in 30 seconds.
            Timer_Update.Enabled = my_Timer

        Catch ex As Exception

            GA_Report_ERR("Timer_Update_Tick_" & ex.Message)
            Update_LOG("ERROR [Timer_Update_Tick] [" & ex.Message & "]", False, "", False)

        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Timer_Close_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Close.Tick

        Try

            ' Setting PRG_Exit before Application.Exit marks the exit as deliberate; any exception
            ' during the exit is ignored.
            PRG_Exit = True
            Application.Exit()

        Catch ex As Exception

        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub setFormLocation(Optional ByVal my_Hide As Boolean = False)

        ' Both saved coordinates are read up front, but only the visible branch uses them.
        Dim wLeft As String = Config_Read("positionX", "", False)
        Dim wTop As String = Config_Read("positionY", "", False)

        ' With my_Hide True the panel goes to the tray and the stats window closes; otherwise it
        ' is shown and placed on screen. Either way the choice is saved under "minimizedTray", so
        ' the next start and each rescan restore it.
        If my_Hide Then

            '--- NOT VISIBLE
            TSM_Hide.Checked = True
            Me.Visible = False
            FRM_Visible = False

            'CLOSE THE STATS WINDOW
            If Form_Stats.Visible = True Then Form_Stats.Close()

            'SAVE THE CHOICE on CONFIG, AND HIDE TASK TO BUTTON BAR
            Config_Save("minimizedTray", "Y", "", False, False)
            Call Hide_Form(Me)

        Else

            '--- VISIBLE
            TSM_Hide.Checked = False
            Me.Visible = True
            FRM_Visible = True
            Config_Save("minimizedTray", "N", "", False, False)

            '--- LOCATION
            If wLeft = "" Or wTop = "" Then
                Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 100, 2)
            Else
                ' Convert.ToInt16 throws on a saved value that is not a whole number in the Int16
                ' range, and the exception goes back to the caller.
                Me.Location = New Point(Convert.ToInt16(wLeft), Convert.ToInt16(wTop))
            End If

            'CHECK IF IT'S OUTSIDE THE VISIBLE SCREEN AND CORRECT IT (IT SHOULD NOT HAPPEN, BUT WITH MULTIPLE SCREENS MAY HAPPEN!)
            If Screen.AllScreens.Length = 1 Then
                If Me.Location.X + Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 1, Me.Location.Y)
                If Me.Location.Y + Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then Me.Location = New Point(Me.Location.X, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
            End If

            'UPDATE THE STATS WINDOWN (MAYBE IS OPEN IN OTHER POINT)
            If Form_Stats.Visible = True Then Form_Stats.Location = New Point(Me.Location.X, Me.Location.Y + Me.Size.Height + 2)

        End If

    End Sub
    
    '-------------------------------------------------------------------------------------------
    Private Function initDrives(Optional ByVal my_ForceScan As Boolean = False) As Boolean

        ' Raised before the count check, so the flag is also set while the no-change path below
        ' runs.
        HDD_Rescan = True

        Dim dp As System.IO.DriveInfo
        Dim cp() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives
        Dim my_ERR As String = ""

        ' A rebuild happens only when the number of drives from GetDrives changes or the caller
        ' forces it. Swapping one drive for another keeps the count the same and so needs a forced
        ' call (Load, Donate_Set, the Rescan menu).
        If cp.Length <> HDD_RescanLenght Or my_ForceScan Then

            HDD_RescanLenght = cp.Length

            Dim dLeft As Integer
            Dim dTop As Integer
            Dim mycount As Integer
            Dim myLastDrv As String = ""
            Dim myHDDLeft As Integer
            Dim myHDDLine As Integer

            Try

                ' Teardown of the previous rows: each control loses the handlers initDrives
                ' attached and is then disposed, along with the two counters and any menu item.
                ' Without RemoveHandler, repeated rescans would leave the old controls tied to
                ' this form's handlers.
                If PRV_PCounter IsNot Nothing Then

                    If PRV_PCounter.Length > 0 Then

                        For Each my_str As str_Counter In PRV_PCounter

                            If my_str.pStats IsNot Nothing Then
                                RemoveHandler my_str.pStats.MouseClick, AddressOf PB_Stats_Click
                                my_str.pStats.Dispose()
                                my_str.pStats = Nothing
                            End If

                            If my_str.pLabelD IsNot Nothing Then
                                RemoveHandler my_str.pLabelD.MouseDown, AddressOf Form_Main_MouseDown
                                RemoveHandler my_str.pLabelD.MouseUp, AddressOf Form_Main_MouseUp
                                my_str.pLabelD.Dispose()
                                my_str.pLabelD = Nothing
                            End If

                            If my_str.pLabelR IsNot Nothing Then
                                RemoveHandler my_str.pLabelR.MouseDown, AddressOf Form_Main_MouseDown
                                RemoveHandler my_str.pLabelR.MouseUp, AddressOf Form_Main_MouseUp
                                my_str.pLabelR.Dispose()
                                my_str.pLabelR = Nothing
                            End If

                            If my_str.pLabelW IsNot Nothing Then
                                RemoveHandler my_str.pLabelW.MouseDown, AddressOf Form_Main_MouseDown
                                RemoveHandler my_str.pLabelW.MouseUp, AddressOf Form_Main_MouseUp
                                my_str.pLabelW.Dispose()
                                my_str.pLabelW = Nothing
                            End If

                            If my_str.pImageR IsNot Nothing Then
                                RemoveHandler my_str.pImageR.MouseDown, AddressOf Form_Main_MouseDown
                                RemoveHandler my_str.pImageR.MouseUp, AddressOf Form_Main_MouseUp
                                my_str.pImageR.Dispose()
                                my_str.pImageR = Nothing
                            End If

                            If my_str.pImageW IsNot Nothing Then
                                RemoveHandler my_str.pImageW.MouseDown, AddressOf Form_Main_MouseDown
                                RemoveHandler my_str.pImageW.MouseUp, AddressOf Form_Main_MouseUp
                                my_str.pImageW.Dispose()
                                my_str.pImageW = Nothing
                            End If

                            If my_str.pLabelLine IsNot Nothing Then
                                RemoveHandler my_str.pLabelLine.MouseDown, AddressOf Form_Main_MouseDown
                                RemoveHandler my_str.pLabelLine.MouseUp, AddressOf Form_Main_MouseUp
                                my_str.pLabelLine.Dispose()
                                my_str.pLabelLine = Nothing
                            End If

                            If my_str.pCounterR IsNot Nothing Then my_str.pCounterR.Dispose()
                            If my_str.pCounterW IsNot Nothing Then my_str.pCounterW.Dispose()

                            If my_str.pTSMenu IsNot Nothing Then
                                my_str.pTSMenu.Dispose()
                                my_str.pTSMenu = Nothing
                            End If

                        Next

                    End If

                End If

            Catch ex As Exception

                ' A failure while tearing down is only shown to the user, and the rebuild
                ' continues.
                my_MsgBox("[ERROR] initDrives() " & ex.Message, MessageBoxIcon.Hand, False)
                
            End Try

            ' PRG_Donate True hides the donate strip, so rows start at the top (dTop = 0).
            ' Otherwise the strip sits at the top-left and every row is pushed down by the
            ' picture's height plus 1.
            If PRG_Donate = True Then

                Me.PB_PayPal.Visible = False
                Me.Label_Donate.Visible = False

                dLeft = 0
                dTop = 0
                
            Else

                Me.PB_PayPal.Visible = True
                Me.PB_PayPal.Location = New Point(0, 0)
                Me.Label_Donate.Visible = True
                Me.Label_Donate.Location = New Point(Me.PB_PayPal.Width + 2, 2)

                dLeft = Me.PB_PayPal.Width + 2
                dTop = Me.PB_PayPal.Height + 1
                
            End If


            '------------
            ReDim PRV_PCounter(0)

            mycount = 0
            myHDDLine = 0
            ' Rows are laid out 16 px apart, and all controls except the stats icon are offset 18
            ' px from the left edge.
            myHDDLeft = 18

            For Each dp In cp

                'check if it's fixed and ready
                If Microsoft.VisualBasic.Left(dp.Name.ToUpper, 1) <> "A" And (dp.DriveType = IO.DriveType.Fixed And dp.IsReady = True) Then

                    Try

                        Dim mcounterR As New System.Diagnostics.PerformanceCounter
                        mcounterR.CategoryName = "LogicalDisk"
                        mcounterR.CounterName = "Disk Read Bytes/sec"
                        mcounterR.ReadOnly = True
                        ' The instance name is the first two characters of the root, so "C:\"
                        ' becomes "C:".
                        mcounterR.InstanceName = Microsoft.VisualBasic.Left(dp.Name, 2)

                        Dim mcounterW As New System.Diagnostics.PerformanceCounter
                        mcounterW.CategoryName = "LogicalDisk"
                        mcounterW.CounterName = "Disk Write Bytes/sec"
                        mcounterW.ReadOnly = True
                        mcounterW.InstanceName = Microsoft.VisualBasic.Left(dp.Name, 2)

                        ' Reading RawValue on throwaway counters probes the counter category
                        ' before anything is stored. If it throws, control jumps to the Catch
                        ' before ReDim Preserve, so the drive gets no entry and only its error
                        ' text is kept.
                        Dim t1 As Long = mcounterR.RawValue()
                        Dim t2 As Long = mcounterW.RawValue()
                        mcounterR.Dispose()
                        mcounterW.Dispose()

                        ' Grows the array to index mycount while keeping the entries built so far;
                        ' mycount only advances after a row is fully built.
                        ReDim Preserve PRV_PCounter(mycount)

                        With PRV_PCounter(mycount)

                            ' pDisk and every control Tag hold the two-character instance name,
                            ' which PB_Stats_Click uses to match a clicked row to its entry.
                            Dim my_LeftChar As String = Microsoft.VisualBasic.Left(dp.Name, 1).ToUpper
                            Dim my_Left2Char As String = Microsoft.VisualBasic.Left(dp.Name, 2).ToUpper

                            .pDisk = my_Left2Char
                            .pDiskLabel = dp.VolumeLabel
                            .pCounterR = New System.Diagnostics.PerformanceCounter
                            .pCounterR.CategoryName = "LogicalDisk"
                            .pCounterR.CounterName = "Disk Read Bytes/sec"
                            .pCounterR.ReadOnly = True
                            .pCounterR.InstanceName = my_Left2Char

                            .pCounterW = New System.Diagnostics.PerformanceCounter
                            .pCounterW.CategoryName = "LogicalDisk"
                            .pCounterW.CounterName = "Disk Write Bytes/sec"
                            .pCounterW.ReadOnly = True
                            .pCounterW.InstanceName = my_Left2Char

                            .pLabelD = New Label
                            .pLabelD.BackColor = System.Drawing.Color.Transparent
                            .pLabelD.ForeColor = System.Drawing.Color.White
                            ' Each row sits at y = line * 16 + 2 + dTop; the third drive with no
                            ' donate strip lands at 2 * 16 + 2 = 34. The picture boxes use + 1 so
                            ' the 16 px icons line up with the 14 px labels.
                            .pLabelD.Location = New System.Drawing.Point(myHDDLeft + 2, (myHDDLine * 16) + 2 + dTop)
                            .pLabelD.Name = "Label_HDD_D" & mycount
                            .pLabelD.AutoSize = False
                            .pLabelD.Size = New System.Drawing.Size(14, 14)
                            .pLabelD.Text = my_LeftChar
                            .pLabelD.TextAlign = ContentAlignment.MiddleLeft
                            .pLabelD.ContextMenuStrip = Me.CMS_HDD
                            .pLabelD.Tag = my_Left2Char
                            ' Every row control gets the form's MouseDown/MouseUp handlers, so the
                            ' panel can be dragged from any point on a row.
                            AddHandler .pLabelD.MouseDown, AddressOf Form_Main_MouseDown
                            AddHandler .pLabelD.MouseUp, AddressOf Form_Main_MouseUp

                            .pStats = New PictureBox
                            .pStats.BackColor = System.Drawing.Color.Transparent
                            .pStats.Location = New System.Drawing.Point(2, (myHDDLine * 16) + 2 + dTop)
                            .pStats.Name = "PictureBox_Stats" & mycount
                            .pStats.Size = New System.Drawing.Size(16, 16)
                            .pStats.Image = Me.PB_Stats.Image
                            .pStats.Cursor = Cursors.Hand
                            .pStats.ContextMenuStrip = Me.CMS_HDD
                            .pStats.Tag = my_Left2Char
                            .pStats.BringToFront()
                            ' The stats icon gets a click handler rather than drag handlers, and
                            ' clicking it opens the stats window for this row's drive.
                            AddHandler .pStats.MouseClick, AddressOf PB_Stats_Click

                            .pImageR = New PictureBox
                            .pImageR.BackColor = System.Drawing.Color.Transparent
                            .pImageR.Location = New System.Drawing.Point(myHDDLeft + 20, (myHDDLine * 16) + 1 + dTop)
                            .pImageR.Name = "PictureBox_HDD_R" & mycount
                            .pImageR.Size = New System.Drawing.Size(16, 16)
                            .pImageR.Image = HDD_IconsBMP(1)
                            .pImageR.ContextMenuStrip = Me.CMS_HDD
                            .pImageR.Tag = my_Left2Char
                            .pImageR.BringToFront()
                            AddHandler .pImageR.MouseDown, AddressOf Form_Main_MouseDown
                            AddHandler .pImageR.MouseUp, AddressOf Form_Main_MouseUp

                            .pLabelR = New Label
                            .pLabelR.BackColor = System.Drawing.Color.Transparent
                            .pLabelR.ForeColor = System.Drawing.Color.White
                            .pLabelR.Location = New System.Drawing.Point(myHDDLeft + 40, (myHDDLine * 16) + 2 + dTop)
                            .pLabelR.Name = "Label_HDD_R" & mycount
                            .pLabelR.AutoSize = False
                            .pLabelR.Size = New System.Drawing.Size(74, 14)
                            .pLabelR.Text = "---.--- kb/s"
                            .pLabelR.TextAlign = ContentAlignment.MiddleRight
                            .pLabelR.ContextMenuStrip = Me.CMS_HDD
                            .pLabelR.Tag = my_Left2Char
                            AddHandler .pLabelR.MouseDown, AddressOf Form_Main_MouseDown
                            AddHandler .pLabelR.MouseUp, AddressOf Form_Main_MouseUp

                            .pLabelLine = New Label
                            .pLabelLine.BackColor = System.Drawing.Color.White
                            .pLabelLine.ForeColor = System.Drawing.Color.White
                            .pLabelLine.Location = New System.Drawing.Point(myHDDLeft + 114, (myHDDLine * 16) + 2 + dTop)
                            .pLabelLine.Name = "Label_Line_" & mycount
                            .pLabelLine.AutoSize = False
                            .pLabelLine.Size = New System.Drawing.Size(1, 14)
                            .pLabelLine.Text = ""
                            .pLabelLine.TextAlign = ContentAlignment.MiddleCenter
                            .pLabelLine.ContextMenuStrip = Me.CMS_HDD
                            AddHandler .pLabelLine.MouseDown, AddressOf Form_Main_MouseDown
                            AddHandler .pLabelLine.MouseUp, AddressOf Form_Main_MouseUp

                            .pImageW = New PictureBox
                            .pImageW.BackColor = System.Drawing.Color.Transparent
                            .pImageW.Location = New System.Drawing.Point(myHDDLeft + 119, (myHDDLine * 16) + 1 + dTop)
                            .pImageW.Name = "PictureBox_HDD_W" & mycount
                            .pImageW.Size = New System.Drawing.Size(16, 16)
                            .pImageW.Image = HDD_IconsBMP(2)
                            .pImageW.ContextMenuStrip = Me.CMS_HDD
                            .pImageW.Tag = my_Left2Char
                            .pImageW.BringToFront()
                            AddHandler .pImageW.MouseDown, AddressOf Form_Main_MouseDown
                            AddHandler .pImageW.MouseUp, AddressOf Form_Main_MouseUp

                            .pLabelW = New Label
                            .pLabelW.BackColor = System.Drawing.Color.Transparent
                            .pLabelW.ForeColor = System.Drawing.Color.White
                            .pLabelW.Location = New System.Drawing.Point(myHDDLeft + 139, (myHDDLine * 16) + 2 + dTop)
                            .pLabelW.Name = "Label_HDD_W" & mycount
                            .pLabelW.AutoSize = False
                            .pLabelW.Size = New System.Drawing.Size(74, 14)
                            .pLabelW.Text = "---.--- kb/s"
                            .pLabelW.TextAlign = ContentAlignment.MiddleRight
                            .pLabelW.ContextMenuStrip = Me.CMS_HDD
                            .pLabelW.Tag = my_Left2Char
                            AddHandler .pLabelW.MouseDown, AddressOf Form_Main_MouseDown
                            AddHandler .pLabelW.MouseUp, AddressOf Form_Main_MouseUp

                            Me.Controls.Add(.pStats)
                            Me.Controls.Add(.pLabelD)
                            Me.Controls.Add(.pImageR)
                            Me.Controls.Add(.pLabelR)
                            Me.Controls.Add(.pLabelLine)
                            Me.Controls.Add(.pImageW)
                            Me.Controls.Add(.pLabelW)

                            ' The form is resized after each row, so it ends just tall enough for
                            ' all rows: three drives with no strip give a height of 3 * 17 = 51 at
                            ' the fixed width of 235.
                            Me.MaximumSize = New System.Drawing.Point(235, ((myHDDLine + 1) * 17) + dTop)
                            Me.Size = Me.MaximumSize

                        End With

                        myHDDLine = myHDDLine + 1
                        mycount = mycount + 1

                    Catch ex As Exception

                        ' Errors are collected across drives, so the no-drive report below can
                        ' show each one.
                        my_ERR = my_ERR & "ERROR [initDrives(" & my_ForceScan & ")] [" & dp.Name.ToUpper & "] " & ex.Message & vbNewLine

                    End Try

                End If

            Next

            ' No usable drive: the joined error text is reported and logged, then matched against
            ' known counter exception messages to choose which help to offer.
            If mycount = 0 Then
                
                '---------------------------------------------------
                'NO DRIVE ERROR
                GA_Report_ERR("initDrives [" & my_ERR & "]")
                Update_LOG(my_ERR, False, "", False)


                ' This message text points to a damaged counter registry and is checked first;
                ' "category does not exist" points to counters being turned off.
                If InStr(my_ERR.ToUpper, "INPUT STRING WAS NOT IN A CORRECT FORMAT") > 0 Then

                    If my_MsgBox("No drives found! Your Windows Performance Counter is corrupt." & vbNewLine & vbNewLine & _
                          "Read this to fix your problem: http://support.microsoft.com/kb/300956" & vbNewLine & vbNewLine & _
                          "Press OK to open the Microsoft KB page.", MessageBoxIcon.Exclamation, True) = DialogResult.OK Then

                        Process.Start("http://support.microsoft.com/kb/300956")

                    End If


                ElseIf InStr(my_ERR.ToUpper, "CATEGORY DOES NOT EXIST") > 0 Then

                    If my_MsgBox("No drives found! Your Windows Performance Counter is disabled." & vbNewLine & vbNewLine & _
                          "Read this to fix your problem: http://technet.microsoft.com/en-us/library/cc784382%28WS.10%29.aspx" & vbNewLine & vbNewLine & _
                          "Press OK to open the Microsoft Technet page.", MessageBoxIcon.Exclamation, True) = DialogResult.OK Then

                        Process.Start("http://technet.microsoft.com/en-us/library/cc784382%28WS.10%29.aspx")

                    End If

                Else

                    my_MsgBox("No drives found! Possible errors:" & vbNewLine & vbNewLine & my_ERR, MessageBoxIcon.Exclamation, False)

                    If my_MsgBox("You can try to fix these errors by following these tips:" & vbNewLine & vbNewLine & _
                          "http://support.microsoft.com/kb/300956" & vbNewLine & vbNewLine & _
                          "http://technet.microsoft.com/en-us/library/cc784382%28WS.10%29.aspx" & vbNewLine & vbNewLine & _
                          "Press OK to open the Microsoft KB pages.", MessageBoxIcon.Exclamation, True) = DialogResult.OK Then

                        Process.Start("http://support.microsoft.com/kb/300956")
                        Process.Start("http://technet.microsoft.com/en-us/library/cc784382%28WS.10%29.aspx")

                    End If

                End If

                my_MsgBox("The application will close. Please fix this error and execute again the software.", MessageBoxIcon.Asterisk, False)
                ' Returns without clearing HDD_Rescan, so sampling stays off; every shown caller
                ' then exits the application.
                Return False

            Else

                'SHOW OR NOT
                If Config_Read("minimizedTray", "", False) = "Y" Then
                    setFormLocation(True)
                Else
                    setFormLocation(False)
                End If

            End If

        End If

        HDD_Rescan = False
        Return True

    End Function

    '-------------------------------------------------------------------------------------------
    Private Sub Form_Main_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' With the position locked, the drag never starts. MouseUp still saves the current
        ' location, which is then unchanged.
        If Config_Read("lockPosition", "", False) = "Y" Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Example: form at (100, 50) and cursor at (130, 60) gives an offset of (30, 10).
            PRV_DeltaX = System.Windows.Forms.Cursor.Position.X - Me.Location.X
            PRV_DeltaY = System.Windows.Forms.Cursor.Position.Y - Me.Location.Y
            ' The drag is driven by polling Cursor.Position on Timer_POS ticks, not by MouseMove
            ' events.
            Timer_POS.Enabled = True
        End If
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Form_Main_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The position is saved on each left-button release, so setFormLocation restores it on
            ' the next start.
            Timer_POS.Enabled = False
            Config_Save("positionX", Me.Location.X.ToString, "", False, False)
            Config_Save("positionY", Me.Location.Y.ToString, "", False, False)
        End If
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Timer_POS_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_POS.Tick

        ' Continuing the example, a cursor at (400, 300) places the form at (370, 290).
        Dim dx As Integer = System.Windows.Forms.Cursor.Position.X - PRV_DeltaX
        Dim dy As Integer = System.Windows.Forms.Cursor.Position.Y - PRV_DeltaY

        ' On a single monitor the form is kept fully inside the working area on all four sides.
        ' With more monitors, no limit is applied.
        If SystemInformation.MonitorCount = 1 Then
            'only one monitor, check limits of the screen
            If dx < 0 Then
                dx = 0
            ElseIf dx + Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
                dx = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
            End If

            If dy < 0 Then
                dy = 0
            ElseIf dy + Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then
                dy = Screen.PrimaryScreen.WorkingArea.Height - Me.Height
            End If
        End If

        Me.Location = New Point(dx, dy)

        If Form_Stats.Visible = True Then Form_Stats.Location = New Point(Me.Location.X, Me.Location.Y + Me.Size.Height + 2)

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Timer_SPEED_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_SPEED.Tick

        ' Samples are skipped while initDrives has the rows torn down.
        If HDD_Rescan = True Then Exit Sub

        ' The timer stops itself during sampling and is re-armed at the end, so a slow counter
        ' read never overlaps the next tick.
        Timer_SPEED.Enabled = False

        Try

            Dim perfvalue As Single
            Dim perfWvalue As Single

            ' Walks every entry, including the empty placeholder left when no drive was found,
            ' which the null check skips.
            For icount As Integer = 0 To PRV_PCounter.Length - 1

                If PRV_PCounter(icount).pCounterR IsNot Nothing Then

                    ' A counter that throws counts as idle, so no other drive's sample is reused.
                    perfvalue = 0
                    perfWvalue = 0

                    Try

                        perfvalue = PRV_PCounter(icount).pCounterR.NextValue
                        perfWvalue = PRV_PCounter(icount).pCounterW.NextValue

                        ' An idle direction shows the grey arrow, and any activity shows the
                        ' coloured one.
                        If perfvalue = 0 Then
                            PRV_PCounter(icount).pImageR.Image = Me.PB_Arrow_Left_BW.Image
                        Else
                            PRV_PCounter(icount).pImageR.Image = Me.PB_Arrow_Left.Image
                        End If

                        If perfWvalue = 0 Then
                            PRV_PCounter(icount).pImageW.Image = Me.PB_Arrow_Right_BW.Image
                        Else
                            PRV_PCounter(icount).pImageW.Image = Me.PB_Arrow_Right.Image
                        End If

                        ' Counters give bytes per second, shown in whole KB: 2,097,152 bytes/s
                        ' shows as "2,048 KB/s" with thousands grouping.
                        PRV_PCounter(icount).pLabelR.Text = FormatNumber(perfvalue / 1024, 0) & " KB/s"
                        PRV_PCounter(icount).pLabelW.Text = FormatNumber(perfWvalue / 1024, 0) & " KB/s"

                    Catch ex As Exception

                    End Try

                    Try

                        ' Only non-zero samples count, so idle time does not pull the average
                        ' down. The total is kept in KB while the maximum is kept in raw bytes:
                        ' samples of 2048 and 4096 bytes give a total of 6 KB, a count of 2 and an
                        ' average of 3 KB/s.
                        If perfvalue > 0 Then


                            PRV_PCounter(icount).sR_AverageCount += 1
                            PRV_PCounter(icount).sR_AverageTotal += perfvalue / 1024
                            PRV_PCounter(icount).sR_AverageSpeed = PRV_PCounter(icount).sR_AverageTotal / PRV_PCounter(icount).sR_AverageCount

                            If perfvalue > PRV_PCounter(icount).sR_MaxSpeed Then
                                PRV_PCounter(icount).sR_MaxSpeed = perfvalue
                            End If

                        End If


                        ' The stats window is refreshed only for the drive it shows, and only on
                        ' activity or while HDD_StatForceRefresh is set.
                        If Form_Stats.Visible = True And
                           HDD_StatDrive = PRV_PCounter(icount).pCounterR.InstanceName And
                           (perfvalue > 0 Or HDD_StatForceRefresh = True) Then


                            ' The maximum is stored in bytes, so it is divided by 1024 here; the
                            ' average is already in KB.
                            Form_Stats.Label_R_SpeedMax.Text = FormatNumber(PRV_PCounter(icount).sR_MaxSpeed / 1024, 0) & " KB/s"
                            Form_Stats.Label_R_SpeedAverage.Text = FormatNumber(PRV_PCounter(icount).sR_AverageSpeed, 0) & " KB/s"
                            ' The Tag holds the same average in MB/s with one decimal: 3072 KB/s
                            ' gives 3.0.
                            Form_Stats.Label_R_SpeedAverage.Tag = FormatNumber(PRV_PCounter(icount).sR_AverageSpeed / 1024, 1) & " MB/s"

                        End If

                    Catch ex As Exception

                        ' On a stats error, the matching window labels show an error marker;
                        ' failures in this fallback are ignored.
                        Try
                            If Form_Stats.Visible = True And
                               HDD_StatDrive = PRV_PCounter(icount).pCounterR.InstanceName Then

                                Form_Stats.Label_R_SpeedMax.Text = "-ERROR- KB/s"
                                Form_Stats.Label_R_SpeedAverage.Text = "-ERROR- KB/s"

                            End If
                        Catch exx As Exception
                        End Try

                    End Try


                    Try

                        ' The write side keeps the same rules as the read side: only non-zero
                        ' samples count, the total is in KB and the maximum is in bytes.
                        If perfWvalue > 0 Then

                            PRV_PCounter(icount).sW_AverageCount += 1
                            PRV_PCounter(icount).sW_AverageTotal += perfWvalue / 1024
                            PRV_PCounter(icount).sW_AverageSpeed = PRV_PCounter(icount).sW_AverageTotal / PRV_PCounter(icount).sW_AverageCount

                            If perfWvalue > PRV_PCounter(icount).sW_MaxSpeed Then
                                PRV_PCounter(icount).sW_MaxSpeed = perfWvalue
                            End If

                        End If

                        If Form_Stats.Visible = True And
                           HDD_StatDrive = PRV_PCounter(icount).pCounterW.InstanceName And
                           (perfWvalue > 0 Or HDD_StatForceRefresh = True) Then

                            Form_Stats.Label_W_SpeedMax.Text = FormatNumber(PRV_PCounter(icount).sW_MaxSpeed / 1024, 0) & " KB/s"
                            Form_Stats.Label_W_SpeedAverage.Text = FormatNumber(PRV_PCounter(icount).sW_AverageSpeed, 0) & " KB/s"
                            Form_Stats.Label_W_SpeedAverage.Tag = FormatNumber(PRV_PCounter(icount).sW_AverageSpeed / 1024, 1) & " MB/s"

                        End If

                    Catch ex As Exception

                        Try
                            If Form_Stats.Visible = True And
                               HDD_StatDrive = PRV_PCounter(icount).pCounterW.InstanceName Then

                                Form_Stats.Label_W_SpeedMax.Text = "-ERROR- KB/s"
                                Form_Stats.Label_W_SpeedAverage.Text = "-ERROR- KB/s"

                            End If
                        Catch exx As Exception
                        End Try

                    End Try

                End If

            Next

            ' The forced refresh is cleared only after every drive has had one chance to repaint
            ' the stats window.
            HDD_StatForceRefresh = False

        Catch ex As Exception

        End Try

        ' Re-armed even after an exception, so sampling continues on the next tick.
        Timer_SPEED.Enabled = True

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Exit.Click

        PRG_Exit = True
        Application.Exit()
    
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Lock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Lock.Click

        ' Toggles the saved "lockPosition" value that Form_Main_MouseDown checks before starting a
        ' drag.
        If TSM_Lock.Checked = True Then
            Config_Save("lockPosition", "N", "", False, False)
            TSM_Lock.Checked = False
        Else
            Config_Save("lockPosition", "Y", "", False, False)
            TSM_Lock.Checked = True
        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_About.Click

        Form_About.Show()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Donate.Click, _
                                                                                                    PB_PayPal.Click, _
                                                                                                    Label_Donate.Click

        Form_Donate.Show()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Autostart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Autostart.Click

        AutoStartup_AddRemove(TSM_Autostart)

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Hide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Hide.Click

        ' Toggles tray and screen; setFormLocation updates FRM_Visible and the saved choice.
        If FRM_Visible Then
            setFormLocation(True)
        Else
            setFormLocation(False)
        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub NotifyIcon_HDD_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon_HDD.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click on the tray icon behaves like the Hide menu item; the right button is
            ' left free.
            TSM_Hide_Click(Nothing, Nothing)
        End If
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Update.Click

        WEB_CheckUpdate(False, NotifyIcon_HDD)

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Timer_Rescan_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Rescan.Tick

        ' The timer pauses during the check. Without a forced scan, initDrives rebuilds only when
        ' the drive count has changed.
        Timer_Rescan.Enabled = False

        If initDrives() = False Then Application.Exit()

        Timer_Rescan.Enabled = True

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Refresh_HDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Refresh_Fast.Click, _
                                                                                                          TSM_Refresh_Normal.Click, _
                                                                                                          TSM_Refresh_Slow.Click

        ' All three items are cleared before the clicked one is checked, so exactly one stays
        ' checked.
        TSM_Refresh_Fast.Checked = False
        TSM_Refresh_Normal.Checked = False
        TSM_Refresh_Slow.Checked = False
        sender.checked = True

        ' The clicked item is reached late-bound, and its Tag must be a numeric string: it is
        ' saved as-is for Form_Main_Load's Select Case and parsed here as the interval in
        ' milliseconds.
        Config_Save("refreshHDD", sender.tag, "", False, False)

        Timer_SPEED.Interval = Convert.ToInt32(sender.tag)

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub PB_Stats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Stats.Click

        ' The clicked control's Tag carries the drive's instance name, and Timer_SPEED_Tick
        ' compares it with each counter's InstanceName.
        HDD_StatDrive = sender.tag

        Form_Stats.Show()
        ' The window is placed 2 px below the main form, the same spot that dragging and
        ' setFormLocation keep it in.
        Form_Stats.Location = New Point(Me.Location.X, Me.Location.Y + Me.Size.Height + 2)

        For Each my_str As str_Counter In PRV_PCounter

            ' Only the first real entry with the matching drive fills the labels, and the
            ' placeholder entry with no counter is skipped.
            If my_str.pCounterR IsNot Nothing AndAlso my_str.pDisk = HDD_StatDrive Then

                Form_Stats.Label_Drive.Text = "Drive: " & Microsoft.VisualBasic.Left(HDD_StatDrive, 1) & " [" & my_str.pDiskLabel & "]"

                ' Maximums are stored in bytes and divided by 1024, while averages are already in
                ' KB.
                Form_Stats.Label_R_SpeedMax.Text = FormatNumber(my_str.sR_MaxSpeed / 1024, 0) & " KB/s"
                Form_Stats.Label_R_SpeedAverage.Text = FormatNumber(my_str.sR_AverageSpeed, 0) & " KB/s"

                Form_Stats.Label_W_SpeedMax.Text = FormatNumber(my_str.sW_MaxSpeed / 1024, 0) & " KB/s"
                Form_Stats.Label_W_SpeedAverage.Text = FormatNumber(my_str.sW_AverageSpeed, 0) & " KB/s"

                Exit For

            End If

        Next

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub TSM_Rescan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Rescan.Click

        ' A forced rebuild, so drives are reread even when the count has not changed; the
        ' application exits if none is left.
        If initDrives(True) = False Then Application.Exit()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Timer_SystrayRecreate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_SystrayRecreate.Tick

        Timer_SystrayRecreate.Enabled = False

        ' The icon is hidden, paused for one second and shown again. The timer re-arms only while
        ' the count, after incrementing, is below 2, so starting from 0 this runs twice.
        MHD_SysTray_Recreate += 1

        Me.NotifyIcon_HDD.Visible = False
        my_Pause(1)
        
        Me.NotifyIcon_HDD.Visible = True

        If MHD_SysTray_Recreate < 2 Then Timer_SystrayRecreate.Enabled = True

    End Sub


End Class
