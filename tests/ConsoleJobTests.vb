''' <summary>
''' The console jobs, each through Nagster.exe started as a child process against the sample
''' database and the local SMTP server, every run an evaluation run.
''' </summary>
Public Class ConsoleJobTests

    <Fact>
    Public Sub ScheduledRunMailsEachRecipientOnceAndRecordsTheRun()
        ' The marker goes into the subject, and mails are looked up by it, so each test counts
        ' only the messages that carry its own marker.
        Dim home As String = DataHome(), subject As String = Marker()
        Dim file As String = NotificationsFile(home, False, Notification("Overdue " & subject, TaskSql(subject), True))

        ' The path is quoted so that it stays one argument. With no second argument, the program
        ' runs its scheduled cycle.
        Dim output As String = RunNagster(home, """" & file & """")
        Assert.Contains("Nagster - Copyright 2012 Example Vendor", output)
        Assert.Contains("Loaded Number of notifications: 1", output)
        ' Three recipients get three separate messages, each with the same Cc, rather than one
        ' mail addressed to all of them.
        Dim sent As List(Of String) = Mails(subject, 3)
        Assert.Equal(3, sent.Count)
        Assert.Contains("To: alice@localhost", sent(0))
        Assert.Contains("To: bob@localhost", sent(1))
        Assert.Contains("To: carol@localhost", sent(2))
        Assert.All(sent, Sub(m) Assert.Contains("Cc: boss@localhost", m))
        ' The first mail's body is an HTML table: a silver header row with the column name, then
        ' one row per task, with the signature text directly after the closing table tag.
        Assert.Contains("<TR bgcolor=silver><TD>Task</TD></TR><TD>Send the quarterly report</TD></TR><TD>Renew the server certificate</TD></TR></table>Nagster", sent(0))
        ' The run is recorded under the notification's name in the ExecTimes file in the same data
        ' folder as the log, and the second start below reads it back.
        Assert.Contains("Overdue " & subject, IO.File.ReadAllText(Path.Combine(home, "Nagster", "test.XML-ExecTimes.xml")))

        ' A second start before ExecuteEveryXDays have passed sends nothing.
        RunNagster(home, """" & file & """")
        ' Only the three mails from the first run exist, so the second start added none.
        Assert.Equal(3, Mails(subject).Count)
    End Sub

    <Fact>
    Public Sub CommandLineRunsTheNotificationAtOnceAndEnds()
        Dim home As String = DataHome(), subject As String = Marker()
        ' A run time of 23:59:59 is not yet due during the day, so the mails below come only from
        ' naming the notification on the command line.
        Dim file As String = NotificationsFile(home, False, Notification(subject, TaskSql(subject), True, "23:59:59"))

        ' The second argument is the 1-based number of the notification to run, as the echoed
        ' parameter shows.
        Dim output As String = RunNagster(home, """" & file & """ 1")
        Assert.Contains("Working in command line parameter mode.  Processing paramater: 1", output)
        Assert.Contains("Wait one minute to allow for review.", output)
        Assert.Equal(3, Mails(subject, 3).Count)
    End Sub

    <Fact>
    Public Sub HtmlPreviewWritesOneEmailPerRunOfRecipientsAndSendsNothing()
        Dim home As String = DataHome(), subject As String = Marker()
        ' The rows ordered by n have the recipients a, a, b, a. Consecutive rows with the same
        ' Email_To make one mail, so the preview holds three mails, not two, and the first mail
        ' lists rows 1 and 2.
        Dim sql As String = "SELECT 'nagster@localhost' AS ""From"", t AS Email_To, 'cc@localhost' AS Email_CC, '" & subject & "' AS Subject, 'Rows:' AS Body, 'Sig' AS Signature, n AS ""N"" " &
            "FROM (VALUES ('a@localhost', 1), ('a@localhost', 2), ('b@localhost', 3), ('a@localhost', 4)) v(t, n) ORDER BY n"
        Dim file As String = NotificationsFile(home, False, Notification(subject, sql, True))

        RunNagster(home, """" & file & """ HTML")
        ' The preview is written next to the notifications file, under its name plus a number and
        ' .htm. The second HTML run below writes number 2.
        Dim html As String = IO.File.ReadAllText(file & "1.htm")
        ' The To lines read a, b, a in page order. A recipient is merged only with adjacent rows,
        ' not with an earlier run of rows.
        Assert.Equal({"a@localhost", "b@localhost", "a@localhost"}, Text.RegularExpressions.Regex.Matches(html, "<p>To: (.*?)</p>").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value))
        Assert.Contains("<p>cc: cc@localhost</p>", html)
        ' The first mail's table ends after rows 1 and 2, and the Signature column's value follows
        ' the table.
        Assert.Contains("<TD>N</TD></TR><TD>1</TD></TR><TD>2</TD></TR></table>Sig", html)
        ' The same file that was written is the one recorded in OpenLog as opened.
        Assert.Contains("opened " & file & "1.htm", IO.File.ReadAllText(OpenLog))
        ' A preview sends no mail and records no run time, so a later scheduled run is not
        ' affected.
        Assert.Empty(Mails(subject))
        Assert.False(IO.File.Exists(Path.Combine(home, "Nagster", "test.XML-ExecTimes.xml")))

        RunNagster(home, """" & file & """ HTML")
        Assert.Contains("<p>To: b@localhost</p>", IO.File.ReadAllText(file & "2.htm"))
    End Sub

    <Fact>
    Public Sub TestModeSendsOnlyToTheOverrideAddress()
        Dim home As String = DataHome(), subject As String = Marker()
        Dim file As String = NotificationsFile(home, False, Notification(subject, TaskSql(subject), True, "23:59:59"))
        ' EMAILOVERRIDE followed by an address sends every mail to that address only.
        RunNagster(home, """" & file & """ EMAILOVERRIDE someone@localhost")
        Dim sent As List(Of String) = Mails(subject, 3)
        Assert.Equal(3, sent.Count)
        Assert.All(sent, Sub(m) Assert.Contains("To: someone@localhost", m))
        ' Override mails get a "Test: " prefix on the subject and lose the Cc, so none of the
        ' original recipients get a copy.
        Assert.All(sent, Sub(m) Assert.Contains("Subject: Test: " & subject, m))
        Assert.All(sent, Sub(m) Assert.DoesNotContain("Cc:", m))

        ' EmailTestModeON in the file, and no address: the setting EmailAddressToSendTestTo.
        Dim second As String = Marker()
        ' A fresh marker keeps the lookup below from counting the three override mails sent above.
        file = NotificationsFile(home, True, Notification(second, TaskSql(second), True, "23:59:59"))
        RunNagster(home, """" & file & """")
        Assert.All(Mails(second, 3), Sub(m) Assert.Contains("To: test@localhost", m))
    End Sub

    <Fact>
    Public Sub MissingColumnsNoRowsAndDisabledNotificationsSendNothing()
        Dim home As String = DataHome(), subject As String = Marker()
        ' The query lacks both Email_CC and Signature. Each missing column is reported, not only
        ' the first, and nothing is sent.
        Dim file As String = NotificationsFile(home, False, Notification("Missing", "SELECT 'nagster@localhost' AS ""From"", 'a@localhost' AS Email_To, '" & subject & "' AS Subject, 'b' AS Body", True))
        Dim output As String = RunNagster(home, """" & file & """")
        Assert.Contains("One of the required column names was not found: Email_CC", output)
        Assert.Contains("One of the required column names was not found: Signature", output)

        ' LIMIT 0 keeps the task query's columns but returns no rows, and the output reports this
        ' by notification name.
        file = NotificationsFile(home, False, Notification("Empty", TaskSql(subject) & " LIMIT 0", True))
        Assert.Contains("SQL returned no rows for notification: Empty", RunNagster(home, """" & file & """"))

        file = NotificationsFile(home, False, Notification("Off", TaskSql(subject), False))
        ' A disabled notification is skipped with a message instead of being run.
        Assert.Contains("Notification: Off is disabled.  No actions taken.", RunNagster(home, """" & file & """"))
        ' None of the three runs sent a mail with this marker.
        Assert.Empty(Mails(subject))
    End Sub

    <Fact>
    Public Sub LogReachesConsoleAndFileAndALevelOneErrorIsMailed()
        ' The alert marker becomes the local part of the error address, so the error mail is found
        ' by it.
        Dim home As String = DataHome(), alert As String = Marker()
        ' A copy of the program whose settings mail level-1 errors.
        Dim programFolder As String = TestFolder()
        Dim exe As String = Path.Combine(programFolder, "Nagster.exe")
        IO.File.Copy(Path.Combine(BinFolder, "Nagster.exe"), exe)
        ' The search text must match the config file exactly, with an LF line break and eight
        ' spaces of indent. If the layout differs, Replace changes nothing and no error mail would
        ' be sent.
        IO.File.WriteAllText(exe & ".config", IO.File.ReadAllText(Path.Combine(BinFolder, "Nagster.exe.config")).Replace(
            "<setting name=""EmailAddressToSendErrTo"" serializeAs=""String"">" & vbLf & "        <value></value>",
            "<setting name=""EmailAddressToSendErrTo"" serializeAs=""String"">" & vbLf & "        <value>" & alert & "@localhost</value>"))
        ' The misspelled keyword makes the database report a syntax error, which the program logs
        ' and mails as a level-1 error.
        Dim file As String = NotificationsFile(home, False, Notification("Broken", "SELEC nothing", True))

        ' The copied program runs instead of the one in the bin folder, so the changed setting
        ' applies only to this test.
        Dim output As String = RunNagster(home, """" & file & """", exe)
        Dim log As String = IO.File.ReadAllText(Path.Combine(home, "Nagster", "Nagster.log"))
        ' Each line must reach both the console output and the log file.
        For Each line As String In {"Nagster - Copyright 2012 Example Vendor", "Executing Notification: Broken", "syntax error"}
            Assert.Contains(line, output)
            Assert.Contains(line, log)
        Next
        ' DebugLoggingLevel 2 drops the level-3 lines.
        Assert.DoesNotContain("Nagster Timer activated", log)
        ' Exactly one error mail reaches the address set in the copied config.
        Dim sent As List(Of String) = Mails(alert, 1)
        Assert.Single(sent)
        Assert.Contains("Level 1 error message", sent(0))
    End Sub

    <Fact>
    Public Sub AWrongKeyInTheLicenceFileGivesTheEvaluation()
        Dim home As String = DataHome()
        ' The licence file holds three lines ending in a key. This key does not match, so the
        ' program falls back to evaluation mode.
        IO.File.WriteAllLines(Path.Combine(home, "Nagster", "Nagster.lic"), {"Jane Doe", "12345", "0123-4567-89AB-CDEF-GHJK-LMNP-RSTV"})
        Dim file As String = NotificationsFile(home, False, Notification("Off", "SELECT 1", False))
        Dim output As String = RunNagster(home, """" & file & """")
        ' The notification is disabled, so only the licence handling is checked here.
        Assert.Contains("This is an evaluation version of the softare which will only process the first notification.", output)
        Assert.DoesNotContain("licensed to", output)
    End Sub
End Class
