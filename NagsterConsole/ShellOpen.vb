''' <summary>
''' Opens a file or URL as the Windows shell does (Process.Start of the target). Mono on Linux has no
''' shell open and throws Win32Exception at once, so there the target goes to xdg-open, the desktop's
''' opener; its failure keeps the shell's exception.
''' </summary>
Module ShellOpen
    Sub OpenWithShell(ByVal pTarget As String)
        Try
            Process.Start(pTarget)
        Catch ex As ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            Dim opener As Process = Process.Start(New ProcessStartInfo("xdg-open", """" & pTarget & """") With {.UseShellExecute = False})
            opener.WaitForExit()
            If opener.ExitCode <> 0 Then Throw
        End Try
    End Sub
End Module
