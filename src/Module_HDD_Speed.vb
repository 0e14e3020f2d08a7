Imports Microsoft.Win32
Imports System.IO

Module Module_HDD_Speed

    '+----------------------------------------------------------------------------+
    '| PROGRAM GLOBAL VARS                                                        |
    '+----------------------------------------------------------------------------+
    Public CFG_PwdBytes() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    Public PRG_Name As String = "My HDD Speed"
    Public PRG_Version As String = "2.30"
    Public PRG_Title As String = ""
    Public PRG_PayPal_Logo As Boolean = True

    Public PRG_Donate_Days As Integer = 1
    Public PRG_Donate_WEBHTML As String = ""
    Public PRG_Sponsor_WEBHTML As String = ""
    Public PRG_Freeware As Boolean = False

    Public PRG_APIKEY As String = ""
    Public PRG_KEY_DataFile As String = "myhddspeed.txt"
    Public PRG_KEY_Version As String = "#myhddspeed.ver:|#"
    Public PRG_KEY_MD5 As String = "#myhddspeed.md5_" 'MD5 Version
    Public PRG_KEY_UPD_URL As String = "#myhddspeed.upd:|#" 'update URL
    Public PRG_KEY_UPD_DAT As String = "#myhddspeed.upd.dat:|#" 'update data
    Public PRG_KEY_UPD_MD5 As String = "#myhddspeed.upd.md5:|#" 'update MD5
    Public PRG_KEY_UPD_NEW As String = "#myhddspeed.upd.new:|#" 'update new released version
    Public PRG_KEY_WebName As String = "myhddspeed"

    Public GA_ID As String = "UA-XXXXXXXX-X" 'GA ID

    Public GA_Domain As String = "fennomex.example" 'GA Domain
    Public GA_Active_Threads As Integer = 0 'GA Active Threads
    Public GA_Max_Threads As Integer = 20 'GA Max Threads

    Public MHD_SysTray_Recreate As Integer = 0

    Public PRG_Exit As Boolean = False 'The program is closing: loops and threads stop
    Public PRG_Loading As Boolean = True 'True until Form_Main_Load ends well
    Public PRG_Donate As Boolean = False 'A confirmed donation hides the donate strip
    Public PRG_Donate_Last_State As String = "" 'Last registration check: ""=never asked, E=site not reached, N=no, Y=yes

    Public DAT_Path As String = "" 'Data folder (config, log, screenshots), ends with the path separator
    Public DAT_Command As Boolean = False 'Started with command-line arguments
    Public DAT_Autostart As Boolean = False 'Started by the autostart entry
    Public DAT_Autostart_Arg As String = "-autostart" 'The argument the autostart entry passes

    Public GLB_Timer_CK_count As Integer = 0 'Timer_Update ticks counted
    Public GLB_Timer_CK_onlyStats As Boolean = False 'Timer_Update only reports stats

    Public WEB_Site_URL As String = "http://www.toolsite.example/"

    '+----------------------------------------------------------------------------+
    '| PROGRAM GLOBAL OTHER VARS                                                  |
    '+----------------------------------------------------------------------------+

    Public DAT_Icons As String = "Icons by Jane Doe - http://icons-artist.example"
    Public DAT_Icons_URL As String = "http://icons-artist.example"
    Public DAT_Icons2 As String = "and John Roe - http://icons-designer.example"
    Public DAT_Icons2_URL As String = "http://icons-designer.example"

    '+----------------------------------------------------------------------------+
    '| STATISTICS VARS AND STRUCTURES                                             |
    '+----------------------------------------------------------------------------+
    Public HDD_StatDrive As String = "" 'This is the Current Drive Selected in Stats
    Public HDD_StatForceRefresh As Boolean = False
    Public HDD_SpeedTest_Status As Integer 'This is the Current State(Progress) of Speed Test
    ''' <summary>
    ''' The size is binary, 1,073,741,824 bytes, but the buffer below is decimal, so the test writes
    ''' only 53 whole blocks (1,060,000,000 bytes) and skips a partial last block.
    ''' </summary>
    Public HDD_SpeedTest_Size As Integer = 1024 * 1024 * 1024 'This is the file size (1GB)
    ''' <summary>
    ''' This is 20,000,000 bytes, not 20 MiB; the file length is always a whole multiple of it.
    ''' </summary>
    Public HDD_SpeedTest_Buffer As Integer = 20 * 1000 * 1000 'This is the Write/Read Buffer (20MB)
    ''' <summary>
    ''' HDD_SpeedTest also sets "I" (initializing), "-" (between phases), "F" (deleting the file)
    ''' and "E" (failed).
    ''' </summary>
    Public HDD_SpeedTest_Type As String = "" 'R=READ; W=WRITE

    'Structure for Disk Info
    Public Structure str_Counter
        'Disk Infos
        Dim pDisk As String
        Dim pDiskLabel As String
        'Disk Counters 
        Dim pCounterR, pCounterW As System.Diagnostics.PerformanceCounter
        'Disk Controls
        Dim pStats As PictureBox 'Contains the stats area
        Dim pImageR, pImageW As PictureBox 'Contains the busy image
        Dim pLabelD, pLabelR, pLabelW, pLabelLine As Label 'Title and values
        'Disk SysTray Item
        Dim pTSMenu As ToolStripMenuItem 'The Systray item for this disk
        'Disk helper Vars
        Dim sR_MaxSpeed As Double 'Max Read Speed
        Dim sR_AverageSpeed As Double 'Average Read Speed for this Session
        Dim sR_AverageTotal As Double 'Used to count single scan KB to calc average
        Dim sR_AverageCount As Double 'Used to count single scan samples to calc average
        Dim sW_MaxSpeed As Double 'Max Write Speed
        Dim sW_AverageSpeed As Double 'Average Write Speed for this Session
        Dim sW_AverageTotal As Double 'Used to count single scan KB to calc average
        Dim sW_AverageCount As Double 'Used to count single scan samples to calc average
    End Structure
    ''' <summary>
    ''' There is one entry per disk. The entries are structures, so they must be changed through the
    ''' array index, as Reset_StatsCounter does; changing a copy taken into a local would not change
    ''' the stored entry.
    ''' </summary>
    Public PRV_PCounter() As str_Counter 'This contains the actual counters


    '******************
    Sub HDD_SpeedTest()
        ' HDD_StatDrive is used as a path prefix, so the file lands in the root of the selected
        ' drive.
        Dim speedTestFileName As String = HDD_StatDrive & "\myhddspeed.fennomex.speedtestfile.txt"
        Dim fs As FileStream
        Dim cpos As Long = 0
        Dim i As Integer
        'Create string and byte buffer used for write/read
        Dim buffString As String = StrDup(HDD_SpeedTest_Buffer, "0")
        ' VB takes the upper bound, so this holds HDD_SpeedTest_Buffer + 1 bytes; reads use only
        ' the first HDD_SpeedTest_Buffer.
        Dim buffByte((HDD_SpeedTest_Buffer)) As Byte
        Dim rnd As New Random()
        Try
            HDD_SpeedTest_Type = "I" 'Initializing
            For i = 0 To buffByte.Length - 1 'The buffer is filled with random Byte
                buffByte(i) = rnd.Next(256)
            Next
            'Start test and write test-file
            HDD_SpeedTest_Type = "W" 'Start Writing
            ' FileMode.Create overwrites a file left by an earlier run, and FileShare.None keeps
            ' other processes out during the write.
            fs = New FileStream(speedTestFileName, FileMode.Create, FileAccess.Write, FileShare.None, 4096, FileOptions.WriteThrough)
            ' Only the write statistics of the selected drive are cleared, so max and average
            ' cover just this test.
            Reset_StatsCounter("W", False)
            Do
                'Sequential Read type test for both write and read test
                cpos = cpos + HDD_SpeedTest_Buffer 'update the new current position
                ' The position is advanced before the check, so a block is written only when it
                ' fits entirely within HDD_SpeedTest_Size.
                If cpos > HDD_SpeedTest_Size Then 'We have finished
                    Exit Do
                End If
                'Manage Exit
                If PRG_Exit Then GoTo CloseTestFile
                ' The count uses the string length, which equals the byte count because "0" is one
                ' byte in the default code page.
                fs.Write(System.Text.Encoding.Default.GetBytes(buffString), 0, buffString.Length) 'Write the big block
                ' Flushing every block to the disk makes each block's time include the disk write,
                ' also where WriteThrough is not honoured (Mono).
                fs.Flush(True)

                'Calculate the percent status
                HDD_SpeedTest_Status = Math.Floor(cpos * 100 / HDD_SpeedTest_Size)
            Loop
            HDD_SpeedTest_Type = "-" 'empty label
            fs.Close() 'Close the file

            'Finished Writing Start Reading - Open the file for reading from the beginning
            HDD_SpeedTest_Type = "R"
            ' The file is reopened from the start so the read phase covers exactly what was
            ' written.
            fs = New FileStream(speedTestFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 4096, FileOptions.WriteThrough)
            ' Read statistics are cleared when reading starts, after the write phase.
            Reset_StatsCounter("R", False)
            Do
                'Sequential Read type test for both write and read test
                fs.Read(buffByte, 0, HDD_SpeedTest_Buffer) 'Read the big block
                If fs.Position >= fs.Length Then 'We have finished
                    Exit Do
                End If
                'Manage Exit
                If PRG_Exit Then GoTo CloseTestFile

                'Calculate the percent status
                HDD_SpeedTest_Status = Math.Floor(fs.Position * 100 / fs.Length)
            Loop
            HDD_SpeedTest_Type = "-" 'empty label
