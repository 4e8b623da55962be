Imports NagsterConsole

''' <summary>
''' The classes both programs share: XMLNotifications' files, StrFuncs' conversions and KeyCode's
''' refusal of a wrong key.
''' </summary>
Public Class SharedCodeTests

    ''' <summary>
    ''' Writes connection strings and notifications that include blank entries, then reads them
    ''' back: the blanks are dropped and the remaining entries keep their order.
    ''' </summary>
    <Fact>
    Public Sub NotificationsFileRoundTripRenumbersBlankedEntries()
        Dim file As String = Path.Combine(TestFolder(), "round.XML")
        Dim written As New XMLNotifications
        written.ODBCconnectionString = {"DSN=one", "", "DSN=three"}
        written.EmailTestModeON = False
        written.Notifications = {Notification("First", "SELECT 1", True), Notification("", "", True), Notification("Third", "SELECT 3", False)}
        written.WriteNotifications(file)
        ' The second write finds the file from the first one already there, which is when the .bak
        ' copy checked at the end can appear.
        written.WriteNotifications(file)

        Dim read As New XMLNotifications
        Assert.True(read.LoadXMLSettings(file))
        Assert.Equal({"DSN=one", "DSN=three"}, read.ODBCconnectionString)
        Assert.False(read.EmailTestModeON)
        Assert.Equal({"First", "Third"}, read.Notifications.Select(Function(n) n.Name))
        Assert.Equal({True, False}, read.Notifications.Select(Function(n) n.Enabled))
        Assert.Equal("SELECT 3", read.Notifications(1).SQL)
        Assert.True(IO.File.Exists(file & ".bak"))
    End Sub

    ''' <summary>
    ''' Each case returns False instead of throwing: a file with no entries, malformed XML, and a
    ''' path that does not exist.
    ''' </summary>
    <Fact>
    Public Sub NotificationsFileThatHoldsNoEntriesOrIsBrokenDoesNotLoad()
        Dim folder As String = TestFolder()
        IO.File.WriteAllText(Path.Combine(folder, "mode.XML"), "<NagsterNotifications><EmailTestModeON>1</EmailTestModeON></NagsterNotifications>")
        IO.File.WriteAllText(Path.Combine(folder, "broken.XML"), "<NagsterNotifications><NotificationName>x</Notif")
        Dim notifications As New XMLNotifications
        Assert.False(notifications.LoadXMLSettings(Path.Combine(folder, "mode.XML")))
        Assert.False(notifications.LoadXMLSettings(Path.Combine(folder, "broken.XML")))
        Assert.False(notifications.LoadXMLSettings(Path.Combine(folder, "missing.XML")))
    End Sub

    <Fact>
    Public Sub Base32AndHexConversionsRoundTrip()
        ' The bytes cover zero, the ASCII top 127 and values above it, so each character must
        ' carry one byte unchanged.
        Dim binary As String = StrFuncs.HexStrToBinStr("00FF0A7F80")
        Assert.Equal(New Integer() {0, 255, 10, 127, 128}, binary.Select(Function(c) Asc(c)))
        Assert.Equal("00FF0A7F80", StrFuncs.BinStrToHexStr(binary))
        ' Two bytes give four characters, and the leading zero byte is kept rather than dropped.
        Assert.Equal("0001", StrFuncs.Base32Enc(Chr(0) & Chr(1)))
        Assert.Equal("7Z", StrFuncs.Base32Enc(Chr(255)))
        Assert.Equal(binary, StrFuncs.Base32Dec(StrFuncs.Base32Enc(binary)))
        Assert.Equal("ABCDEF", StrFuncs.RemoveDashes("AB-CD-EF"))
    End Sub

    <Fact>
    Public Sub DigestIsTheMd5OfOneBytePerCharacter()
        ' Both expected values are standard MD5 digests, shown as upper-case hex.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", StrFuncs.DigestStrToHexStr("abc"))
        Assert.Equal("D41D8CD98F00B204E9800998ECF8427E", StrFuncs.DigestStrToHexStr(""))
    End Sub

    <Fact>
    Public Sub KeyCodeRefusesAWrongKey()
        ' Turns the dashed key typed in the licence GUI test into hex, using the conversions
        ' checked above.
        Dim hex As String = StrFuncs.BinStrToHexStr(StrFuncs.Base32Dec(StrFuncs.RemoveDashes("0123-4567-89AB-CDEF-GHJK-LMNP-RSTV")))
        Assert.False(KeyCode.ValidateKeyCode(hex, "Jane Doe", "12345NagsterV1.0"))
        ' Three inputs are all refused: the decoded wrong key, 32 zero characters, and a string
        ' too short for a key.
        Assert.False(KeyCode.ValidateKeyCode(New String("0"c, 32), "Jane Doe", "12345NagsterV1.0"))
        Assert.False(KeyCode.ValidateKeyCode("ABC", "Jane Doe", "12345NagsterV1.0"))
    End Sub
End Class
