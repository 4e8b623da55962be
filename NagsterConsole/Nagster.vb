' Runs scheduled database queries and turns each result set into grouped HTML emails, or writes
' them to a local .htm file instead. setup must run first: it resolves paths, reads the email
' configuration and command-line switches, loads the notification XML and its own exec-times
' record, and checks the license file. A timer then calls ExecuteNagsterCycle repeatedly, which
' either runs notifications named by number on the command line or asks TimeToNotify about each
' one. ExecuteNotification runs a notification's SQL over ODBC and streams rows through
' PutTogetherEmail and FinishThisEmail, which pass the pending recipient, subject and body between
' them through ByRef arguments. Fields for test mode, HTML mode and licensing decide whether mail
' is sent, exec times are saved and the timer restarts.
Imports System.IO
Imports System.Timers

Public Class Nagster
    Public m_AppPath As String
    Public m_DataPath As String
    Public CurrentTime As DateTime
    Public apptype As String
    ''' <summary>
    ''' Created fresh for each notification in ExecuteNotification and destroyed when that
    ''' notification finishes.
    ''' </summary>
    Dim DB As CALTEDEXData
    ''' <summary>
    ''' Set by the HTML argument, but setup clears it again when email test mode is on, so test mode
    ''' wins.
    ''' </summary>
    Dim m_HTMLMode As Boolean = False

    Dim myXMLNotifications As New XMLNotifications
    Private Log As ApplicationLog
    ''' <summary>
    ''' Opened by FindAnAvailableHTMLFile through OpenIt and written only by ADDToHTML, so it is set
    ''' only in HTML mode.
    ''' </summary>
    Dim m_StreamWriterForHTML As StreamWriter

    'Command Line Parameter Values
    Dim XMLFile As String  'used to specify an alternate XML file for Notifications 
    Dim HTMLOutputFile As String
    ''' <summary>
    ''' Starts from the application setting and is replaced by any argument containing "@";
    ''' FinishThisEmail uses it as the recipient only in test mode.
    ''' </summary>
    Dim m_OverrideEmailAddress As String

    'licensing variables
    Private m_LicenseStreamReader As StreamReader
    ''' <summary>
    ''' Appended to the permit line from the license file before the key is validated.
    ''' </summary>
    Private Const MyProductName As String = "NagsterV1.0"
    ''' <summary>
    ''' Stays "Evaluation" unless a license validates; other methods compare against that exact text
    ''' to limit processing to one notification.
    ''' </summary>
    Public m_Licencee As String

    ''' <summary>
    ''' Returns False when the notification XML fails to load or any step throws, and the log then
    ''' records that the timer is turned off.
    ''' </summary>
    Public Function setup(ByVal pAppType As String, pcmdlineparams As String()) As Boolean
        Dim paramater As String
        Dim setupokay As Boolean = True
        Dim debug As Boolean = False
        Dim XMLFileNotExtender As String

        Try
            m_AppPath = Path.GetFullPath(System.AppDomain.CurrentDomain.BaseDirectory)
            m_DataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Nagster"
            XMLFile = m_DataPath + "\NagsterNotificationSamples.XML"

            apptype = pAppType
            Log = New ApplicationLog(apptype, m_DataPath + "\Nagster.log")

            m_OverrideEmailAddress = My.Settings.EmailAddressToSendTestTo

            myXMLNotifications.ReadEmailConfig()
            MailHelper.Setup(myXMLNotifications.m_EmailConfig.SMTPServer, myXMLNotifications.m_EmailConfig.UseSSL, myXMLNotifications.m_EmailConfig.Port, myXMLNotifications.m_EmailConfig.UserID, myXMLNotifications.m_EmailConfig.Password, myXMLNotifications.m_EmailConfig.BCC)

            Log.WriteToLog(2, "Nagster - Copyright 2012 Example Vendor")

            If pcmdlineparams.Length > 0 Then
                For Each paramater In pcmdlineparams
                    If UCase(paramater) = "HTML" Then
                        Log.WriteToLog(2, "Paramater HTML found. Output will be in HTML instead of emails.")
                        m_HTMLMode = True
                    ElseIf UCase(paramater) = "EMAILOVERRIDE" Then
                        Log.WriteToLog(2, "Paramater EMAILOVERRIDE found. The email address will be overidden for testing.")
                        debug = True
                    ElseIf InStr(UCase(paramater), ".XML", CompareMethod.Text) > 0 Then
                        Log.WriteToLog(2, "Alternate XML file paramater found.  Using this file: " & paramater)
                        XMLFile = paramater
                    ElseIf InStr(UCase(paramater), "@", CompareMethod.Text) > 0 Then
                        Log.WriteToLog(2, "Override email address parameter found: " & paramater)
                        m_OverrideEmailAddress = paramater
                    End If
                Next
            End If

            If myXMLNotifications.LoadXMLSettings(XMLFile) Then
                ' LastIndexOfAny is 0-based and Mid is 1-based, and the "\" put in front shifts the
                ' name by one, so the result keeps the last backslash or slash. For "C:\d\x.XML",
                ' LastIndexOfAny gives 4 and Mid(…, 6) gives "\x.XML"; "/d/x.XML" gives "/x.XML". A
                ' name with no separator gives -1 and Mid(…, 1), so "x.XML" gives "\x.XML".
                XMLFileNotExtender = Mid("\" & XMLFile, XMLFile.LastIndexOfAny({"\"c, "/"c}) + 2)
                ' Each notification file keeps its own last-run record; for "C:\d\x.XML" this
                ' reads m_DataPath & "\x.XML-ExecTimes.xml".
                myXMLNotifications.ReadExecTimes(m_DataPath + XMLFileNotExtender + "-ExecTimes.xml")
                ' EMAILOVERRIDE forces test mode on, but the loaded XML settings can also turn it
                ' on without the argument.
                If debug Then
                    myXMLNotifications.EmailTestModeON = True
                End If
                If myXMLNotifications.EmailTestModeON Then
                    m_HTMLMode = False
                End If
                If m_HTMLMode Then
                    ' Starts from the XML path; FindAnAvailableHTMLFile appends a number and
                    ' ".htm" and writes the chosen path back.
                    HTMLOutputFile = XMLFile
                    FindAnAvailableHTMLFile(HTMLOutputFile)
                End If
                If LicenseFoundAndValidated() Then
                    Log.WriteToLog(2, "This product is licensed to: " & m_Licencee)
                Else
                    Log.WriteToLog(2, "This is an evaluation version of the softare which will only process the first notification.")
                End If
                Log.WriteToLog(2, "Loaded Number of notifications: " & UBound(myXMLNotifications.Notifications) + 1)
                ' Placed an hour in the past so the 65-second throttle in ExecuteNagsterCycle does
                ' not hold back the first cycle.
                CurrentTime = Now.AddHours(-1)
            Else
                Log.WriteToLog(1, "Since setup failed, turning off timer.")
                setupokay = False
            End If

        Catch ex As Exception
            Log.showExceptions(ex)
            Log.WriteToLog(1, "Since setup failed, turning off timer.")
            setupokay = False
        End Try

        Return setupokay
    End Function

    ''' <summary>
    ''' Reads three lines from the license file in order: licensee, permit, key code. A missing file
    ''' or a key that fails validation leaves m_Licencee as "Evaluation".
    ''' </summary>
    Function LicenseFoundAndValidated() As Boolean
        Dim keylicensee As String
        Dim KeyPermit As String
        Dim KeyCode As String
        Dim Result As Boolean = False

        m_Licencee = "Evaluation"
        If OpenLicenseFile(m_DataPath + "\Nagster.lic") Then
            keylicensee = m_LicenseStreamReader.ReadLine
            KeyPermit = m_LicenseStreamReader.ReadLine
            KeyCode = m_LicenseStreamReader.ReadLine
            If IsKeyValid(KeyCode, keylicensee, KeyPermit) Then
                Result = True
                m_Licencee = keylicensee
            End If
        End If

        Return Result
    End Function
    ''' <summary>
    ''' The key code has its dashes removed, is base32-decoded to a binary string and converted to
    ''' hex, then checked against the user name and the permit joined with MyProductName. Neither
    ''' ByRef argument is changed here.
    ''' </summary>
    Private Function IsKeyValid(ByVal KeyCode As String, ByRef UserName As String, ByRef ProdName As String) As Boolean
        Dim strCode As String
        Dim strHex As String

        Dim blnValid As Boolean = False
        strCode = StrFuncs.Base32Dec(StrFuncs.RemoveDashes(KeyCode))
        strHex = StrFuncs.BinStrToHexStr(strCode)

        blnValid = Global.NagsterConsole.KeyCode.ValidateKeyCode(strHex, UserName, ProdName + MyProductName)
        Return blnValid
    End Function

    Public Function OpenLicenseFile(ByVal pLogFile As String) As Boolean
        Dim Result As Boolean = False
        ' False only when the file is absent; the reader is kept in a field for
        ' LicenseFoundAndValidated to read.
        If System.IO.File.Exists(pLogFile) Then
            m_LicenseStreamReader = New StreamReader(pLogFile)
            Result = True
        End If
        Return Result
    End Function

    Public Sub shutdown()
        Log.WriteToLog(2, "Shutting down.")
    End Sub

    Public Sub ExecuteNagsterCycle(ByRef pTimer As Timers.Timer, ByVal pcmdlineparams As String())
        Dim paramater As String
        Dim CounterofProcessedNotifications As Integer = 0
        Dim CommandLineNotification As Integer

        Try
            ' Disabled first so the timer cannot re-enter while a cycle runs; the 5-second
            ' interval makes the cycle poll.
            pTimer.Enabled = False
            pTimer.Interval = 5000
            'This should limit use of this check to at most once every functional minute.
            If Format(Now, "ss") <> "00" And Format(Now, "ss") <> "" Then
                If Now.Subtract(CurrentTime).TotalSeconds <= 65 Then
                    pTimer.Enabled = True
                    Exit Sub
                End If
            End If

            Log.WriteToLog(3, "Nagster Timer activated " & TimeOfDay)

            CurrentTime = Now
            If pcmdlineparams.Length > 0 Then
                For Each paramater In pcmdlineparams
                    ' A text whose upper and lower case forms are equal has no letters, so "3"
                    ' counts as a notification number and runs Notifications(2). A letterless text
                    ' that is not numeric makes CInt throw, and the Catch below logs it and ends
                    ' the loop.
                    If UCase(paramater) = LCase(paramater) Then
                        Log.WriteToLog(2, "Working in command line parameter mode.  Processing paramater: " & paramater)
                        CounterofProcessedNotifications += 1
                        'This means that the command line paramater is all numbers
                        CommandLineNotification = CInt(paramater)
                        If CommandLineNotification >= 1 And CommandLineNotification <= UBound(myXMLNotifications.Notifications) + 1 Then
                            ExecuteNotification(myXMLNotifications.Notifications(CommandLineNotification - 1))
                        Else
                            Log.WriteToLog(2, "The Notification number specificed is invalid.")
                        End If
                        If m_Licencee = "Evaluation" Then
                            Log.WriteToLog(2, "This is an unregistered version of the software which will only process the first notification.")
                            Exit For
                        End If
                    End If
                Next
                pTimer.Enabled = False
                ' After any numbered notification the process waits a minute and ends with End, so
                ' the scheduled check below never runs; without numbered arguments control falls
                ' through to it.
                If CounterofProcessedNotifications > 0 Then
                    Log.WriteToLog(2, "Processed " & CounterofProcessedNotifications & " notifications at " & CurrentTime & ".")
                    Console.WriteLine("Wait one minute to allow for review.")
                    If m_HTMLMode Then OpenWithShell(HTMLOutputFile)

                    Threading.Thread.Sleep(60000)  ' (1000 = 1 second)
                    'This was found in Help Doc KB 301188 How To Close A Visual Basic System.Console Application
                    End
                End If
            End If
            CheckTimeForNotifications()
        Catch ex As Exception
            Log.showExceptions(ex)
        End Try

        Log.WriteToLog(3, "Execute Nagster Cycle Complete " & TimeOfDay)

        ' In test mode the timer stays off, so only one cycle runs.
        If myXMLNotifications.EmailTestModeON = False Then
            pTimer.Enabled = True
        Else
            Log.WriteToLog(2, "Test Mode so timer not enabled." & TimeOfDay)
        End If

    End Sub

    ''' <summary>
    ''' With an evaluation license, processing stops after the first notification that fires, and
    ''' End then ends the whole process after the first scheduled check, whether or not anything
    ''' fired.
    ''' </summary>
    Public Sub CheckTimeForNotifications()
        Dim counterofprocessednotificaitons As Integer = 0

        For Each myNotification As XMLNotifications.StructNotification In myXMLNotifications.Notifications
            If TimeToNotify(myNotification.Name, myNotification.ExecuteTime1, myNotification.ExecuteEveryXDays) Then
                Log.WriteToLog(2, "Executing Notification: " & myNotification.Name & " " & TimeOfDay)
                ExecuteNotification(myNotification)
                counterofprocessednotificaitons += 1
                If m_Licencee = "Evaluation" Then
                    Log.WriteToLog(2, "This is an unregistered version of the software which will only process the first notification.")
                    Exit For
                End If
            End If
        Next
        If counterofprocessednotificaitons > 0 Then
            Log.WriteToLog(2, "Processed " & counterofprocessednotificaitons & " notifications at " & CurrentTime & ".")
            If m_HTMLMode Then OpenWithShell(HTMLOutputFile)
        End If
        If m_Licencee = "Evaluation" Then End
    End Sub

    ''' <summary>
    ''' Test mode returns True for every notification. Otherwise it is True once today's configured
    ''' time has passed and today is at least ExecuteEveryXDays after the last run's date. With
    ''' "08:00", 1 day and a last run yesterday, a cycle at 08:05 returns True; the run records
    ''' today, so later cycles return False. With 0 days, every cycle after the time returns True.
    ''' </summary>
    Public Function TimeToNotify(ByVal pName As String, ByVal pExecutionTime As String, pExecuteEveryXDays As Integer) As Boolean
        Dim Result As Boolean = False  'default if nothing else applies
        Dim LastExecTime As DateTime
        Dim TodaysExecTime As DateTime

        'Return True if this is test mode
        If myXMLNotifications.EmailTestModeON Then
            Result = True
        Else
            'Find out then if this notificaiton should be executed today.
            TodaysExecTime = CDate(Today & " " & pExecutionTime)
            ' Compares with CurrentTime, which is set at the start of the cycle, not with Now.
            If TodaysExecTime < CurrentTime Then
                LastExecTime = CDate(myXMLNotifications.GetExecTime(pName))
                If Today >= LastExecTime.Date.AddDays(pExecuteEveryXDays) Then
                    Result = True
                End If
            End If
        End If

        Return Result
    End Function

    Public Sub ExecuteNotification(ByVal pNotification As XMLNotifications.StructNotification)
        ' The run is recorded before the enabled check and before the query, so a disabled or
        ' failing notification still counts as executed for scheduling.
        If myXMLNotifications.EmailTestModeON = False And m_HTMLMode = False Then
            Log.WriteToLog(3, "For notification: " & pNotification.Name & " updating last execution time.")
            myXMLNotifications.UpdateExecTimes(pNotification.Name, CurrentTime)
        Else
            Log.WriteToLog(2, "Running in test mode.  The last execution time won't be updated.")
        End If

        ' Disabled notifications are still run in test mode and HTML mode, so they can be
        ' previewed.
        If pNotification.Enabled = False And myXMLNotifications.EmailTestModeON = False And m_HTMLMode = False Then
            Log.WriteToLog(2, "Notification: " & pNotification.Name & " is disabled.  No actions taken.")
            Exit Sub
        End If

        Dim lastemailto As String = "init"
        Dim lastemailcc As String = ""
        Dim pSubject As String = ""
        Dim pBody As String = ""
        Dim pSignature As String = ""
        Dim pFrom As String = ""

        Try
            ' ODBCDBNum is 1-based, while the connection-string array is 0-based.
            DB = New CALTEDEXData(apptype, myXMLNotifications.ODBCconnectionString(pNotification.ODBCDBNum - 1), Log)
            'Run the SELECT Statement using the routine in the CALTEDEXData class.
            Dim reader As Data.Odbc.OdbcDataReader = DB.ExecuteSimpleReader(pNotification.SQL)
            If reader.HasRows Then

                ' Exit Try leaves no email built and goes straight to the cleanup below.
                If ColumnValidationsPassed(reader) = False Then Exit Try

                ' Rows are grouped by consecutive Email_To values, so the query must sort by
                ' recipient. Rows for a, a, b give one email to a with two table rows and one to
                ' b; an order of a, b, a gives two separate emails to a.
                While reader.Read()
                    ' PutTogetherEmail writes the row's Email_To back through its ByRef argument,
                    ' so after the first row "init" no longer matches anything.
                    If lastemailto = NoNull(reader("Email_To")) Or lastemailto = "init" Then
                        PutTogetherEmail(lastemailto, lastemailcc, pSubject, pSignature, pFrom, pBody, reader)
                    Else
                        'Finish the email and send it off.
                        FinishThisEmail(lastemailto, lastemailcc, pSubject, pSignature, pFrom, pBody, reader)
                        'Get ready for the next email.
                        pBody = ""
                        ' Clearing pBody makes PutTogetherEmail start a new paragraph and header
                        ' row for the next recipient.
                        PutTogetherEmail(lastemailto, lastemailcc, pSubject, pSignature, pFrom, pBody, reader)
                    End If
                End While
                'Finish the last email and send it off.
                FinishThisEmail(lastemailto, lastemailcc, pSubject, pSignature, pFrom, pBody, reader)
            Else
                Log.WriteToLog(2, "SQL returned no rows for notification: " & pNotification.Name & " " & TimeOfDay)
            End If
        Catch ex As Exception
            Log.showExceptions(ex)
        End Try

        ' This runs even when the query throws, because the Catch above swallows the exception.
        ' DB is Nothing when creating it threw, e.g. for an ODBCDBNum with no connection string.
        If DB IsNot Nothing Then DB.Destroy()
        DB = Nothing
    End Sub

    Public Sub FinishThisEmail(ByRef peMailTo As String, ByRef pEmailCC As String, ByRef pSubject As String, ByRef pSignature As String, ByRef pFrom As String, ByRef pBody As String, ByRef myreader As Data.Odbc.OdbcDataReader)
        ' Skips rows where To and CC are both empty, which PutTogetherEmail also leaves without a
        ' body.
        If peMailTo <> "" Or pEmailCC <> "" Then  '9/26/2013
            pBody = pBody & "</table>" & pSignature
            ' Test mode sends only to the override address with "Test: " before the subject, HTML
            ' mode writes to the file, and otherwise the real recipients get the mail followed by
            ' a pause of PauseBetweenEmails milliseconds.
            If myXMLNotifications.EmailTestModeON Then
                MailHelper.SendMailMessage(pFrom, m_OverrideEmailAddress, "", "", "Test: " & pSubject, pBody)
                Log.WriteToLog(2, "Test Mode: " & peMailTo & pSubject & TimeOfDay)
            ElseIf m_HTMLMode Then
                ADDToHTML(pFrom, peMailTo, pEmailCC, pSubject, pBody)
            Else
                MailHelper.SendMailMessage(pFrom, peMailTo, "", pEmailCC, pSubject, pBody)
                Threading.Thread.Sleep(My.Settings.PauseBetweenEmails)  ' (1000 = 1 second) so that we dont send too many emails too fast to the server.
            End If
        End If  '9/26/2013
    End Sub

    ''' <summary>
    ''' Columns 0 to 5 are taken to be the header fields, and every column from index 6 on becomes a
    ''' table column. Subject, signature and sender are reread on every row, so the last row of a
    ''' group decides them. The column-name header is built only when pBody is empty, that is on a
    ''' recipient's first row.
    ''' </summary>
    Public Sub PutTogetherEmail(ByRef peMailTo As String, ByRef pEmailCC As String, ByRef pSubject As String, ByRef pSignature As String, ByRef pFrom As String, ByRef pBody As String, ByRef myreader As Data.Odbc.OdbcDataReader)
        Dim DataColumnIterator As Integer 'Used in loops when processing columns in the reader.
        Dim StartDataColumn As Integer = 6

        peMailTo = NoNull(myreader("Email_To"))
        pEmailCC = NoNull(myreader("Email_CC")) '9/26/2013
        If peMailTo <> "" Or pEmailCC <> "" Then '9/26/2013
            pSubject = NoNull(myreader("Subject"))
            pSignature = NoNull(myreader("Signature"))
            pFrom = NoNull(myreader("From"))
            If pBody = "" Then
                pBody = "<P>" & myreader("Body") & "</P><table border=""1"">  <TR bgcolor=silver>"
                For DataColumnIterator = StartDataColumn To myreader.FieldCount - 1
                    pBody = pBody & "<TD>" & myreader.GetName(DataColumnIterator) & "</TD>"
                Next
                pBody = pBody & "</TR>"
            End If
            For DataColumnIterator = StartDataColumn To myreader.FieldCount - 1
                pBody = pBody & "<TD>" & NoNull(myreader(DataColumnIterator)) & "</TD>"
            Next
            pBody = pBody & "</TR>"
        End If  '9/26/2013
    End Sub

    ''' <summary>
    ''' Checks all six columns instead of stopping at the first failure, so the log lists every
    ''' missing name.
    ''' </summary>
    Public Function ColumnValidationsPassed(ByVal reader As Data.Odbc.OdbcDataReader) As Boolean
        ColumnValidationsPassed = True

        If ColumnValidation(reader, "From") = False Then ColumnValidationsPassed = False
        If ColumnValidation(reader, "Email_To") = False Then ColumnValidationsPassed = False
        If ColumnValidation(reader, "Email_CC") = False Then ColumnValidationsPassed = False
        If ColumnValidation(reader, "Subject") = False Then ColumnValidationsPassed = False
        If ColumnValidation(reader, "body") = False Then ColumnValidationsPassed = False
        If ColumnValidation(reader, "Signature") = False Then ColumnValidationsPassed = False

    End Function

    ''' <summary>
    ''' Any exception raised by looking up the column counts as the column being missing.
    ''' </summary>
    Public Function ColumnValidation(ByVal reader As Data.Odbc.OdbcDataReader, ByVal column As String) As Boolean
        ColumnValidation = True
        Try
            Dim value As Object = reader(column)
        Catch ex As Exception
            ColumnValidation = False
            Log.WriteToLog(2, "One of the required column names was not found: " & column)
        End Try
    End Function

    ''' <summary>
    ''' DBNull becomes an empty string; any other value is converted by Visual Basic's implicit
    ''' conversion to String.
    ''' </summary>
    Public Function NoNull(ByVal input As Object) As String
        If IsDBNull(input) Then
            NoNull = ""
        Else
            NoNull = input
        End If
    End Function

    ''' <summary>
    ''' Only To and cc are escaped, so a name such as "Name &lt;a@b&gt;" shows as text, while from,
    ''' subject and body go into the page as HTML.
    ''' </summary>
    Public Sub ADDToHTML(ByVal from As String, ByVal recepient As String, ByVal cc As String, ByVal subject As String, ByVal body As String)
        m_StreamWriterForHTML.WriteLine("<p>From: " & from & "</p>")
        m_StreamWriterForHTML.WriteLine("<p>To: " & notags(recepient) & "</p>")
        m_StreamWriterForHTML.WriteLine("<p>cc: " & notags(cc) & "</p>")
        m_StreamWriterForHTML.WriteLine("<p>Subject: " & subject & "</p>")
        m_StreamWriterForHTML.WriteLine("<p>Email Body</p><p>" & body & "</p>")
    End Sub

    Function notags(ByRef pString As String) As String
        notags = pString.Replace("<", "&lt;").Replace(">", "&gt;")
    End Function

    ''' <summary>
    ''' Tries names from pHTMLFile &amp; "1.htm" to "99.htm" and takes the first that does not
    ''' exist, so with "x.XML1.htm" already present it uses "x.XML2.htm". AutoFlush keeps the file
    ''' current on disk for when OpenWithShell opens it.
    ''' </summary>
    Public Sub FindAnAvailableHTMLFile(ByRef pHTMLFile As String)
        Dim myFileStream As FileStream
        'First loop is to find an unused HTML file.
        For i As Integer = 1 To 99
            'Create the file if it doesn't exist
            If File.Exists(pHTMLFile & i & ".htm") = False Then
                'This loop statement will actually create an unused file.
                myFileStream = File.Create(pHTMLFile & i & ".htm")
                myFileStream.Close()
                'Open the file then exit the loop.
                If OpenIt(pHTMLFile & i & ".htm") Then
                    pHTMLFile = pHTMLFile & i & ".htm"

                    Exit For
                End If
            End If
        Next
        m_StreamWriterForHTML.AutoFlush = True

    End Sub

    ''' <summary>
    ''' Returns False instead of throwing when the file cannot be created, so the caller moves on to
    ''' the next number.
    ''' </summary>
    Private Function OpenIt(ByRef pHTMLFile As String) As Boolean
        Dim Result As Boolean
        Try
            Result = True
            m_StreamWriterForHTML = File.CreateText(pHTMLFile)
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

End Class
