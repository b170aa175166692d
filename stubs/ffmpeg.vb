' Stand-in for ffmpeg.exe, the converter that ZaldaTro runs from its own folder: it hands its
' arguments on to Debian's ffmpeg package, with the Windows backslashes in paths turned into "/".
Module ffmpeg
    Function Main(ByVal args() As String) As Integer
        Dim info As New Diagnostics.ProcessStartInfo("ffmpeg")
        info.UseShellExecute = False
        info.Arguments = "-nostdin -loglevel error"
        For Each a As String In args
            info.Arguments &= " """ & a.Replace("\", "/") & """"
        Next
        Using p As Diagnostics.Process = Diagnostics.Process.Start(info)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
