''' <summary>
''' Starts the console scheduler: a timer runs a cycle of the notifications until the code's own End
''' statements end the process, or the user stops it.
''' </summary>
Module NagsterConsoleMain

    Sub Main(ByVal args As String())
        Dim myNagster As New Nagster
        Dim timer As New Timers.Timer(1000)

        If myNagster.setup("Console", args) Then
            AddHandler timer.Elapsed, Sub() myNagster.ExecuteNagsterCycle(timer, args)
            timer.Enabled = True
            ' The timer runs on pool threads, so this thread only keeps the process alive; it needs
            ' no standard input.
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Else
            myNagster.shutdown()
        End If
    End Sub

End Module
