' Keeps notification definitions, connection strings and email settings in memory and moves them
' to and from XML files. LoadXMLSettings streams a settings file into the Notifications and
' ODBCconnectionString arrays, and WriteNotifications writes them back in the element order the
' loader relies on. A separate file of last-run times per notification name lives in ExecuteTimes.
' ReadExecTimes must run first, since it records the path that UpdateExecTimes and WriteExecTimes
' reuse and fills the array GetExecTime searches. Email settings sit in a fixed file under
' m_DataPath, written by WriteEmailConfig and read back by child position in ReadEmailConfig.
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO

Public Class XMLNotifications
    Private ODBCdbsNum As Integer
    ''' <summary>
    ''' Last-run time per notification name; Nothing until ReadExecTimes runs, and rewritten whole
    ''' by WriteExecTimes.
    ''' </summary>
    Private ExecuteTimes() As StructExecTime

    ''' <summary>
    ''' Stays True when the settings file has no EmailTestModeON element; WriteNotifications saves
    ''' it as 1 or 0, which CBool reads back.
    ''' </summary>
    Public EmailTestModeON As Boolean = True
    ''' <summary>
    ''' Shared by ReadExecTimes and ReadEmailConfig; each overwrites it with its own node list.
    ''' </summary>
    Public xmlnode As XmlNodeList
    ''' <summary>
    ''' Folder of the email config file; the writer here does not create it.
    ''' </summary>
    Public m_DataPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Nagster"
    Public DateTimeFormat As String
    Public DateFormat As String

    '' Notification settings
    Public Notifications(0) As StructNotification  '' This will store all scheduled tasks.
    Public ODBCconnectionString(0) As String '' Faster if global because we do not read the file every time
    Public m_EmailConfig As EmailConfig
    ''' <summary>
    ''' ReadEmailConfig reads the file's EmailConfig children by position in this field order.
    ''' </summary>
    Public Structure EmailConfig
        Public SMTPServer As String
        Public UseSSL As Boolean
        Public Port As Integer
        Public UserID As String
        Public Password As String
        Public BCC As String
    End Structure

    Public Structure StructNotification
        Public Name As String
        Public ExecuteTime1 As String
        Public ExecuteEveryXDays As Integer
        Public ODBCDBNum As Integer
        Public SQL As String
        Public Enabled As Boolean
    End Structure

    Public Structure StructExecTime
        Public Name As String
        Public LastExectuteTime As String
    End Structure

    Public Sub ClearData()
        ' Resets to the single empty slot that LoadXMLSettings fills with the first entry instead
        ' of growing past it.
        Notifications = New StructNotification(0) {}
        ODBCconnectionString = New String(0) {}
        Notifications(0).Name = ""
        Notifications(0).SQL = ""
        ODBCconnectionString(0) = ""
    End Sub

    Public Function LoadXMLSettings(ByVal pXMLFile As String) As Boolean
        Dim xmlReader As XmlTextReader = Nothing
        Dim KeyText As String = ""
        Dim Index As Integer
        Dim IndexODBC As Integer

        xmlReader = New XmlTextReader(pXMLFile)
        LoadXMLSettings = True

        ' With All, whitespace between elements arrives as whitespace nodes, not Text, so it does
        ' not reach the KeyText dispatch below.
        xmlReader.WhitespaceHandling = WhitespaceHandling.All
        ' A DOCTYPE is skipped rather than processed.
        xmlReader.DtdProcessing = DtdProcessing.Ignore
        Try
            ' Inside the Try, so after an error the arrays keep whatever entries were read up to
            ' that point.
            ClearData()
            Do While (xmlReader.Read())
                Select Case xmlReader.NodeType
                    Case XmlNodeType.Element
                        ' KeyText remembers the latest start tag and routes the next Text node.
                        ' ODBCdbNum and NotificationNum, which WriteNotifications emits, have no
                        ' case and are ignored, so numbering comes from order alone.
                        KeyText = xmlReader.Name
                        Exit Select
                    Case XmlNodeType.Text
                        Select Case KeyText

                            Case "ODBCdb"
                                ' The first ODBCdb fills slot 0 and later ones append; an empty
                                ' ODBCdb element yields no Text node and adds nothing.
                                If ODBCconnectionString(UBound(ODBCconnectionString)) <> "" Then
                                    ReDim Preserve ODBCconnectionString(UBound(ODBCconnectionString) + 1)
                                End If
                                IndexODBC = UBound(ODBCconnectionString)
                                ODBCconnectionString(IndexODBC) = xmlReader.Value


                            Case "EmailTestModeON"
                                EmailTestModeON = CBool(xmlReader.Value)

                            Case "NotificationName"
                                ' A NotificationName starts a record, and the fields after it go
                                ' to that record through Index. Each field must therefore follow
                                ' its name; fields before any name land in slot 0.
                                If Notifications(UBound(Notifications)).Name <> "" Then
                                    ReDim Preserve Notifications(UBound(Notifications) + 1)
                                End If
                                Index = UBound(Notifications)
                                Notifications(Index).Enabled = True ' Enabled by default
                                Notifications(Index).Name = xmlReader.Value

                            Case "NotificationExecuteTime1"
                                Notifications(Index).ExecuteTime1 = xmlReader.Value

                            Case "NotificationExecuteEveryXDays"
                                ' A CInt or CBool failure jumps to the Catch and makes the load
                                ' return False.
                                Notifications(Index).ExecuteEveryXDays = CInt(xmlReader.Value)

                            Case "NotificationODBCDBNum"
                                Notifications(Index).ODBCDBNum = CInt(xmlReader.Value)

                            Case "NotificationSQL"
                                ' ReadString takes the element's remaining text up to its end tag.
                                Notifications(Index).SQL = xmlReader.ReadString()

                            Case "NotificationEnabled"
                                Notifications(Index).Enabled = CBool(xmlReader.ReadString())

                        End Select
                        Exit Select
                    Case XmlNodeType.CDATA
                        Exit Select
                    Case XmlNodeType.ProcessingInstruction
                        Exit Select
                    Case XmlNodeType.Comment
                        Exit Select
                    Case XmlNodeType.XmlDeclaration
                        Exit Select
                    Case XmlNodeType.Document
                        Exit Select
                    Case XmlNodeType.DocumentType
                        Exit Select
                End Select
            Loop
            xmlReader.Close()
            ' Returns False only when neither a notification name nor a connection string was
            ' found.
            If UBound(Notifications) = 0 And UBound(ODBCconnectionString) = 0 _
            AndAlso (Notifications(0).Name = "" And ODBCconnectionString(0) = "") Then
                Console.Write("No notifications or odbc strings loaded.  The file format is not correct.")
                LoadXMLSettings = False
            End If

        Catch ex As Exception
            Console.Write("Cannot read file from disk. Original error: " & ex.Message)
            xmlReader.Close()
            LoadXMLSettings = False
        End Try
    End Function

    Dim ExecTimesFile As String

    Public Sub WriteNotifications(ByVal pFileToWrite As String)
        Dim Index As Integer

        ' Keeps one backup: an older .bak is deleted, then the current file becomes the .bak.
        If File.Exists(pFileToWrite) Then
            If File.Exists(pFileToWrite & ".bak") Then
                File.Delete(pFileToWrite & ".bak")
            End If

            File.Move(pFileToWrite, pFileToWrite & ".bak")
        End If

        Dim writer As New XmlTextWriter(pFileToWrite, System.Text.Encoding.UTF8)
        writer.WriteStartDocument(True)
        writer.Formatting = Formatting.Indented
        writer.Indentation = 2

        writer.WriteStartElement("NagsterNotifications")

        ' Empty slots are skipped; the ODBCdbNum written is the 1-based slot index and is not read
        ' back by LoadXMLSettings.
        For Index = 0 To UBound(ODBCconnectionString)
            If ODBCconnectionString(Index) <> "" Then
                writer.WriteStartElement("ODBCdbNum")
                writer.WriteString(CStr(Index + 1))
                writer.WriteEndElement()
                writer.WriteStartElement("ODBCdb")
                writer.WriteString(ODBCconnectionString(Index))
                writer.WriteEndElement()
            End If
        Next

        writer.WriteStartElement("EmailTestModeON")
        If EmailTestModeON Then
            writer.WriteString("1")
        Else
            writer.WriteString("0")
        End If
        writer.WriteEndElement()

        For Index = 0 To UBound(Notifications)
            ' Only notifications with both a name and SQL are saved; the rest are left out of the
            ' file.
            If Notifications(Index).Name <> "" And Notifications(Index).SQL <> "" Then
                writer.WriteStartElement("NotificationNum")
                writer.WriteString(CStr(Index + 1))
                writer.WriteEndElement()
                WriteNotificationStruct(Notifications(Index), writer)
            End If
        Next
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Close()
    End Sub

    ''' <summary>
    ''' Writes NotificationName first because LoadXMLSettings opens a record on that element and
    ''' attaches the later fields to it. Enabled is written with CStr of a Boolean, which CBool
    ''' parses back.
    ''' </summary>
    Public Sub WriteNotificationStruct(ByVal pNotification As StructNotification, ByVal writer As XmlTextWriter)
        writer.WriteStartElement("NotificationName")
        writer.WriteString(pNotification.Name.Trim())
        writer.WriteEndElement()

        writer.WriteStartElement("NotificationExecuteTime1")
        writer.WriteString(pNotification.ExecuteTime1)
        writer.WriteEndElement()

        writer.WriteStartElement("NotificationExecuteEveryXDays")
        writer.WriteString(CStr(pNotification.ExecuteEveryXDays))
        writer.WriteEndElement()

        writer.WriteStartElement("NotificationODBCDBNum")
        writer.WriteString(CStr(pNotification.ODBCDBNum))
        writer.WriteEndElement()

        writer.WriteStartElement("NotificationSQL")
        writer.WriteString(pNotification.SQL)
        writer.WriteEndElement()

        writer.WriteStartElement("NotificationEnabled")
        writer.WriteString(CStr(pNotification.Enabled))
        writer.WriteEndElement()
    End Sub

    Private Sub WriteExecTimes()
        Dim Index As Integer
        ' ExecTimesFile is set only by ReadExecTimes, so that must run first. Every entry is
        ' written, including the unnamed slot 0 created when no file existed.
        Dim writer As New XmlTextWriter(ExecTimesFile, System.Text.Encoding.UTF8)
        writer.WriteStartDocument(True)
        writer.Formatting = Formatting.Indented
        writer.Indentation = 2

        writer.WriteStartElement("Table")

        For Index = 0 To UBound(ExecuteTimes)
            createExecTimes(ExecuteTimes(Index).Name, ExecuteTimes(Index).LastExectuteTime, writer)
        Next

        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Close()
    End Sub

    Private Sub createExecTimes(ByVal pName As String, ByVal pExecuteTime As String, ByVal writer As XmlTextWriter)
        ' ReadExecTimes reads these two children by position, so Name must come before
        ' LastExectuteTime.
        writer.WriteStartElement("Notification")

        writer.WriteStartElement("Name")
        writer.WriteString(pName)
        writer.WriteEndElement()
        writer.WriteStartElement("LastExectuteTime")
        writer.WriteString(pExecuteTime)
        writer.WriteEndElement()

        writer.WriteEndElement()
    End Sub

    Public Sub ReadExecTimes(ByVal pfile As String)
        Dim fs As FileStream
        Dim xmlDoc As XmlDataDocument = New XmlDataDocument()
        Dim i As Integer
        ' No resolver, so external references are not fetched during Load.
        xmlDoc.XmlResolver = Nothing
        ExecTimesFile = pfile
        If File.Exists(ExecTimesFile) Then

            fs = New FileStream(ExecTimesFile, FileMode.Open, FileAccess.Read)
            Try
                xmlDoc.Load(fs)

                xmlnode = xmlDoc.GetElementsByTagName("Notification")

                ' Zero Notification elements give an empty array with upper bound -1, which the
                ' lookup loops treat as no entries.
                ReDim ExecuteTimes(xmlnode.Count - 1)
                For i = 0 To xmlnode.Count - 1
                    ' Children are read by position: the first is the name, the second the time.
                    ExecuteTimes(i).Name = xmlnode(i).ChildNodes.Item(0).InnerText.Trim()
                    ExecuteTimes(i).LastExectuteTime = xmlnode(i).ChildNodes.Item(1).InnerText.Trim()
                Next
            Finally
                fs.Close()
                fs.Dispose()
            End Try
        Else
            ' With no file, one empty entry is created so the UBound loops and ReDim Preserve have
            ' an array to work on.
            ReDim ExecuteTimes(0)
        End If
    End Sub

    Public Function GetExecTime(ByVal pNotificationToUpdate As String) As String
        Dim FoundData As Boolean = False
        Dim Index As Integer
        ' Finds the first entry with exactly this name; ExecuteTimes must already be filled by
        ' ReadExecTimes.
        For Index = 0 To UBound(ExecuteTimes)
            If ExecuteTimes(Index).Name = pNotificationToUpdate Then
                FoundData = True
                Exit For
            End If
        Next

        If FoundData Then
            GetExecTime = ExecuteTimes(Index).LastExectuteTime
        Else
            ' Fixed default time string for a name never recorded.
            GetExecTime = "01/02/2000 01:00:00"
        End If
    End Function

    Public Sub UpdateExecTimes(ByVal pNotificationToUpdate As String, ByVal pDateToUpdate As String)
        ' Rereads the file first, so entries saved by other updates survive before this one is
        ' changed and the whole file rewritten.
        ReadExecTimes(ExecTimesFile)

        Dim FoundData As Boolean = False
        Dim Index As Integer
        For Index = 0 To UBound(ExecuteTimes)
            If ExecuteTimes(Index).Name = pNotificationToUpdate Then
                FoundData = True
                Exit For
            End If
        Next

        If FoundData Then
            ExecuteTimes(Index).LastExectuteTime = pDateToUpdate
        Else
            ' An unknown name is appended as a new entry.
            ReDim Preserve ExecuteTimes(UBound(ExecuteTimes) + 1)
            ExecuteTimes(UBound(ExecuteTimes)).Name = pNotificationToUpdate
            ExecuteTimes(UBound(ExecuteTimes)).LastExectuteTime = pDateToUpdate
        End If

        WriteExecTimes()
    End Sub

    Public Sub WriteEmailConfig()
        ' Fixed file name under m_DataPath; the child order written here is the order
        ' ReadEmailConfig reads by position.
        Dim writer As New XmlTextWriter(m_DataPath & "\" & "NagsterEmailConfig.xml", System.Text.Encoding.UTF8)
        writer.WriteStartDocument(True)
        writer.Formatting = Formatting.Indented
        writer.Indentation = 2

        writer.WriteStartElement("Table")

        writer.WriteStartElement("EmailConfig")
        writer.WriteStartElement("SMTPServer")
        writer.WriteString(m_EmailConfig.SMTPServer)
        writer.WriteEndElement()

        writer.WriteStartElement("UseSSL")
        ' UseSSL and Port go out via CStr and come back through CBool and CInt.
        writer.WriteString(CStr(m_EmailConfig.UseSSL))
        writer.WriteEndElement()

        writer.WriteStartElement("Port")
        writer.WriteString(CStr(m_EmailConfig.Port))
        writer.WriteEndElement()

        writer.WriteStartElement("UserID")
        writer.WriteString(m_EmailConfig.UserID)
        writer.WriteEndElement()

        writer.WriteStartElement("Password")
        writer.WriteString(m_EmailConfig.Password)
        writer.WriteEndElement()

        writer.WriteStartElement("BCC")
        writer.WriteString(m_EmailConfig.BCC)
        writer.WriteEndElement()

        writer.WriteEndElement()
        writer.WriteEndElement()

        writer.WriteEndDocument()
        writer.Close()
    End Sub

    Public Sub ReadEmailConfig()
        Dim fs As FileStream
        Dim xmlDoc As XmlDataDocument = New XmlDataDocument()
        xmlDoc.XmlResolver = Nothing
        ' A missing file leaves m_EmailConfig unchanged.
        If File.Exists(m_DataPath & "\" & "NagsterEmailConfig.xml") Then

            fs = New FileStream(m_DataPath & "\" & "NagsterEmailConfig.xml", FileMode.Open, FileAccess.Read)
            Try
                xmlDoc.Load(fs)

                xmlnode = xmlDoc.GetElementsByTagName("EmailConfig")

                ' Only the first EmailConfig element is used; a CBool or CInt failure propagates
                ' after Finally closes the stream.
                m_EmailConfig.SMTPServer = xmlnode(0).ChildNodes.Item(0).InnerText.Trim()
                m_EmailConfig.UseSSL = CBool(xmlnode(0).ChildNodes.Item(1).InnerText.Trim())
                m_EmailConfig.Port = CInt(xmlnode(0).ChildNodes.Item(2).InnerText.Trim())
                m_EmailConfig.UserID = xmlnode(0).ChildNodes.Item(3).InnerText.Trim()
                m_EmailConfig.Password = xmlnode(0).ChildNodes.Item(4).InnerText.Trim()
                ' A file with only five children leaves BCC as it was.
                If xmlnode(0).ChildNodes.Count > 5 Then
                    m_EmailConfig.BCC = xmlnode(0).ChildNodes.Item(5).InnerText.Trim()
                End If
            Finally
                fs.Close()
                fs.Dispose()
            End Try
        End If
    End Sub
End Class
