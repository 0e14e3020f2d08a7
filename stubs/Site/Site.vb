' STAND-IN for the program's web site and for the analytics service, which can't be reached here.
' It listens on 127.0.0.1 and the program reaches it through the standard http_proxy setting, so
' the addresses stay as the program names them. It serves the files of its data folder by the
' request's file name, refuses every registration check, answers analytics hits (/__utm.gif) with
' an empty 200 and anything else with 404, and prints one line per request.
' Usage: Site.exe [port (8380)] [data folder (data)]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Site

    Sub Main(ByVal my_Args() As String)
        Dim my_Port As Integer = If(my_Args.Length > 0, CInt(my_Args(0)), 8380)
        Dim my_Folder As String = If(my_Args.Length > 1, my_Args(1), "data")
        Dim my_Listener As New TcpListener(IPAddress.Loopback, my_Port)
        my_Listener.Start()
        Console.WriteLine("site stand-in on 127.0.0.1:" & my_Port & " serving " & my_Folder)
        Serve(my_Listener, my_Folder)
    End Sub

    ' Answers requests until the listener is stopped.
    Public Sub Serve(ByVal my_Listener As TcpListener, ByVal my_Folder As String)
        Do
            Dim my_Client As TcpClient
            Try
                my_Client = my_Listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Sub
            End Try
            Using my_Client
                Try
                    Answer(my_Client.GetStream(), my_Folder)
                Catch ex As Exception
                    Console.WriteLine("error " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Answer(ByVal my_Stream As NetworkStream, ByVal my_Folder As String)
        Dim my_Reader As New StreamReader(my_Stream, Encoding.ASCII)
        Dim my_Target As String = my_Reader.ReadLine().Split(" "c)(1)
        Do While my_Reader.ReadLine() <> ""
        Loop
        ' Through a proxy the target is the whole address; asked directly, only the path.
        Dim my_Uri As New Uri(New Uri("http://localhost/"), my_Target)
        Dim my_Status As String = "200 OK"
        Dim my_Body() As Byte = {}
        Dim my_File As String = Path.Combine(my_Folder, Path.GetFileName(my_Uri.AbsolutePath))
        If my_Uri.AbsolutePath.EndsWith("/__utm.gif") Then
        ElseIf my_Uri.AbsolutePath.EndsWith("/register.php") Then
            my_Body = Encoding.ASCII.GetBytes("N")
        ElseIf Path.GetFileName(my_Uri.AbsolutePath) <> "" AndAlso File.Exists(my_File) Then
            my_Body = File.ReadAllBytes(my_File)
        Else
            my_Status = "404 Not Found"
        End If
        Console.WriteLine("GET " & my_Uri.AbsoluteUri & " " & my_Status)
        Dim my_Head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & my_Status & vbCrLf & "Content-Length: " & my_Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        my_Stream.Write(my_Head, 0, my_Head.Length)
        my_Stream.Write(my_Body, 0, my_Body.Length)
    End Sub

End Module
