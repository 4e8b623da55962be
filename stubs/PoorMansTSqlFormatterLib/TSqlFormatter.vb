' Stand-in for PoorMansTSqlFormatterLib, which no package registry here serves. It holds only the
' members that the Nagster GUI calls (TokenizeSQL, ParseSQL, FormatSQLTree) and formats for real:
' keywords upper-cased, each main clause on its own line, select-list items one per line, string
' literals, quoted names and comments unchanged.

Namespace Tokenizers

    Public Enum SqlTokenKind
        Whitespace
        Word
        StringLiteral
        QuotedName
        Comment
        LineComment
        OpenParen
        CloseParen
        Comma
        Symbol
    End Enum

    Public Class SqlToken
        Public Kind As SqlTokenKind
        Public Text As String

        Public Sub New(ByVal pKind As SqlTokenKind, ByVal pText As String)
            Kind = pKind
            Text = pText
        End Sub
    End Class

    ''' <summary>
    ''' Splits SQL text into tokens. Literals ('…'), quoted names ("…" or […]) and comments are
    ''' single tokens, kept as written; a doubled closing quote stays inside its token.
    ''' </summary>
    Public Class TSqlStandardTokenizer

        Public Function TokenizeSQL(ByVal inputSQL As String) As List(Of SqlToken)
            Dim tokens As New List(Of SqlToken)
            Dim i As Integer = 0
            Dim start As Integer
            Dim kind As SqlTokenKind
            Dim c As Char
            Dim closing As Char

            Do While i < inputSQL.Length
                c = inputSQL(i)
                start = i
                i += 1
                If Char.IsWhiteSpace(c) Then
                    Do While i < inputSQL.Length AndAlso Char.IsWhiteSpace(inputSQL(i))
                        i += 1
                    Loop
                    kind = SqlTokenKind.Whitespace
                ElseIf c = "-"c AndAlso NextChar(inputSQL, i) = "-"c Then
                    i = inputSQL.IndexOf(vbLf, i)
                    If i < 0 Then i = inputSQL.Length
                    kind = SqlTokenKind.LineComment
                ElseIf c = "/"c AndAlso NextChar(inputSQL, i) = "*"c Then
                    i = inputSQL.IndexOf("*/", i + 1)
                    i = If(i < 0, inputSQL.Length, i + 2)
                    kind = SqlTokenKind.Comment
                ElseIf c = "'"c OrElse c = """"c OrElse c = "["c Then
                    closing = If(c = "["c, "]"c, c)
                    Do While i < inputSQL.Length
                        i += 1
                        If inputSQL(i - 1) = closing Then
                            If NextChar(inputSQL, i) <> closing Then Exit Do
                            i += 1
                        End If
                    Loop
                    kind = If(c = "'"c, SqlTokenKind.StringLiteral, SqlTokenKind.QuotedName)
                ElseIf IsWordChar(c) Then
                    Do While i < inputSQL.Length AndAlso IsWordChar(inputSQL(i))
                        i += 1
                    Loop
                    kind = SqlTokenKind.Word
                ElseIf c = "("c Then
                    kind = SqlTokenKind.OpenParen
                ElseIf c = ")"c Then
                    kind = SqlTokenKind.CloseParen
                ElseIf c = ","c Then
                    kind = SqlTokenKind.Comma
                Else
                    ' Two-character operators such as <=, <>, != and :: stay whole.
                    If "<>!=:|".IndexOf(c) >= 0 AndAlso "<>=:|".IndexOf(NextChar(inputSQL, i)) >= 0 Then i += 1
                    kind = SqlTokenKind.Symbol
                End If
                tokens.Add(New SqlToken(kind, inputSQL.Substring(start, i - start)))
            Loop
            Return tokens
        End Function

        Private Shared Function NextChar(ByVal text As String, ByVal index As Integer) As Char
            Return If(index < text.Length, text(index), ControlChars.NullChar)
        End Function

        Private Shared Function IsWordChar(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse "_@#$.".IndexOf(c) >= 0
        End Function
    End Class
End Namespace

Namespace Parsers

    ''' <summary>
    ''' A main clause: its keyword ("" for any text before the first clause) and the tokens after it.
    ''' </summary>
    Public Class SqlClause
        Public Keyword As String
        Public Body As New List(Of Tokenizers.SqlToken)
    End Class

    Public Class SqlTree
        Public Clauses As New List(Of SqlClause)
    End Class

    ''' <summary>
    ''' Groups the tokens into main clauses: SELECT, FROM, WHERE, GROUP BY, HAVING, ORDER BY, UNION
    ''' [ALL] and each JOIN with its modifiers. Keywords inside parentheses (subqueries) stay in the
    ''' clause that holds them. Whitespace is dropped; the formatter lays the text out anew.
    ''' </summary>
    Public Class TSqlStandardParser
        Private Shared ReadOnly JoinModifiers() As String = {"INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER"}

        Public Function ParseSQL(ByVal tokens As List(Of Tokenizers.SqlToken)) As SqlTree
            Dim tree As New SqlTree
            Dim current As New SqlClause With {.Keyword = ""}
            Dim words As New List(Of Tokenizers.SqlToken)
            Dim depth As Integer = 0
            Dim i As Integer = 0
            Dim length As Integer

            tree.Clauses.Add(current)
            For Each token As Tokenizers.SqlToken In tokens
                If token.Kind <> Tokenizers.SqlTokenKind.Whitespace Then words.Add(token)
            Next
            Do While i < words.Count
                If words(i).Kind = Tokenizers.SqlTokenKind.OpenParen Then depth += 1
                If words(i).Kind = Tokenizers.SqlTokenKind.CloseParen Then depth -= 1
                length = If(depth = 0, ClauseLength(words, i), 0)
                If length > 0 Then
                    current = New SqlClause With {.Keyword = String.Join(" ", words.GetRange(i, length).Select(Function(t) t.Text.ToUpperInvariant()))}
                    tree.Clauses.Add(current)
                    i += length
                Else
                    current.Body.Add(words(i))
                    i += 1
                End If
            Loop
            Return tree
        End Function

        ''' <summary>
        ''' The number of words at index that make a clause keyword, or 0 when none starts there.
        ''' </summary>
        Private Shared Function ClauseLength(ByVal words As List(Of Tokenizers.SqlToken), ByVal index As Integer) As Integer
            Dim last As Integer = index
            Select Case WordAt(words, index)
                Case "SELECT", "FROM", "WHERE", "HAVING", "JOIN"
                    Return 1
                Case "GROUP", "ORDER"
                    Return If(WordAt(words, index + 1) = "BY", 2, 0)
                Case "UNION"
                    Return If(WordAt(words, index + 1) = "ALL", 2, 1)
            End Select
            Do While JoinModifiers.Contains(WordAt(words, last))
                last += 1
            Loop
            Return If(last > index AndAlso WordAt(words, last) = "JOIN", last - index + 1, 0)
        End Function

        Private Shared Function WordAt(ByVal words As List(Of Tokenizers.SqlToken), ByVal index As Integer) As String
            If index < words.Count AndAlso words(index).Kind = Tokenizers.SqlTokenKind.Word Then Return words(index).Text.ToUpperInvariant()
            Return ""
        End Function
    End Class
End Namespace

Namespace Formatters

    ''' <summary>
    ''' Writes each clause on its own line, its keyword first, and the SELECT list one item per
    ''' line, indented. Keywords are upper-cased; everything else keeps its text.
    ''' </summary>
    Public Class TSqlStandardFormatter
        Private Const Indent As String = "    "
        Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "ALL", "AND", "ANY", "AS", "ASC", "BETWEEN", "BY", "CASE", "CAST", "CROSS", "DESC", "DISTINCT", "ELSE",
            "END", "EXISTS", "FALSE", "FROM", "FULL", "GROUP", "HAVING", "ILIKE", "IN", "INNER", "INTO", "IS", "JOIN",
            "LEFT", "LIKE", "LIMIT", "NOT", "NULL", "OFFSET", "ON", "OR", "ORDER", "OUTER", "RIGHT", "SELECT", "SOME",
            "THEN", "TOP", "TRUE", "UNION", "WHEN", "WHERE", "WITH"}

        Public Function FormatSQLTree(ByVal tree As Parsers.SqlTree) As String
            Dim output As New Text.StringBuilder
            Dim previous As Tokenizers.SqlToken
            Dim lineStart As Boolean
            Dim depth As Integer

            For Each clause As Parsers.SqlClause In tree.Clauses
                If clause.Keyword = "" And clause.Body.Count = 0 Then Continue For
                If output.Length > 0 Then output.AppendLine()
                output.Append(clause.Keyword)
                lineStart = (clause.Keyword = "")
                previous = Nothing
                depth = 0
                For Each token As Tokenizers.SqlToken In clause.Body
                    If token.Kind = Tokenizers.SqlTokenKind.Comma Then
                        output.Append(",")
                        If depth = 0 And clause.Keyword = "SELECT" Then
                            output.AppendLine().Append(Indent)
                            lineStart = True
                        End If
                    Else
                        If Not lineStart AndAlso NeedsSpace(previous, token) Then output.Append(" ")
                        output.Append(If(token.Kind = Tokenizers.SqlTokenKind.Word AndAlso Keywords.Contains(token.Text), token.Text.ToUpperInvariant(), token.Text))
                        lineStart = False
                        If token.Kind = Tokenizers.SqlTokenKind.LineComment Then
                            output.AppendLine()
                            lineStart = True
                        End If
                    End If
                    If token.Kind = Tokenizers.SqlTokenKind.OpenParen Then depth += 1
                    If token.Kind = Tokenizers.SqlTokenKind.CloseParen Then depth -= 1
                    previous = token
                Next
            Next
            Return output.ToString()
        End Function

        ''' <summary>
        ''' No blank after "(" or before ")", nor between a function name and its "(".
        ''' </summary>
        Private Shared Function NeedsSpace(ByVal previous As Tokenizers.SqlToken, ByVal token As Tokenizers.SqlToken) As Boolean
            If token.Kind = Tokenizers.SqlTokenKind.CloseParen Then Return False
            If previous Is Nothing Then Return True
            If previous.Kind = Tokenizers.SqlTokenKind.OpenParen Then Return False
            Return Not (token.Kind = Tokenizers.SqlTokenKind.OpenParen AndAlso previous.Kind = Tokenizers.SqlTokenKind.Word AndAlso Not Keywords.Contains(previous.Text))
        End Function
    End Class
End Namespace
