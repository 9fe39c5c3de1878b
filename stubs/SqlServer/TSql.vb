' Stand-in for SQL Server: rewrites the T-SQL that CallaRio sends into SQL that PostgreSQL takes,
' only for what the project's own SQL uses. String literals and comments are never changed.
Imports System.Text

Public Enum TokenKind
    Word
    Bracket
    Quoted
    Literal
    Variable
    Comment
    Space
    Symbol
End Enum

Public Class Token
    Public Kind As TokenKind
    Public Text As String

    Public Sub New(kind As TokenKind, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    Public Function Is_(word As String) As Boolean
        Return Kind = TokenKind.Word AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function
End Class

Public Module TSql
    ''' <summary>Cuts T-SQL into tokens: names, [names], "names", 'literals', @variables,
    ''' comments, white space and symbols.</summary>
    Public Function Tokenize(sql As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim start = i
            Dim kind As TokenKind
            If c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                kind = TokenKind.Comment
                While i < sql.Length AndAlso sql(i) <> vbLf
                    i += 1
                End While
            ElseIf c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                kind = TokenKind.Comment
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, sql.Length, e + 2)
            ElseIf c = "'"c OrElse c = "["c OrElse c = """"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "'"c) Then
                If c = "N"c OrElse c = "n"c Then i += 1
                Dim close = If(sql(i) = "["c, "]"c, sql(i))
                kind = If(sql(i) = "'"c, TokenKind.Literal, If(sql(i) = "["c, TokenKind.Bracket, TokenKind.Quoted))
                i += 1
                Do While i < sql.Length
                    If sql(i) = close Then
                        If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                            i += 2
                            Continue Do
                        End If
                        i += 1
                        Exit Do
                    End If
                    i += 1
                Loop
            ElseIf Char.IsWhiteSpace(c) Then
                kind = TokenKind.Space
                While i < sql.Length AndAlso Char.IsWhiteSpace(sql(i))
                    i += 1
                End While
            ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c OrElse c = "$"c Then
                kind = If(c = "@"c, TokenKind.Variable, TokenKind.Word)
                i += 1
                While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "@"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c)
                    i += 1
                End While
            Else
                kind = TokenKind.Symbol
                i += 1
            End If
            list.Add(New Token(kind, sql.Substring(start, i - start)))
        End While
        Return list
    End Function

    ''' <summary>The statements of a batch: its tokens cut at each ';' outside parentheses.</summary>
    Public Function SplitStatements(sql As String) As List(Of List(Of Token))
        Return SplitAt(Tokenize(sql), ";")
    End Function

    ''' <summary>Tokens cut at each separator outside parentheses; empty parts left out.</summary>
    Public Function SplitAt(tokens As IEnumerable(Of Token), separator As String) As List(Of List(Of Token))
        Dim result As New List(Of List(Of Token))
        Dim current As New List(Of Token)
        Dim depth = 0
        For Each t In tokens
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then depth -= 1
            If t.Text = separator AndAlso depth = 0 Then
                result.Add(current)
                current = New List(Of Token)
            Else
                current.Add(t)
            End If
        Next
        result.Add(current)
        Return result.Where(Function(s) s.Any(Function(t) t.Kind <> TokenKind.Space AndAlso t.Kind <> TokenKind.Comment)).ToList()
    End Function

    ''' <summary>Index of the next token from i on that is neither space nor comment, or -1.</summary>
    Public Function NextSolid(tokens As List(Of Token), i As Integer) As Integer
        While i < tokens.Count
            If tokens(i).Kind <> TokenKind.Space AndAlso tokens(i).Kind <> TokenKind.Comment Then Return i
            i += 1
        End While
        Return -1
    End Function

    Private Function At(tokens As List(Of Token), i As Integer) As Token
        Return If(i >= 0 AndAlso i < tokens.Count, tokens(i), New Token(TokenKind.Space, ""))
    End Function

    ''' <summary>Rewrites one statement for PostgreSQL. Each @variable becomes a positional $n
    ''' parameter whose value is added to values, in order.</summary>
    Public Function Rewrite(statement As List(Of Token), variables As IDictionary(Of String, Object), values As List(Of Object)) As String
        Dim t = statement.Select(Function(x) New Token(x.Kind, x.Text)).ToList()
        Dim positions As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim i = 0
        While i < t.Count
            Dim n1 = NextSolid(t, i + 1)
            Dim cur = t(i)
            If (cur.Kind = TokenKind.Word OrElse cur.Kind = TokenKind.Bracket) AndAlso At(t, i + 1).Text = "." AndAlso At(t, i + 2).Text = "." Then
                ' DB..TABLE names the current database: the database part goes.
                t.RemoveRange(i, 3)
                Continue While
            ElseIf cur.Is_("WITH") AndAlso At(t, n1).Text = "(" AndAlso At(t, NextSolid(t, n1 + 1)).Is_("NOLOCK") Then
                ' Dropping NOLOCK changes what is read: PostgreSQL never shows uncommitted rows,
                ' whereas SQL Server reads them under this hint.
                t.RemoveRange(i, NextSolid(t, NextSolid(t, n1 + 1) + 1) - i + 1)
                Continue While
            ElseIf cur.Is_("WITH") AndAlso At(t, n1).Kind <> TokenKind.Symbol AndAlso Not At(t, n1).Is_("RECURSIVE") Then
                cur.Text = "WITH RECURSIVE"
            ElseIf cur.Is_("GETDATE") AndAlso At(t, n1).Text = "(" Then
                ' Inside a transaction LOCALTIMESTAMP keeps the transaction's start time, whereas
                ' GETDATE gives the time each statement runs.
                cur.Text = "LOCALTIMESTAMP"
                t.RemoveRange(i + 1, NextSolid(t, n1 + 1) - i)
            ElseIf cur.Is_("ISNULL") AndAlso At(t, n1).Text = "(" Then
                ' COALESCE takes the common type of its arguments, whereas SQL Server's ISNULL
                ' returns the type of its first argument, cutting a longer replacement.
                cur.Text = "COALESCE"
            ElseIf cur.Is_("OPTION") AndAlso At(t, n1).Text = "(" Then
                t.RemoveRange(i, CloseOf(t, n1) - i + 1)
                Continue While
            ElseIf cur.Is_("TOP") AndAlso At(t, n1).Kind = TokenKind.Word AndAlso Integer.TryParse(At(t, n1).Text, Nothing) Then
                Dim limit = " LIMIT " & t(n1).Text & " "
                t.RemoveRange(i, n1 - i + 1)
                t.Insert(EndOfSelect(t, i), New Token(TokenKind.Word, limit))
                Continue While
            ElseIf cur.Is_("sys") AndAlso At(t, i + 1).Text = "." AndAlso At(t, i + 2).Is_("databases") Then
                t.RemoveRange(i + 1, 2)
                ' This view has only a name column and leaves out template databases and postgres,
                ' whereas SQL Server's sys.databases has many columns and lists master, tempdb,
                ' model and msdb too.
                cur.Text = "(SELECT datname AS name FROM pg_database WHERE NOT datistemplate AND datname <> 'postgres') AS databases"
            ElseIf cur.Is_("AS") AndAlso At(t, n1).Kind = TokenKind.Literal Then
                ' AS 'alias' names a column.
                t(n1) = New Token(TokenKind.Bracket, "[" & t(n1).Text.Substring(1, t(n1).Text.Length - 2) & "]")
            ElseIf cur.Kind = TokenKind.Bracket OrElse cur.Kind = TokenKind.Quoted Then
                cur.Text = """" & cur.Text.Substring(1, cur.Text.Length - 2).ToLowerInvariant().Replace("""", """""") & """"
            ElseIf cur.Kind = TokenKind.Variable AndAlso Not cur.Text.StartsWith("@@") Then
                If Not variables.ContainsKey(cur.Text) Then Throw New TSqlException(137, "Must declare the scalar variable """ & cur.Text & """.")
                If Not positions.ContainsKey(cur.Text) Then
                    values.Add(variables(cur.Text))
                    positions(cur.Text) = values.Count
                End If
                cur.Text = "$" & positions(cur.Text)
            End If
            i += 1
        End While
        Dim sb As New StringBuilder
        For Each x In t
            sb.Append(x.Text)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>The index of the ')' that closes the '(' at open.</summary>
    Private Function CloseOf(t As List(Of Token), open As Integer) As Integer
        Dim depth = 0
        For j = open To t.Count - 1
            If t(j).Text = "(" Then depth += 1
            If t(j).Text = ")" Then depth -= 1
            If depth = 0 Then Return j
        Next
        Return t.Count - 1
    End Function

    ''' <summary>Where the SELECT holding position i ends: its closing ')', a UNION or OPTION at its
    ''' level, or the end of the statement.</summary>
    Private Function EndOfSelect(t As List(Of Token), i As Integer) As Integer
        Dim depth = 0
        For j = i To t.Count - 1
            If t(j).Text = "(" Then depth += 1
            If t(j).Text = ")" Then
                If depth = 0 Then Return j
                depth -= 1
            End If
            If depth = 0 AndAlso (t(j).Is_("UNION") OrElse t(j).Is_("OPTION") OrElse t(j).Is_("EXCEPT") OrElse t(j).Is_("INTERSECT")) Then Return j
        Next
        Return t.Count
    End Function
End Module

''' <summary>An error that the stand-in itself raises, with its SQL Server number.</summary>
Public Class TSqlException
    Inherits Exception
    Public ReadOnly Number As Integer

    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class
