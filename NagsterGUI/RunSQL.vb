' Lets the user run an SQL statement over ODBC, view the rows it returns, and reformat the
' statement's text. The caller sets SQL and m_ODBCConnectionString before the form loads, and the
' load handler copies both into the controls. Edits in rtbSQL are written back to SQL, so the
' execute button always runs the text currently shown. Each execution opens a new connection,
' times the query, and fills lvResultData with at most 500 non-empty rows. When rows come back, it
' also checks that six fixed column names are present.
Imports System.Data.Odbc
Imports PoorMansTSqlFormatterLib
Imports Microsoft.VisualBasic
Public Class RunSQL

    Public SQL As String

    Private OdbcConnection As OdbcConnection
    Public m_ODBCConnectionString As String

    Private OdbcCommand1 As OdbcCommand

    ''' <summary>
    ''' The timing runs from the click until ExecuteReader returns, so it includes opening the
    ''' connection. For example, 1234.6 ms rounds to 1235. Any failure, whether in connect, query or
    ''' read, replaces the label text with the exception message and closes the connection.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim icol As Integer
        Dim lvi As ListViewItem
        Dim AnyFound As Boolean
        Dim value() As String
        Dim dataReader As OdbcDataReader
        Dim start As DateTime = Now
        Dim finished As DateTime
        Dim milliseconds As Integer

        ' Display list box info.
        Try
            Cursor.Current = Cursors.WaitCursor

            OdbcConnection = New OdbcConnection(m_ODBCConnectionString)
            OdbcConnection.ConnectionTimeout = My.Settings.ODBCTimeoutSeconds
            OdbcConnection.Open()

            OdbcCommand1 = New OdbcCommand(SQL, OdbcConnection)
            dataReader = OdbcCommand1.ExecuteReader
            finished = Now
            milliseconds = Math.Round((finished.Subtract(start)).TotalMilliseconds, 0)
            lblResults.Text = "Executed  SQL in " & milliseconds & " milliseconds: "

            ' The columns are rebuilt from the reader's field names on every run, so a different
            ' query shows its own headers.
            lvResultData.ShowItemToolTips = True
            lvResultData.View = View.Details
            lvResultData.Columns.Clear()

            For icol = 0 To dataReader.FieldCount - 1
                lvResultData.Columns.Add(dataReader.GetName(icol), 150)
            Next


            ' Load rows until no more rows or over 500 rows
            ' (more than 500 rows of values will take a very long time).
            lvResultData.Items.Clear()
            ReDim value(dataReader.FieldCount)


            ' Column names are checked only when rows exist. ColumnValidation adds its own
            ' messages to lblResults before this summary suffix.
            If dataReader.HasRows Then
                ' validate the needed columns
                If Not ColumnValidationsPassed(dataReader) Then
                    lblResults.Text = lblResults.Text & " - Some required column values not found. "
                End If

                ' display the actual data returned from the database
                While dataReader.Read And lvResultData.Items.Count < 500

                    ' A row whose fields are all DBNull or empty is skipped and does not count
                    ' toward the 500-row cap.
                    AnyFound = False
                    For icol = 0 To dataReader.FieldCount - 1
                        value(icol) = NoNull(dataReader.Item(icol))

                        If value(icol) <> "" Then
                            AnyFound = True
                        End If
                    Next icol
                    If AnyFound = True Then
                        lvi = New ListViewItem(value)
                        lvResultData.Items.Add(lvi)
                    End If
                End While
            End If

            ' AutoResize runs after loading so each column fits its content instead of the initial
            ' width of 150.
            For icol = 0 To dataReader.FieldCount - 1

                lvResultData.Columns(icol).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Next
            lblResults.Text = lblResults.Text & ControlChars.NewLine & lvResultData.Items.Count & " - row(s) retrieved."

            Cursor.Current = Cursors.Default
            dataReader.Close()
            OdbcConnection.Close()

        Catch ex As Exception
            lblResults.Text = ex.Message
            Cursor.Current = Cursors.Default
            If OdbcConnection IsNot Nothing Then
                OdbcConnection.Close()
            End If
        End Try

    End Sub

    Private Sub RunSQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rtbSQL.Text = SQL
        lblODBCConnection.Text = m_ODBCConnectionString

        lvResultData.Columns.Clear()
        lblResults.Text = "Results:"
    End Sub


    ''' <summary>
    ''' DBNull becomes an empty string. Any other value is returned through VB's implicit conversion
    ''' to String.
    ''' </summary>
    Public Function NoNull(ByVal input As Object) As String
        If IsDBNull(input) Then
            Return ""
        Else
            Return input
        End If
    End Function

    ''' <summary>
    ''' The layout is scaled from a base form height of 754, and half of any extra height goes to
    ''' each of the two boxes. For example, at height 854 rtbSQL is 264 high, lvResultData sits at
    ''' top 337 and is 342 high, and lblResults sits at top 695.
    ''' </summary>
    Private Sub RunSQL_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        rtbSQL.Width = Me.Width - 35
        lvResultData.Width = Me.Width - 35
        lblResults.Width = Me.Width - 35
        rtbSQL.Height = (Me.Height - 754) / 2 + 214
        lvResultData.Height = (Me.Height - 754) / 2 + 292
        lvResultData.Top = (Me.Height - 754) / 2 + 287
        lblResults.Top = Me.Height - 754 + 595

    End Sub

    ''' <summary>
    ''' All six names are checked instead of stopping at the first failure, so every missing column
    ''' gets its own message.
    ''' </summary>
    Public Function ColumnValidationsPassed(ByVal reader As OdbcDataReader) As Boolean
        Dim ColumnsPassed As Boolean = True


        If Not ColumnValidation(reader, "From") Then
            ColumnsPassed = False
        End If
        If Not ColumnValidation(reader, "Email_To") Then
            ColumnsPassed = False
        End If
        If Not ColumnValidation(reader, "Email_CC") Then
            ColumnsPassed = False
        End If
        If Not ColumnValidation(reader, "Subject") Then
            ColumnsPassed = False
        End If
        If Not ColumnValidation(reader, "body") Then
            ColumnsPassed = False
        End If
        If Not ColumnValidation(reader, "Signature") Then
            ColumnsPassed = False
        End If

        Return ColumnsPassed
    End Function

    ''' <summary>
    ''' GetOrdinal throws when the reader has no column with that name. The catch turns that into a
    ''' false result and a message naming the column.
    ''' </summary>
    Public Function ColumnValidation(ByVal reader As OdbcDataReader, ByVal column As String) As Boolean
        Dim ColumnPassed As Boolean = True

        Try
            Dim value As Object = reader.GetOrdinal(column)
        Catch ex As Exception
            ColumnPassed = False
            lblResults.Text = lblResults.Text & " One of the required column names was not found: '" & column & "'.  "
        End Try

        Return ColumnPassed
    End Function

    ''' <summary>
    ''' The form loads SQL into rtbSQL and this handler writes edits back to it, keeping the public
    ''' field and the box in step.
    ''' </summary>
    Private Sub rtbSQL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbSQL.TextChanged
        SQL = rtbSQL.Text
    End Sub

    ''' <summary>
    ''' The text goes through the library's three stages in order: tokenize, parse the tokens into a
    ''' tree, then format the tree back into text.
    ''' </summary>
    Private Sub btnFormatSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormatSQL.Click
        Dim tokenizer As Object = New Tokenizers.TSqlStandardTokenizer()
        Dim parser As Object = New Parsers.TSqlStandardParser()
        Dim formatter As Object = New Formatters.TSqlStandardFormatter()
        Dim TokenList As Object = tokenizer.TokenizeSQL(rtbSQL.Text)
        Dim ParseTree As Object = parser.ParseSQL(TokenList)
        rtbSQL.Text = formatter.FormatSQLTree(ParseTree)

    End Sub
End Class
