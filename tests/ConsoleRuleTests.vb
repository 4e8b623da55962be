Imports System.Data.Odbc
Imports NagsterConsole

''' <summary>
''' The rules that the console jobs rest on, run in this process: the schedule, the required
''' columns, the run times file and the mail settings file.
''' </summary>
Public Class ConsoleRuleTests
    ''' <summary>
    ''' The program keeps its log and run-time files in this folder under the user's application
    ''' data, so these tests read them from there.
    ''' </summary>
    Private ReadOnly DataPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Nagster")

    ''' <summary>
    ''' Returns a Nagster set up over a fresh one-notification file whose run-time record already
    ''' holds two entries, at 8:00 today and at 8:00 yesterday.
    ''' </summary>
    Private Function SetUpNagster(ByVal testMode As Boolean) As Nagster
        Dim file As String = Path.Combine(TestFolder(), Marker() & ".XML")
        ' The file gets a marker name because its ExecTimes file is named after it; this keeps the
        ' seeded entries apart from those of other calls.
        IO.File.Move(NotificationsFile(Path.GetDirectoryName(file), testMode, Notification("n", "SELECT 1", True)), file)
        Dim times As New XMLNotifications
        times.ReadExecTimes(Path.Combine(DataPath, Path.GetFileName(file) & "-ExecTimes.xml"))
        ' Each update is written to the file, as the read-back test below shows, so setup sees
        ' both entries.
        times.UpdateExecTimes("ran today", CStr(Today.AddHours(8)))
        times.UpdateExecTimes("ran yesterday", CStr(Today.AddDays(-1).AddHours(8)))
        Dim result As New Nagster
        Assert.True(result.setup("Console", {file}))
        Return result
    End Function

    <Fact>
    Public Sub TimeToNotifyWantsTheTimePassedAndTheDaysGoneByUnlessInTestMode()
        Dim nagster As Nagster = SetUpNagster(False)
        ' CurrentTime is fixed at noon so that the results do not depend on when the test runs.
        nagster.CurrentTime = Today.AddHours(12)
        ' A notification that never ran is due once its time of day has passed: 13:00 is not yet
        ' due, 11:00 is.
        Assert.False(nagster.TimeToNotify("never ran", "13:00:00", 1))
        Assert.True(nagster.TimeToNotify("never ran", "11:00:00", 1))
        ' Ran at 8:00 today: it is not due again the same day, even though 11:00 has passed.
        Assert.False(nagster.TimeToNotify("ran today", "11:00:00", 1))
        ' Ran yesterday with a 1-day interval, it is due; with a 2-day interval, it is not yet
        ' due.
        Assert.True(nagster.TimeToNotify("ran yesterday", "11:00:00", 1))
        Assert.False(nagster.TimeToNotify("ran yesterday", "11:00:00", 2))

        Dim testMode As Nagster = SetUpNagster(True)
        testMode.CurrentTime = Today.AddHours(12)
        ' In test mode, neither the later time nor today's run holds the notification back.
        Assert.True(testMode.TimeToNotify("ran today", "13:00:00", 1))
    End Sub

    <Fact>
    Public Sub SetupTakesABareFileNameOrAFullPath()
        Dim folder As String = TestFolder()
        Dim file As String = NotificationsFile(folder, False, Notification("n", "SELECT 1", True))
        Dim before As String = Directory.GetCurrentDirectory()
        ' A bare name is resolved against the current directory, which Finally restores even if
        ' setup throws.
        Directory.SetCurrentDirectory(folder)
        Try
            Assert.True(New Nagster().setup("Console", {Path.GetFileName(file)}))
        Finally
            Directory.SetCurrentDirectory(before)
        End Try
        ' The same full path with backslashes in place of any slashes also loads.
        Assert.True(New Nagster().setup("Console", {file.Replace("/", "\")}))
    End Sub

    <Fact>
    Public Sub ColumnValidationsPassedNamesEveryMissingColumn()
        Dim nagster As Nagster = SetUpNagster(False)
        Using connection As New OdbcConnection(SampleODBC)
            connection.Open()
            ' HasRows is checked first, so the False below comes from the missing columns and not
            ' from an empty result.
            Using reader As OdbcDataReader = New OdbcCommand("SELECT 1 AS ""From"", 2 AS Email_To, 3 AS Subject, 4 AS body", connection).ExecuteReader()
                Assert.True(reader.HasRows)
                Assert.False(nagster.ColumnValidationsPassed(reader))
            End Using
            Using reader As OdbcDataReader = New OdbcCommand(TaskSql("s"), connection).ExecuteReader()
                Assert.True(reader.HasRows)
                Assert.True(nagster.ColumnValidationsPassed(reader))
            End Using
        End Using
        ' Both missing names are logged, so the check reports every missing column rather than
        ' stopping at the first.
        Dim log As String = IO.File.ReadAllText(Path.Combine(DataPath, "Nagster.log"))
        Assert.Contains("One of the required column names was not found: Email_CC", log)
        Assert.Contains("One of the required column names was not found: Signature", log)
    End Sub

    <Fact>
    Public Sub ExecTimesAreReadBackByExactNameWithAnEarlyDateForANewOne()
        Dim file As String = Path.Combine(TestFolder(), "x-ExecTimes.xml")
        Dim times As New XMLNotifications
        times.ReadExecTimes(file)
        ' A name with no entry reads as this fixed early default rather than failing.
        Assert.Equal("01/02/2000 01:00:00", times.GetExecTime("A"))
        times.UpdateExecTimes("A", "12/01/2026 08:00:00")
        times.UpdateExecTimes("B", "12/02/2026 08:00:00")
        ' The second update of A replaces its entry instead of adding another one.
        times.UpdateExecTimes("A", "12/03/2026 08:00:00")

        Dim read As New XMLNotifications
        read.ReadExecTimes(file)
        ' Reading the mail settings afterwards leaves the run times in place.
        read.ReadEmailConfig()
        Assert.Equal("12/03/2026 08:00:00", read.GetExecTime("A"))
        Assert.Equal("12/02/2026 08:00:00", read.GetExecTime("B"))
        ' Lookup is by exact name: "a" has no entry and gets the default.
        Assert.Equal("01/02/2000 01:00:00", read.GetExecTime("a"))
    End Sub

    <Fact>
    Public Sub EmailConfigIsReadWithOrWithoutItsBccChild()
        ' m_DataPath points at a fresh folder, so the config is written and read there and not in
        ' the user's data folder.
        Dim config As New XMLNotifications With {.m_DataPath = TestFolder()}
        config.m_EmailConfig = New XMLNotifications.EmailConfig With {.SMTPServer = "mail.example", .UseSSL = True, .Port = 587, .UserID = "u", .Password = "p", .BCC = "copy@example"}
        config.WriteEmailConfig()
        Dim read As New XMLNotifications With {.m_DataPath = config.m_DataPath}
        read.ReadEmailConfig()
        ' Comparing the whole value checks that every setting written comes back, BCC included.
        Assert.Equal(config.m_EmailConfig, read.m_EmailConfig)

        ' This file has no BCC element, yet it still reads, and the other settings take its
        ' values.
        IO.File.WriteAllText(Path.Combine(config.m_DataPath, "NagsterEmailConfig.xml"), "<Table><EmailConfig><SMTPServer>other</SMTPServer><UseSSL>False</UseSSL><Port>25</Port><UserID /><Password /></EmailConfig></Table>")
        read.ReadEmailConfig()
        Assert.Equal("other", read.m_EmailConfig.SMTPServer)
        Assert.False(read.m_EmailConfig.UseSSL)
        ' BCC keeps the value from the earlier read when the file has none.
        Assert.Equal("copy@example", read.m_EmailConfig.BCC)
    End Sub
End Class
