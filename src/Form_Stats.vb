' Shows read and write speed figures for one drive, runs a timed disk speed test, and can save a
' screenshot of the window as a PNG. The test handler moves labels into a compact layout and
' shortens Form_Main's speed timer. It then starts HDD_SpeedTest on a worker thread and polls the
' shared HDD_SpeedTest_Type and HDD_SpeedTest_Status fields until the type leaves the known
' phases. Afterwards it restores the timer and layout. Both counters are reset through
' Reset_StatsCounter with "R" or "W".
Imports System.Drawing.Graphics
Imports System.Drawing.Imaging
Imports System.Diagnostics.Process

Public Class Form_Stats

    Private Sub Form_Stats_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label_R_SpeedMax.Text = "0 KB/S"
        Label_R_SpeedAverage.Text = "0 KB/S"
        Label_W_SpeedMax.Text = "0 KB/S"
        Label_W_SpeedAverage.Text = "0 KB/S"
        ' A Top of -1 places the window one pixel above the top edge of the screen.
        Me.Top = -1
        Me.WindowState = FormWindowState.Normal
        ' Keeps the label's width but forces its height to 3 pixels.
        Label_Line.Size = New Point(Label_Line.Width, 3)
    End Sub

    Private Sub PB_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Close.Click
        Me.Close()
    End Sub

#Region "Reset_R/W"
    Private Sub PB_Reset_RW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Reset_R.Click, PB_Reset_W.Click
        ' Both reset buttons share this handler. Tag is read late-bound, so each button's Tag must
        ' hold the counter letter that Reset_StatsCounter expects.
        Reset_StatsCounter(sender.tag)    ' TIPO (R=READ/W=WRITE)
    End Sub
#End Region

