' Sends tracking hits to Google Analytics, each on its own background thread. GA_Track_APP,
' GA_Track, GA_Report_LOG and GA_Report_ERR build a page path that carries the identifier from
' GA_Generate_APP_ID. GA_Send wraps that path in a __utm.gif request URL and starts a thread
' running GA_Thread with it. GA_Active_Threads is shared state: GA_Send raises it after a thread
' starts, and GA_Thread lowers it after its send loop or in its error handler. Failures are logged
' through Update_LOG or swallowed, so callers never see an exception.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Web

Module Module_GA
    'Main GA Send function
    Public Sub GA_Send(ByVal my_Page As String)
        Dim gaThread As Thread
        Dim hitURL As String
        Dim rnd As Random
        Dim cookie1 As String
        Dim utmtim As Integer

        Try
            'Max 20 threads are opened for security - stop function if we have more
            If GA_Active_Threads > GA_Max_Threads Then
                Update_LOG("[WARNING] GA_Send(" & my_Page & "): too many threads (" & GA_Active_Threads & ")", False, "", False)
                Exit Sub
            End If

            rnd = New Random
            ' A nine-digit random number with "0" appended, for example 123456789 becomes
            ' "1234567890". The same value serves as the utmn request number and as the visitor ID
            ' inside the __utma cookie.
            cookie1 = rnd.Next(100000000, 999999999).ToString & "0" 'unique ID, re-used for each
            ' Seconds since the Unix epoch, converted to Integer. It fills the first-visit,
            ' previous-visit and current-visit times of __utma and the timestamp of __utmz.
            utmtim = (DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds
            'the url we are logging the data against
            hitURL = "http://www.google-analytics.com/__utm.gif?" _
                & "utmwv=4.7.2" _
                & "&utmn=" & cookie1 _
                & "&utmhn=" & GA_Domain _
                & "&utmcs=UTF-8" _
                & "&utmsr=-" _
                & "&utmsc=-" _
                & "&utmul=en-us" _
                & "&utmje=0" _
                & "&utmfl=-" _
                & "&utmdt=-" _
                & "&utmhid=" & rnd.Next(1000000000) _
                & "&utmr=-" _
                & "&utmp=" & HttpUtility.UrlEncode(my_Page) _
                & "&utmac=" & GA_ID _
                & "&utmcc=__utma%3D1." & cookie1 & "." & utmtim & "." & utmtim & "." & utmtim & ".2%3B%2B__utmz%3D1." & utmtim & ".1.1.utmcsr%3D(direct)%7Cutmccn%3D(direct)%7Cutmcmd%3D(none)%3B"

            'Single Thread Send
            Try
                gaThread = New Thread(AddressOf GA_Thread)
                gaThread.Priority = ThreadPriority.Normal
                ' The URL reaches GA_Thread as the thread's start argument. The count is raised
                ' only after Start returns, so a thread that fails to start is never counted.
                gaThread.Start(hitURL)
                'Increment Active Threads Count here, so the next call's check already sees it
                Interlocked.Increment(GA_Active_Threads)

            Catch ex As Exception
                Update_LOG("[ERROR] GA_Send.Thread(" & my_Page & "): " & ex.Message, False, "", False)
            End Try
        Catch ex As Exception
            Update_LOG("[ERROR] GA_Send(" & my_Page & "): " & ex.Message, False, "", False)
        End Try
    End Sub
    Public Sub GA_Track_APP()
        'Track this APP
        Try
            GA_Send("/trackApp?" & "ID=" & GA_Generate_APP_ID)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub GA_Track(ByVal my_TrackCode As String, Optional ByVal my_ValueData As String = "")
        'Track this APP
        If my_ValueData <> "" Then my_ValueData = "&VDT=" & my_ValueData
        Try
            ' For example, GA_Track("Speed", "5") sends "/trackSpeed?ID=<app id>&VDT=5". GA_Send
            ' URL-encodes the whole path before adding it as utmp.
            GA_Send("/track" & my_TrackCode & "?" & "ID=" & GA_Generate_APP_ID & my_ValueData)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub GA_Report_LOG(ByVal my_LOG As String)
        'Report a LOG Error through GA
        Try
            ' Spaces become underscores before GA_Send URL-encodes the path.
            GA_Send("/reportAPP?" & "ID=" & GA_Generate_APP_ID & "&LOG=" & my_LOG.Replace(" ", "_"))
        Catch ex As Exception
        End Try
    End Sub
    Public Sub GA_Report_ERR(ByVal my_LOG As String)
        'Only for very big ERRORS
        Try
            GA_Send("/reportERR?" & "ID=" & GA_Generate_APP_ID & "&LOG=" & my_LOG.Replace(" ", "_"))
        Catch ex As Exception
        End Try
    End Sub

    Private Function GA_Generate_APP_ID() As String
        Try
            Dim appCode As String
            Dim appTp As String = ""
            ' Marks runs started with arguments or by autostart. With the current globals this
            ' builds "MyHDDSpeedCL_2.30", plus ".D" when PRG_Donate is set.
            If DAT_Command = True Or DAT_Autostart = True Then appTp = "CL"
            appCode = PRG_Name.Replace(" ", "") & appTp & "_" & PRG_Version
            If PRG_Donate Then appCode = appCode & ".D"
            Return appCode
        Catch ex As Exception
            ' An empty ID still lets the hit be sent.
            Return ""
        End Try
    End Function

    Private Sub GA_Thread(ByVal my_URL As String)
        'Send the hit to the web site
        Try
            Dim my_Retry As Integer = 0
            ' Makes up to three attempts, 500 ms apart, and stops early when the program is
            ' closing.
            Do
                If PRG_Exit Then Exit Sub
                my_Retry += 1
                Dim webClient As New WebClient()
                Dim byteToDownload() As Byte = Nothing 'File to Down
                webClient.Headers.Add(HttpRequestHeader.UserAgent, "Mozilla/5.0 (Windows NT 6.1; WOW64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/34.0.1847.116 Safari/537.36")
                Try
                    byteToDownload = webClient.DownloadData(my_URL)
                Catch ex As Exception
                    ' Status codes are matched in the exception message text. A 404 or 503 throws
                    ' and skips the remaining retries. A 407 leaves the loop as though the hit was
                    ' sent. Any other error leaves byteToDownload as Nothing, so the loop retries.
                    If ex.Message.Contains("404") Then Throw New System.Exception("404 not found")
                    If ex.Message.Contains("503") Then Throw New System.Exception("503 too many requests")
                    If ex.Message.Contains("407") Then
                        'Proxy authentication
                        Exit Do
                    End If
                Finally
                    webClient.Dispose()
                End Try
                'If we get something, exit do
                If Not byteToDownload Is Nothing Then
                    'Successfully Sent
                    Exit Do
                End If
                ' After the third empty attempt, my_Retry is 3, and the outer handler logs a
                ' timeout.
                If my_Retry > 2 Then Throw New System.Exception("timeout")
                Thread.Sleep(500)
                System.Windows.Forms.Application.DoEvents()
            Loop
            'Decrement Active Threads Count
            Interlocked.Decrement(GA_Active_Threads)
        Catch ex As Exception
            Update_LOG("ERROR [GA_Thread(" & my_URL & ")] [" & ex.Message & "] " & ex.StackTrace, False, "", False)
            'Decrement Active Threads Count
            Interlocked.Decrement(GA_Active_Threads)
        End Try
    End Sub
End Module
