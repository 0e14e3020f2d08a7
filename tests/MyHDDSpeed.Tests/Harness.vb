Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the program as its start does, on a thread of its own; answers its dialogs; serves the
' stand-in site on 127.0.0.1, reached through the proxy setting, and keeps what is printed.
Friend Module Harness

    Public Main As Form_Main
    Public Out As New StringWriter
    Public Site_Folder As String = Path.Combine(Path.GetTempPath(), "myhddspeed-site")
    Private Site_Listener As Sockets.TcpListener
    Private UI_Thread As Thread

    Sub Init()
        If Site_Listener IsNot Nothing Then Exit Sub
        Console.SetOut(TextWriter.Synchronized(Out))
        Directory.CreateDirectory(Site_Folder)
        Site_Listener = New Sockets.TcpListener(IPAddress.Loopback, 0)
        Site_Listener.Start()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CType(Site_Listener.LocalEndpoint, IPEndPoint).Port)
        Dim my_Thread As New Thread(Sub() Site.Serve(Site_Listener, Site_Folder))
        my_Thread.IsBackground = True
        my_Thread.Start()
        Init_PRG_Data(Application.ExecutablePath)
    End Sub

    ' What the stand-in site publishes in the program's data file.
    Sub Publish(ByVal my_Data As String)
        File.WriteAllText(Path.Combine(Site_Folder, PRG_KEY_DataFile), my_Data)
    End Sub

    Sub Start_Program()
        PRG_Exit = False
        PRG_Loading = True
        UI_Thread = New Thread(Sub() My_HDD_Speed.My.MyProject.Application.Run(New String() {}))
        UI_Thread.SetApartmentState(ApartmentState.STA)
        UI_Thread.Start()
        Wait_For(Function() UI_Thread.IsAlive = False OrElse PRG_Loading = False OrElse Dialog() IsNot Nothing)
        Main = Application.OpenForms.OfType(Of Form_Main).LastOrDefault()
    End Sub

    ' Ends the program, answering what it still asks; True when it was still running.
    Function Stop_Program() As Boolean
        If UI_Thread Is Nothing OrElse Not UI_Thread.IsAlive Then Return False
        Do While Dialog() IsNot Nothing
            Answer(DialogResult.Cancel)
        Loop
        Main.BeginInvoke(Sub() Main.TSM_Exit.PerformClick())
        Assert.True(Ended())
        Return True
    End Function

    Function Ended() As Boolean
        Return UI_Thread.Join(15000)
    End Function

    Sub On_UI(ByVal my_Action As Action)
        Main.Invoke(my_Action)
    End Sub

    ' Runs a private member of the main form, as its event would.
    Sub Raise(ByVal my_Target As Object, ByVal my_Handler As String, ByVal my_Sender As Object, ByVal my_Args As EventArgs)
        my_Target.GetType().GetMethod(my_Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(my_Target, New Object() {my_Sender, my_Args})
    End Sub

    ' Raises a control's event as a click of the user's would.
    Sub Fire(ByVal my_Control As Control, ByVal my_Method As String, ByVal my_Args As EventArgs)
        my_Control.GetType().GetMethod(my_Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(my_Control, New Object() {my_Args})
    End Sub

    Function Left_Click() As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
    End Function

    Function On_UI(Of T)(ByVal my_Function As Func(Of T)) As T
        Return CType(Main.Invoke(my_Function), T)
    End Function

    ' The program's default instances of its forms, as its own code reaches them.
    Function Program_Forms() As My_HDD_Speed.My.MyProject.MyForms
        Return On_UI(Function() My_HDD_Speed.My.MyProject.Forms)
    End Function

    ' Opens the first drive's statistics window, as a click on its row's icon does.
    Function Open_Stats() As Form_Stats
        On_UI(Sub() Fire(PRV_PCounter(0).pStats, "OnMouseClick", Left_Click()))
        Return Program_Forms().Form_Stats
    End Function

    ' Keeps the drive busy with written blocks until the condition holds.
    Sub Write_Until(ByVal my_Condition As Func(Of Boolean))
        Dim my_File As String = Path.Combine(Path.GetTempPath(), "myhddspeed-test.bin")
        Dim my_Block(4 * 1024 * 1024 - 1) As Byte
        Using my_Stream As New FileStream(my_File, FileMode.Create, FileAccess.Write, FileShare.None, 4096, FileOptions.WriteThrough)
            Wait_For(Function()
                         my_Stream.Position = 0
                         my_Stream.Write(my_Block, 0, my_Block.Length)
                         my_Stream.Flush(True)
                         Return my_Condition()
                     End Function)
        End Using
        File.Delete(my_File)
    End Sub

    ' Starts a system program, past the program's stand-in for Process (stubs/Process.vb).
    Function Run(ByVal my_File As String, ByVal my_Args As String) As Object
        Dim my_Info As New ProcessStartInfo(my_File, my_Args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Return GetType(Uri).Assembly.GetType("System.Diagnostics.Process").GetMethod("Start", New Type() {GetType(ProcessStartInfo)}).Invoke(Nothing, New Object() {my_Info})
    End Function

    ' Binds the temporary folder onto a new folder under /mnt, a second fixed drive while the action runs.
    Sub With_Second_Drive(ByVal my_Action As Action)
        Dim my_Drive As String = "/mnt/myhddspeed-drive"
        Directory.CreateDirectory(my_Drive)
        Run("mount", "--bind " & Path.GetTempPath() & " " & my_Drive).WaitForExit()
        Try
            my_Action()
        Finally
            Run("umount", my_Drive).WaitForExit()
            Directory.Delete(my_Drive)
        End Try
    End Sub

    Function Dialog() As Form
        Try
            Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
        Catch ex As InvalidOperationException
            Return Nothing
        End Try
    End Function

    ' Waits for a message box, answers it and returns its text.
    Function Answer(ByVal my_Result As DialogResult) As String
        Wait_For(Function() Dialog() IsNot Nothing)
        Dim my_Box As Form = Dialog()
        Dim my_Text As String = my_Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(my_Box)
        my_Box.Invoke(Sub() my_Box.DialogResult = my_Result)
        Wait_For(Function() Not my_Box.Visible OrElse my_Box.IsDisposed)
        Return my_Text
    End Function

    Sub Wait_For(ByVal my_Condition As Func(Of Boolean), Optional ByVal my_Seconds As Integer = 20)
        Dim my_End As DateTime = Now.AddSeconds(my_Seconds)
        Do Until my_Condition()
            If Now > my_End Then Throw New TimeoutException("condition not met")
            Thread.Sleep(20)
        Loop
    End Sub

End Module

' Each test starts from no saved settings and leaves no program or dialog behind.
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        Init()
        For Each my_File As String In Directory.GetFiles(DAT_Path, "myhddspeed.*").Concat(Directory.GetFiles(DAT_Path, "HDD_Test_*.png"))
            File.Delete(my_File)
        Next
        Publish("#myhddspeed.ver:2.30|##myhddspeed.upd:http://www.toolsite.example/download.html|#")
        Out.GetStringBuilder().Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Stop_Program()
    End Sub

End Class
