' Stand-in for the desktop's opener of URLs and documents (shell execute), which Mono does not
' reach here. Compiled into the program, it takes the place of System.Diagnostics.Process for the
' program's Process.Start calls and shows on standard output what it was asked to open.
Namespace Global.System.Diagnostics
    Public Class Process
        Public Shared Function Start(ByVal fileName As String) As Process
            Console.WriteLine("open: " & fileName)
            Return Nothing
        End Function
    End Class
End Namespace
