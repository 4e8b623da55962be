''' <summary>
''' What the tests share: folders of their own, notifications made for them, and Nagster.exe run as
''' a child process (its End statements end the process that runs it).
''' </summary>
Public Module TestHelpers
    Public ReadOnly BinFolder As String = Path.GetDirectoryName(GetType(TestHelpers).Assembly.Location)

    Public Function TestFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "nagster-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Function Notification(ByVal name As String, ByVal sql As String, ByVal enabled As Boolean, Optional ByVal executeTime As String = "00:00:00", Optional ByVal everyXDays As Integer = 1) As NagsterConsole.XMLNotifications.StructNotification
        Return New NagsterConsole.XMLNotifications.StructNotification With {.Name = name, .SQL = sql, .Enabled = enabled, .ExecuteTime1 = executeTime, .ExecuteEveryXDays = everyXDays, .ODBCDBNum = 1}
    End Function
End Module
