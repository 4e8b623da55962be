''' <summary>
''' What the tests share: folders of their own, notifications made for them, and Nagster.exe run as
''' a child process (its End statements end the process that runs it).
''' </summary>
Public Module TestHelpers
    Public ReadOnly BinFolder As String = Path.GetDirectoryName(GetType(TestHelpers).Assembly.Location)
    ''' <summary>Where the notepad and xdg-open stand-ins note what they opened (set by tests/run.sh).</summary>
    Public ReadOnly OpenLog As String = Environment.GetEnvironmentVariable("NAGSTER_OPEN_LOG")

    Public Function TestFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "nagster-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Function Notification(ByVal name As String, ByVal sql As String, ByVal enabled As Boolean, Optional ByVal executeTime As String = "00:00:00", Optional ByVal everyXDays As Integer = 1) As NagsterConsole.XMLNotifications.StructNotification
        Return New NagsterConsole.XMLNotifications.StructNotification With {.Name = name, .SQL = sql, .Enabled = enabled, .ExecuteTime1 = executeTime, .ExecuteEveryXDays = everyXDays, .ODBCDBNum = 1}
    End Function
End Module

Public Module ConsoleRuns
    Public Const SampleODBC As String = "Driver={PostgreSQL Unicode};Server=localhost;Port=5432;Database=nagster_sample;Uid=nagster;Pwd=nagster;"

    ''' <summary>The sample query over the open tasks: alice 2 rows, bob 2, carol 1, all cc boss.</summary>
    Public Function TaskSql(ByVal subject As String) As String
        Return "SELECT 'nagster@localhost' AS ""From"", owner_email AS Email_To, manager_email AS Email_CC, '" & subject & "' AS Subject, 'Open tasks:' AS Body, 'Nagster' AS Signature, task AS ""Task"" FROM tasks WHERE status = 'open' ORDER BY owner_email, id"
    End Function

    ''' <summary>A data home (XDG_CONFIG_HOME) whose Nagster folder holds the mail settings.</summary>
    Public Function DataHome() As String
        Dim home As String = TestFolder()
        Directory.CreateDirectory(Path.Combine(home, "Nagster"))
        File.Copy(Path.Combine(BinFolder, "NagsterEmailConfig.xml"), Path.Combine(home, "Nagster", "NagsterEmailConfig.xml"))
        Return home
    End Function

    Public Function NotificationsFile(ByVal folder As String, ByVal testMode As Boolean, ByVal ParamArray notifications() As NagsterConsole.XMLNotifications.StructNotification) As String
        Dim file As String = Path.Combine(folder, "test.XML")
        Dim xml As New NagsterConsole.XMLNotifications With {.EmailTestModeON = testMode, .ODBCconnectionString = {SampleODBC}, .Notifications = notifications}
        xml.WriteNotifications(file)
        Return file
    End Function

    ''' <summary>Runs Nagster.exe (or a copy) under Mono with the data home and returns what it printed.</summary>
    Public Function RunNagster(ByVal home As String, ByVal arguments As String, Optional ByVal exe As String = Nothing) As String
        Dim start As New ProcessStartInfo("mono", """" & If(exe, Path.Combine(BinFolder, "Nagster.exe")) & """ " & arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .RedirectStandardInput = True}
        start.EnvironmentVariables("XDG_CONFIG_HOME") = home
        Using child As Process = Process.Start(start)
            child.StandardInput.Close()
            Dim errors = child.StandardError.ReadToEndAsync()
            Dim output = child.StandardOutput.ReadToEndAsync()
            If Not child.WaitForExit(120000) Then child.Kill()
            Assert.True(child.HasExited AndAlso child.ExitCode = 0, "Nagster.exe did not end by itself")
            Return output.Result & errors.Result
        End Using
    End Function

    ''' <summary>The messages that the SMTP server printed and that hold the marker.</summary>
    Public Function Mails(ByVal marker As String, Optional ByVal expected As Integer = 0) As List(Of String)
        Dim log As String = If(Environment.GetEnvironmentVariable("NAGSTER_SMTP_LOG"), "/tmp/nagster-smtp.log")
        Dim found As New List(Of String)
        For attempt As Integer = 1 To If(expected > 0, 50, 10)
            Threading.Thread.Sleep(200)
            Using reader As New StreamReader(New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                found = reader.ReadToEnd().Split({"---------- MESSAGE FOLLOWS ----------"}, StringSplitOptions.None).Where(Function(m) m.Contains(marker)).ToList()
            End Using
            If expected > 0 And found.Count >= expected Then Exit For
        Next
        Return found
    End Function

    Public Function Marker() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function
End Module
