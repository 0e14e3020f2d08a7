''' <summary>
''' Sets the data folder and start flags, keeps settings as key=value lines in one file, writes the
''' log and keeps a menu item's check mark in step with a per-user Run registry value. The config
''' and log paths are built from DAT_Path, so Init_PRG_Data has to run before any config or log
''' call. Config_Read scans the file and Config_Save rewrites it whole. Their errors are logged by
''' Update_LOG rather than thrown, like those of the admin and autostart calls. The Run command
''' carries the argument that Init_PRG_Data looks for.
''' </summary>
Module Module_Common

    '+----------------------------------------------------------------------------+
    '| PROGRAM DATA                                                               |
    '+----------------------------------------------------------------------------+
    Sub Init_PRG_Data(ByVal my_ExePath As String)
        'The data folder is the program's folder; the command line tells how it was started
        DAT_Path = Path.GetDirectoryName(my_ExePath) & Path.DirectorySeparatorChar
        ' Index 0 of GetCommandLineArgs is the program itself, so a length above 1 means at least
        ' one real argument, and the IndexOf > 0 test ignores a match on the program's own path.
        Dim my_Args() As String = Environment.GetCommandLineArgs()
        DAT_Command = my_Args.Length > 1
        DAT_Autostart = Array.IndexOf(my_Args, DAT_Autostart_Arg) > 0
    End Sub

    '+----------------------------------------------------------------------------+
    '| CONFIG (key=value lines in DAT_Path)                                       |
    '+----------------------------------------------------------------------------+
    ' The last two or three arguments are the callers' signature only: no caller needs them to act.
    Function Config_Read(ByVal my_Key As String, Optional ByVal my_Arg2 As String = "", Optional ByVal my_Arg3 As Boolean = False) As String
        Try
            If File.Exists(Config_File()) Then
                For Each my_Line As String In File.ReadAllLines(Config_File())
                    If my_Line.StartsWith(my_Key & "=") Then Return my_Line.Substring(my_Key.Length + 1)
                Next
            End If
        Catch ex As Exception
            Update_LOG("ERROR [Config_Read(" & my_Key & ")] " & ex.Message, False, "", False)
        End Try
        Return ""
    End Function

    Sub Config_Save(ByVal my_Key As String, ByVal my_Value As String, Optional ByVal my_Arg3 As String = "", Optional ByVal my_Arg4 As Boolean = False, Optional ByVal my_Arg5 As Boolean = False)
        Try
            Dim my_Lines As New List(Of String)
            If File.Exists(Config_File()) Then my_Lines.AddRange(File.ReadAllLines(Config_File()))
            ' Every old line for the key is dropped, which collapses duplicates, and the new pair
            ' goes to the end, so each save moves that key last in the file.
            my_Lines.RemoveAll(Function(my_Line) my_Line.StartsWith(my_Key & "="))
            my_Lines.Add(my_Key & "=" & my_Value)
            File.WriteAllLines(Config_File(), my_Lines)
        Catch ex As Exception
            Update_LOG("ERROR [Config_Save(" & my_Key & ")] " & ex.Message, False, "", False)
        End Try
    End Sub

    Private Function Config_File() As String
        Return DAT_Path & PRG_KEY_WebName & ".cfg"
    End Function

    '+----------------------------------------------------------------------------+
    '| LOG AND USER MESSAGES                                                      |
    '+----------------------------------------------------------------------------+
    Private LOG_Lock As New Object

    ' The last two arguments are the callers' signature only: no caller needs them to act.
    Sub Update_LOG(ByVal my_Text As String, Optional ByVal my_Show As Boolean = False, Optional ByVal my_Arg3 As String = "", Optional ByVal my_Arg4 As Boolean = False)
        Try
            ' The lock keeps appends from different threads from interleaving. A failed write is
            ' dropped without notice, and the message box below still appears when my_Show is set.
            SyncLock LOG_Lock
                File.AppendAllText(DAT_Path & PRG_KEY_WebName & ".log", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & my_Text & vbNewLine)
            End SyncLock
        Catch ex As Exception
        End Try
        If my_Show Then my_MsgBox(my_Text, MessageBoxIcon.Exclamation, False)
    End Sub

    Function my_MsgBox(ByVal my_Text As String, ByVal my_Icon As MessageBoxIcon, ByVal my_OkCancel As Boolean) As DialogResult
        Return MessageBox.Show(my_Text, PRG_Name, If(my_OkCancel, MessageBoxButtons.OKCancel, MessageBoxButtons.OK), my_Icon)
    End Function

    ''' <summary>
    ''' Waits while pumping window messages every 10 ms, so the UI keeps repainting and event
    ''' handlers can run during the pause. Zero or a negative time returns at once.
    ''' </summary>
    Sub my_Pause(ByVal my_Seconds As Double)
        Dim my_End As DateTime = Now.AddSeconds(my_Seconds)
        Do While Now < my_End
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    '+----------------------------------------------------------------------------+
    '| SYSTEM                                                                     |
    '+----------------------------------------------------------------------------+
    Function Admin_Rights_Check() As Boolean
        ' Returns True only when the current Windows identity is in the Administrators role. A
        ' non-admin result and any error both end in the message box and False.
        Try
            Dim my_Principal As New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent())
            If my_Principal.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator) Then Return True
        Catch ex As Exception
            Update_LOG("ERROR [Admin_Rights_Check()] " & ex.Message, False, "", False)
        End Try
        my_MsgBox(PRG_Name & " must run as administrator to read the drives' speed." & vbNewLine & vbNewLine & _
                  "Please start it again as administrator.", MessageBoxIcon.Hand, False)
        Return False
    End Function

    Sub Hide_Form(ByVal my_Form As Form)
        'Out of the taskbar and off the screen, so a later Show() does not bring it back in sight
        my_Form.ShowInTaskbar = False
        my_Form.Location = New Point(-32000, -32000)
        my_Form.Visible = False
    End Sub

    Function Get_Unique_Filename(ByVal my_Prefix As String, ByVal my_Extension As String) As String
        Dim i As Integer = 1
        ' Takes the first free number, not the highest plus one: with prefix "a" and extension
        ' "png", if a1.png is missing but a2.png exists, the result is a1.png. The prefix may
        ' carry a folder.
        Do While File.Exists(my_Prefix & i & "." & my_Extension)
            i += 1
        Loop
        Return my_Prefix & i & "." & my_Extension
    End Function

    '+----------------------------------------------------------------------------+
    '| AUTOSTART (per-user Run entry)                                             |
    '+----------------------------------------------------------------------------+
    Private Function AutoStartup_Key() As RegistryKey
        ' CreateSubKey opens the key with write access, creating it when absent; callers dispose
        ' the returned key.
        Return Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
    End Function

    Sub AutoStartup_Verify(ByVal my_Item As ToolStripMenuItem)
        Try
            Using my_Key As RegistryKey = AutoStartup_Key()
                ' Only the presence of a value named PRG_Name counts, not whether its command
                ' points at this executable.
                my_Item.Checked = my_Key.GetValue(PRG_Name) IsNot Nothing
            End Using
        Catch ex As Exception
            Update_LOG("ERROR [AutoStartup_Verify()] " & ex.Message, False, "", False)
        End Try
    End Sub

    Sub AutoStartup_AddRemove(ByVal my_Item As ToolStripMenuItem)
        Try
            Using my_Key As RegistryKey = AutoStartup_Key()
                If my_Key.GetValue(PRG_Name) IsNot Nothing Then
                    my_Key.DeleteValue(PRG_Name)
                Else
                    ' The path is quoted so a folder with spaces still starts, and the trailing
                    ' argument is the one Init_PRG_Data turns into DAT_Autostart.
                    my_Key.SetValue(PRG_Name, """" & Application.ExecutablePath & """ " & DAT_Autostart_Arg)
                End If
            End Using
        Catch ex As Exception
            ' Unlike the other autostart errors, this one is also shown to the user. The check
            ' below re-reads the registry, so the check mark matches it even after a failure.
            Update_LOG("ERROR [AutoStartup_AddRemove()] " & ex.Message, True, "", False)
        End Try
        AutoStartup_Verify(my_Item)
    End Sub

End Module
