' STAND-IN for the desktop browser. Under Mono, Process.Start(address) never reaches a browser and
' throws, so off Windows this class is compiled into the program instead (see
' src/MyHDDSpeed.vbproj): it only says which page would open.
Namespace Global.System.Diagnostics

    Friend Class Process

        Public Shared Function Start(ByVal my_Address As String) As Process
            Console.WriteLine("open " & my_Address)
            Return Nothing
        End Function

    End Class

End Namespace