' Reached on normal completion and on PRG_Exit from either loop; every path closes the file and
' then deletes it.
CloseTestFile:
            fs.Close() 'Close the file

            'Delete the Test File
            HDD_SpeedTest_Type = "F" 'Finalizing
            System.IO.File.Delete(speedTestFileName)

        Catch ex As Exception
            ' The report goes out before local cleanup, so a failing delete cannot suppress it.
            GA_Report_ERR("HDD_SpeedTest [" & ex.Message & "]")
            Update_LOG("ERROR [HDD_SpeedTest (" & HDD_StatDrive & ")] " & ex.Message, True, "", False)
            Try
                ' fs is still Nothing when the failure happens before the first FileStream opens.
                If fs IsNot Nothing Then fs.Close()
                System.IO.File.Delete(speedTestFileName)
            Catch ex2 As Exception
                Update_LOG("ERROR [HDD_SpeedTest.deleteTestFile (" & speedTestFileName & ")] " & ex2.Message, False, "", False)
            End Try
            ' "E" is set only after cleanup, so anything watching the state sees the error after
            ' the file is gone.
            HDD_SpeedTest_Type = "E"
        End Try
    End Sub
    ''' <summary>
    ''' Only the first entry that has a read counter and matches HDD_StatDrive is changed. Any type
    ''' other than "R" is treated as write. If PRV_PCounter is Nothing, the error is only logged.
    ''' </summary>
    Sub Reset_StatsCounter(ByVal my_Type As String, Optional ByVal my_SetMaxSpeed As Boolean = False)
        'Resets the stats. Call this before changing the disk, both for reading/writing (both should be not null)
        Try
            Dim i As Integer
            For i = 0 To PRV_PCounter.Length - 1
                If Not PRV_PCounter(i).pCounterR Is Nothing Then
                    If PRV_PCounter(i).pDisk = HDD_StatDrive Then

                        If my_Type = "R" Then
                            If my_SetMaxSpeed Then
                                'Max Read speed is = Average speed
                                PRV_PCounter(i).sR_MaxSpeed = PRV_PCounter(i).sR_AverageSpeed * 1024
                                'force to refresh stats
                                HDD_StatForceRefresh = True
                            Else
                                'Reset statistics for reading
                                PRV_PCounter(i).sR_MaxSpeed = 0
                                PRV_PCounter(i).sR_AverageCount = 0
                                PRV_PCounter(i).sR_AverageSpeed = 0
                                PRV_PCounter(i).sR_AverageTotal = 0
                                Form_Stats.Label_R_SpeedMax.Text = "0 KB/s"
                                Form_Stats.Label_R_SpeedAverage.Text = "0 KB/s"
                            End If
                        Else
                            If my_SetMaxSpeed Then
                                'Max Write speed is = Average speed
                                PRV_PCounter(i).sW_MaxSpeed = PRV_PCounter(i).sW_AverageSpeed * 1024
                                'force to refresh stats
                                HDD_StatForceRefresh = True
                            Else
                                'Reset statistics for writing
                                PRV_PCounter(i).sW_MaxSpeed = 0
                                PRV_PCounter(i).sW_AverageCount = 0
                                PRV_PCounter(i).sW_AverageSpeed = 0
                                PRV_PCounter(i).sW_AverageTotal = 0
                                Form_Stats.Label_W_SpeedMax.Text = "0 KB/s"
                                Form_Stats.Label_W_SpeedAverage.Text = "0 KB/s"
                            End If
                        End If
                        ' Stop after the first match; a drive listed twice keeps its other entry's
                        ' statistics.
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Update_LOG("ERROR [Reset_StatsCounter (" & my_Type & ")] " & ex.Message, False, "", False)
        End Try
    End Sub

End Module
