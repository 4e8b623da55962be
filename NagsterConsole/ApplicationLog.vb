' Writes timestamped messages that pass a configured logging-level filter. In "Console" mode each
' message is echoed to the console and appended to a log file. Level-1 messages also send an email
' alert, limited by a minimum interval between sends. Each file write opens the log in append mode
' and closes it again, so the writer is open only during that one write. Exceptions raised while
' logging are printed to the console instead of being passed to the caller.
Imports System
Imports System.ComponentModel.Design
Imports System.Data.Odbc
Imports System.IO


Public Class ApplicationLog

    Dim apptype As String
    Private MyLog As New EventLog()
    Public m_StreamWriter As StreamWriter
    Dim m_LogFile As String
    ''' <summary>
    ''' Starts one full interval in the past so the first level-1 message can send an email at once.
    ''' With a 10-minute interval, the check at send time compares construction time against Now and
    ''' passes.
    ''' </summary>
    Private LastEmailSendTime As DateTime = Now.AddMinutes(My.Settings.MinMinutesBetweenEmails * -1)

    Public Sub New(ByVal pAppType As String, ByVal pLogFile As String)
        Try
            apptype = pAppType
            m_LogFile = pLogFile
        Catch ex As Exception
            If apptype = "Console" Then
                Console.WriteLine(Format(Now, "HH:mm:ss Error: ") & ex.Message)
            End If
        End Try
    End Sub

    Public Sub WriteToLog(ByVal pLoggingLevel As Integer, ByVal stringtowrite As String)
        Dim connection As OdbcConnection = Nothing
        Try


            Dim lcMessageToWrite As String = ""
            ' A message is shown only when the configured level is at least the message level. A
            ' setting of 2 shows levels 1 and 2 and hides level 3.
            If My.Settings.DebugLoggingLevel >= pLoggingLevel Then
                If apptype = "Service" Then

                ElseIf apptype = "Console" Then
                    Console.WriteLine(Format(Now, "HH:mm:ss") & "-  " & stringtowrite)

                    ' The text passed here already starts with HH:mm:ss, and the file writer adds
                    ' its own full timestamp, so file lines carry the time twice.
                    WriteToLog(Format(Now, "HH:mm:ss") & "-  " & stringtowrite)


                End If
            End If

            ' Email handling for level 1 runs whether or not the message passed the display filter
            ' above.
            If pLoggingLevel = 1 Then
                ' Needs a recipient, more than 10 characters of text and an elapsed interval. With
                ' a 5-minute interval and a last send at 10:00, a message at 10:04 is skipped and
                ' one at 10:06 is sent.
                If My.Settings.EmailAddressToSendErrTo <> "" And Len(stringtowrite) > 10 And LastEmailSendTime.AddMinutes(My.Settings.MinMinutesBetweenEmails) < Now Then
                    ' The time is recorded before sending, so a failed send still starts the
                    ' throttle window. The send error is caught by the outer handler.
                    LastEmailSendTime = Now
                    MailHelper.SendMailMessage("alerts@mailer.example", My.Settings.EmailAddressToSendErrTo, "", "", Now.Date & ": " & Environment.MachineName & " " & AppDomain.CurrentDomain.FriendlyName & " - Level 1 error message", Now.ToLongTimeString & " " & stringtowrite)

                End If


                stringtowrite = Replace(stringtowrite, "'", "", 1, -1, CompareMethod.Text)

                Try

                Catch Odbc As OdbcException
                    For Each err As OdbcError In Odbc.Errors
                        If (apptype = "Service") Then
                            System.Diagnostics.EventLog.WriteEntry(lcMessageToWrite, "Error in WriteToLog  " & err.Message, EventLogEntryType.Information)
                        ElseIf apptype = "Console" Then
                            Console.WriteLine("Error in WriteToLog" & err.Message)
                        End If
                    Next
                    DisposeConnection(connection)

                End Try
            End If
        Catch ex As Exception

            If apptype = "Console" Then
                Console.WriteLine(Format(Now, "HH:mm:ss") & "encountered an error within writetolog -  " & stringtowrite)
            End If
        End Try
    End Sub

    Public Sub showExceptions(ByVal er As Exception)
        WriteToLog(1, er.ToString())
    End Sub

    ''' <summary>
    ''' Calls Close only while the connection is not already closed.
    ''' </summary>
    Public Sub SafeConnectionClose(ByRef connection As OdbcConnection)
        If connection.State <> ConnectionState.Closed Then
            connection.Close()
        End If
    End Sub
    Public Sub DisposeConnection(ByRef connection As OdbcConnection)
        SafeConnectionClose(connection)
        connection.Dispose()
    End Sub

    ''' <summary>
    ''' Creates an empty file if it is missing and then opens an append writer with AutoFlush on.
    ''' The caller must close m_StreamWriter.
    ''' </summary>
    Public Sub OpenFile(ByVal pLogFile As String)
        If Not File.Exists(pLogFile) Then
            Dim fs As FileStream = File.Create(pLogFile)
            fs.Close()
        End If
        m_StreamWriter = File.AppendText(pLogFile)
        m_StreamWriter.AutoFlush = True
    End Sub

    ''' <summary>
    ''' Each call writes one line of the form "timestamp ID:processId: message". The writer is
    ''' closed in Finally, so the file handle is released even if the write throws.
    ''' </summary>
    Public Sub WriteToLog(ByVal lsMessageToWrite As String)
        OpenFile(m_LogFile)
        Dim lcProcess As Process = Process.GetCurrentProcess()
        Try
            m_StreamWriter.WriteLine(Now.ToString & " ID:" & lcProcess.Id & ": " & lsMessageToWrite)
        Finally
            m_StreamWriter.Close()
        End Try
    End Sub

End Class