#Region "SPEED test"
    Private Sub Button_SpeedTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_SpeedTest.Click
        Dim FileBuffer_Txt As String = ""

        ' DEBUG (buffer size del file da testare)
        If Config_Read("DEBUG_Buffer") <> "" Then
            Dim FileBuffer As Integer
            ' The setting is in megabytes, so a value of 4 gives 4 * 1024 * 1024 = 4194304 bytes.
            ' Convert.ToInt16 throws on text that is not a number or is above 32767.
            FileBuffer = Convert.ToInt16(Config_Read("DEBUG_Buffer"))
            HDD_SpeedTest_Buffer = FileBuffer * 1024 * 1024
            FileBuffer_Txt = " (buffer size " & FileBuffer & "MB)"
        End If

        Dim HDD_Info As New System.IO.DriveInfo(HDD_StatDrive)
        ' Compares free space against HDD_SpeedTest_Size, so the test stops before anything is
        ' written if the drive has less free space than that.
        If HDD_Info.AvailableFreeSpace < HDD_SpeedTest_Size Then
            MessageBox.Show("Not enough free disk space on drive " & HDD_StatDrive & " !" & vbCrLf & vbCrLf & _
                            "This test need to write 1GB of data.", _
                            PRG_Name, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Button2 (No) is the default, so pressing Enter cancels the test.
        If MessageBox.Show("This test will write 1GB of data on drive " & HDD_StatDrive & FileBuffer_Txt & vbCrLf & vbCrLf & _
                           "For a better statistics please don't use the computer during this test." & vbCrLf & _
                           "Also is recommended to temporarily disable the antivirus." & vbCrLf & vbCrLf & _
                           "Do you want to start the test?", _
                           PRG_Name, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Information, _
                           MessageBoxDefaultButton.Button2 _
                           ) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Nasconde gli elementi grafici che non serivo durante la modalita' test
        PB_Arrow_Left.Visible = False
        PB_Arrow_Right.Visible = False
        Label_DR_SpeedMax.Visible = False
        Label_DW_SpeedMax.Visible = False
        Label_R_SpeedMax.Visible = False
        Label_W_SpeedMax.Visible = False
        PB_Arrow_Left2.Location = New Point(1, 37)
        PB_Arrow_Right2.Location = New Point(1, 77)
        Label_DR_SpeedAverage.Location = New Point(18, 39)
        Label_DW_SpeedAverage.Location = New Point(18, 79)
        Label_R_SpeedAverage.Location = New Point(109, 39)
        Label_W_SpeedAverage.Location = New Point(109, 79)

        ' Avvio test di trasferimento
        HDD_SpeedTest_Status = 0
        HDD_SpeedTest_Type = "W"
        Button_SpeedTest.Enabled = False
        Button_SaveStats.Enabled = False

        ' Imposto il timer al valore minimo ( 100ms )
        Dim Timer_Tmp As Int32
        ' The current interval is saved here and put back after the test.
        Timer_Tmp = Form_Main.Timer_SPEED.Interval
        ' The timer stays off while its interval changes and both counters reset. It is turned
        ' back on only after that, so its first tick during the test counts from zero.
        Form_Main.Timer_SPEED.Enabled = False
        If Config_Read("DEBUG_TestTimer") <> "" Then
            ' The interval is in milliseconds and is limited to the Int16 range.
            Form_Main.Timer_SPEED.Interval = Convert.ToInt16(Config_Read("DEBUG_TestTimer"))
        Else
            Form_Main.Timer_SPEED.Interval = 100
        End If

        Reset_StatsCounter("R")
        Reset_StatsCounter("W")
        Form_Main.Timer_SPEED.Enabled = True     ' attivo il conteggio x il test

        ' Avvio la funzione HDD_SpeedTest in un nuovo thread
        Dim th_diskio_test As New System.Threading.Thread(AddressOf HDD_SpeedTest)
        ' DEBUG (priorita' del processo)
        If Config_Read("DEBUG_TestPriority") = "normal" Then
            th_diskio_test.Priority = System.Threading.ThreadPriority.Normal
        Else
            ' Any value other than "normal", including an empty one, runs the worker at Highest
            ' priority.
            th_diskio_test.Priority = System.Threading.ThreadPriority.Highest
        End If

        th_diskio_test.Start()

        ' Cicla fino a che il test e' in esecuzione
        Do
            If HDD_SpeedTest_Type = "W" Then
                Button_SpeedTest.Text = "Write test in progress: " & HDD_SpeedTest_Status & "%"
            ElseIf HDD_SpeedTest_Type = "R" Then
                Button_SpeedTest.Text = "Read test in progress: " & HDD_SpeedTest_Status & "%"
            ElseIf HDD_SpeedTest_Type = "-" Then
                Button_SpeedTest.Text = "Flushing file buffer..."
            ElseIf HDD_SpeedTest_Type = "I" Then
                Button_SpeedTest.Text = "Creating file buffer..."
            Else
                Exit Do
            End If

            If PRG_Exit = True Then Exit Sub
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop

        ' Ripristino il timer
        Form_Main.Timer_SPEED.Interval = Timer_Tmp
        Button_SpeedTest.Enabled = True
        Button_SaveStats.Enabled = True

        ' Modalita' normale
        Button_SpeedTest.Text = "Test Hard Drive speed"
        ' When the type is "E", the result dialog is skipped. Otherwise the timer pauses so the
        ' averages shown in the dialog and in any screenshot stay fixed.
        If HDD_SpeedTest_Type <> "E" Then
            Form_Main.Timer_SPEED.Enabled = False
            If MessageBox.Show("Test completed!" & vbCrLf & vbCrLf & _
                               "Average read speed " & Label_R_SpeedAverage.Text & " (" & Label_R_SpeedAverage.Tag & ")" & vbCrLf & _
                               vbCrLf & _
                               "Average write speed: " & Label_W_SpeedAverage.Text & " (" & Label_W_SpeedAverage.Tag & ")" & vbCrLf & _
                               vbCrLf & _
                               "Do you want to save this statistic to file?", _
                               PRG_Name, _
                               MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' Passing Nothing is fine because the save handler never reads sender or e.
                Button_SaveStats_Click(Nothing, Nothing)
            End If
            Form_Main.Timer_SPEED.Enabled = True
        End If
        Reset_StatsCounter("R", True)
        Reset_StatsCounter("W", True)

        ' Ricaria la scherma in modalita' non test
        PB_Arrow_Left.Visible = True
        PB_Arrow_Right.Visible = True
        Label_DR_SpeedMax.Visible = True
        Label_DW_SpeedMax.Visible = True
        Label_R_SpeedMax.Visible = True
        Label_W_SpeedMax.Visible = True
        PB_Arrow_Left2.Location = New Point(1, 46)
        PB_Arrow_Right2.Location = New Point(1, 86)
        Label_DR_SpeedAverage.Location = New Point(18, 48)
        Label_DW_SpeedAverage.Location = New Point(18, 88)
        Label_R_SpeedAverage.Location = New Point(109, 48)
        Label_W_SpeedAverage.Location = New Point(109, 88)
    End Sub
#End Region

#Region "Label_URL"
    Private Sub Label_URL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_URL.Click
        ' Start is Process.Start, brought in by the Imports line, so the URL opens with the
        ' system's default handler.
        Start(WEB_Site_URL)
    End Sub
#End Region

#Region "Button_SaveStats"
    Private Sub Button_SaveStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_SaveStats.Click
        Dim Img As New Bitmap(Me.Width, Me.Height)
        Dim g As System.Drawing.Graphics = Graphics.FromImage(Img)

        Try
            ' Copies screen pixels at the form's position, so any window overlapping the form
            ' appears in the image.
            g.CopyFromScreen(Me.Location, New Point(0, 0), New Size(Me.Width, Me.Height))
        Catch ex As Exception
            ' On failure the bitmap is disposed and nothing is saved. The Finally block disposes
            ' the Graphics object on both paths.
            Update_LOG("ERROR [Button_SaveStats_Click.CopyFromScreen()] [" & ex.Message & "]")
            Img.Dispose()
            Exit Sub
        Finally
            g.Dispose()
        End Try

        Try
            ' With HDD_StatDrive "C:\", the prefix becomes "HDD_Test_C_". If the drive string
            ' starts with a separator, that character becomes "_". Get_Unique_Filename then builds
            ' the png name.
            Img.Save(Get_Unique_Filename(DAT_Path & "HDD_Test_" & Strings.Left(HDD_StatDrive, 1).Replace(Path.DirectorySeparatorChar, "_"c) & "_", "png"), ImageFormat.Png)
            MessageBox.Show("Screenshot saved in " & DAT_Path, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Update_LOG("ERROR [Button_SaveStats_Click.Save()] [" & ex.Message & "]")
            Exit Sub
        Finally
            Img.Dispose()
        End Try

    End Sub
#End Region

End Class
