' STAND-IN for Windows' "LogicalDisk" performance counters, which Mono does not have (its
' PerformanceCounter answers 0). It is compiled into the program only off Windows (see
' src/MyHDDSpeed.vbproj) and answers "Disk Read Bytes/sec" and "Disk Write Bytes/sec" from Linux's
' own figures: the instance names a mount point, /proc/mounts gives its block device and
' /proc/diskstats the sectors (512 bytes each) read and written on it.
Namespace Global.System.Diagnostics

    Friend Class PerformanceCounter

        Public Property CategoryName As String = ""
        Public Property CounterName As String = ""
        Public Property InstanceName As String = ""
        Public Property [ReadOnly] As Boolean = True

        Private my_LastBytes As Long = -1
        Private my_LastTime As DateTime

        ' The running count of bytes read or written on the instance's device.
        Public ReadOnly Property RawValue As Long
            Get
                If CategoryName <> "LogicalDisk" Then Throw New InvalidOperationException("Category does not exist.")
                Dim my_Field As Integer
                Select Case CounterName
                    Case "Disk Read Bytes/sec" : my_Field = 5
                    Case "Disk Write Bytes/sec" : my_Field = 9
                    Case Else : Throw New InvalidOperationException("Counter '" & CounterName & "' does not exist in the specified Category.")
                End Select
                Dim my_Stats As New Dictionary(Of String, String())
                For Each my_Line As String In IO.File.ReadAllLines("/proc/diskstats")
                    Dim my_Stat() As String = my_Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    If my_Stat.Length > 9 Then my_Stats(my_Stat(2)) = my_Stat
                Next
                ' The program names a drive by the first two characters of its name, as "C:" on
                ' Windows, so "/m" for /mnt/d2: the drive is the mount point equal to the instance,
                ' else the first that begins with it, ignoring case. A mount with no figures
                ' (a tmpfs) is passed over.
                Dim my_Found() As String = Nothing
                For Each my_Line As String In IO.File.ReadAllLines("/proc/mounts")
                    Dim my_Mount() As String = my_Line.Split(" "c)
                    Dim my_Stat() As String = Nothing
                    If my_Mount.Length > 1 AndAlso my_Stats.TryGetValue(IO.Path.GetFileName(my_Mount(0)), my_Stat) Then
                        If String.Equals(my_Mount(1), InstanceName, StringComparison.OrdinalIgnoreCase) Then Return Long.Parse(my_Stat(my_Field)) * 512
                        If my_Found Is Nothing AndAlso my_Mount(1).StartsWith(InstanceName, StringComparison.OrdinalIgnoreCase) Then my_Found = my_Stat
                    End If
                Next
                If my_Found IsNot Nothing Then Return Long.Parse(my_Found(my_Field)) * 512
                Throw New InvalidOperationException("Instance '" & InstanceName & "' does not exist in the specified Category.")
            End Get
        End Property

        ' Bytes per second since the previous call; the first call answers 0, as on Windows.
        Public Function NextValue() As Single
            Dim my_Bytes As Long = RawValue
            Dim my_Now As DateTime = DateTime.UtcNow
            Dim my_Value As Single = 0
            If my_LastBytes >= 0 AndAlso my_Now > my_LastTime Then my_Value = CSng((my_Bytes - my_LastBytes) / (my_Now - my_LastTime).TotalSeconds)
            my_LastBytes = my_Bytes
            my_LastTime = my_Now
            Return my_Value
        End Function

        ' Holds no handle, so there is nothing to release.
        Public Sub Dispose()
        End Sub

    End Class

End Namespace
