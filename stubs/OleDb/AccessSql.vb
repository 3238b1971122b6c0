' Part of the stand-in for System.Data.OleDb with the Microsoft Access engine: turns Access SQL into
' the statements SQLite runs. Only what SQLite reads differently is changed: OLE DB's named
' placeholders (@Name, bound by position) become "?", an ALTER TABLE that adds several columns
' becomes one statement per column, and the Access column types COUNTER/AUTOINCREMENT, BIT and
' TEXT get SQLite's counterpart of their Access behaviour.
Namespace Global.System.Data.OleDb

    Friend NotInheritable Class AccessSql

        Private Shared ReadOnly AlterTableAdd As New Text.RegularExpressions.Regex(
            "^\s*ALTER\s+TABLE\s+(?<table>\[[^\]]+\]|\S+)\s+ADD\s+(?:COLUMN\s+)?(?<columns>.+?)\s*;?\s*$",
            Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
        Private Shared ReadOnly CreateTable As New Text.RegularExpressions.Regex(
            "^\s*CREATE\s+TABLE\s+(?<table>\[[^\]]+\]|[^\s(]+)\s*\((?<columns>.+)\)\s*;?\s*$",
            Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
        Private Shared ReadOnly ColumnDefinition As New Text.RegularExpressions.Regex(
            "^\s*(?<name>\[[^\]]+\]|\S+)\s+(?<type>[A-Za-z]+)(?<size>\s*\([^)]*\))?(?<rest>.*?)\s*$",
            Text.RegularExpressions.RegexOptions.Singleline)
        Private Shared ReadOnly PrimaryKey As New Text.RegularExpressions.Regex(
            "PRIMARY\s+KEY", Text.RegularExpressions.RegexOptions.IgnoreCase)

        ''' <summary>
        ''' Returns the SQLite statements for one Access SQL text and the number of placeholders in
        ''' it.
        ''' </summary>
        Friend Shared Function Translate(Sql As String, ByRef PlaceholderCount As Integer) As List(Of String)
            Dim Positional As String = ToPositionalPlaceholders(Sql, PlaceholderCount)
            Dim Match = AlterTableAdd.Match(Positional)
            If Match.Success Then
                Return SplitColumns(Match.Groups("columns").Value).
                    Select(Function(Column) $"ALTER TABLE {Match.Groups("table").Value} ADD COLUMN {TranslateColumn(Column)}").ToList()
            End If
            Match = CreateTable.Match(Positional)
            If Match.Success Then
                Dim Columns = SplitColumns(Match.Groups("columns").Value).Select(AddressOf TranslateColumn)
                Return New List(Of String) From {$"CREATE TABLE {Match.Groups("table").Value} ({String.Join(", ", Columns)})"}
            End If
            Return New List(Of String) From {Positional}
        End Function

        ''' <summary>
        ''' Replaces every @Name outside quotes and brackets by "?"; a "?" stays as it is. Both
        ''' count as one placeholder.
        ''' </summary>
        Private Shared Function ToPositionalPlaceholders(Sql As String, ByRef PlaceholderCount As Integer) As String
            Dim Result As New Text.StringBuilder
            Dim Closing As Char = Nothing
            Dim Index As Integer = 0
            PlaceholderCount = 0
            Do While Index < Sql.Length
                Dim Character As Char = Sql(Index)
                If Closing <> Nothing Then
                    If Character = Closing Then Closing = Nothing
                ElseIf Character = "'"c OrElse Character = """"c Then
                    Closing = Character
                ElseIf Character = "["c Then
                    Closing = "]"c
                ElseIf Character = "?"c Then
                    PlaceholderCount += 1
                ElseIf Character = "@"c AndAlso Index + 1 < Sql.Length AndAlso (Char.IsLetter(Sql(Index + 1)) OrElse Sql(Index + 1) = "_"c) Then
                    Index += 1
                    Do While Index < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(Index)) OrElse Sql(Index) = "_"c)
                        Index += 1
                    Loop
                    Result.Append("?"c)
                    PlaceholderCount += 1
                    Continue Do
                End If
                Result.Append(Character)
                Index += 1
            Loop
            Return Result.ToString()
        End Function

        ''' <summary>
        ''' Splits a column list at the commas that are not inside parentheses, as in TEXT(10, 2).
        ''' </summary>
        Private Shared Function SplitColumns(Columns As String) As List(Of String)
            Dim Result As New List(Of String)
            Dim Depth As Integer
            Dim Start As Integer
            For Index = 0 To Columns.Length - 1
                Select Case Columns(Index)
                    Case "("c
                        Depth += 1
                    Case ")"c
                        Depth -= 1
                    Case ","c
                        If Depth = 0 Then
                            Result.Add(Columns.Substring(Start, Index - Start).Trim())
                            Start = Index + 1
                        End If
                End Select
            Next
            Result.Add(Columns.Substring(Start).Trim())
            Return Result
        End Function

        ''' <summary>
        ''' COUNTER/AUTOINCREMENT numbers the rows itself, as SQLite's INTEGER PRIMARY KEY
        ''' AUTOINCREMENT does. A BIT (Yes/No) field is never NULL in Access, so rows that exist
        ''' when it is added read as No. Access compares text without regard to case.
        ''' </summary>
        Private Shared Function TranslateColumn(Column As String) As String
            Dim Match = ColumnDefinition.Match(Column)
            If Not Match.Success Then Return Column
            Dim Name As String = Match.Groups("name").Value
            Dim Type As String = Match.Groups("type").Value
            Dim Size As String = Match.Groups("size").Value
            Dim Rest As String = Match.Groups("rest").Value
            Select Case Name.ToUpperInvariant()
                Case "CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK"
                    Return Column
            End Select
            Select Case Type.ToUpperInvariant()
                Case "COUNTER", "AUTOINCREMENT"
                    If PrimaryKey.IsMatch(Rest) Then
                        Rest = PrimaryKey.Replace(Rest, "$0 AUTOINCREMENT", 1)
                    Else
                        Rest &= " PRIMARY KEY AUTOINCREMENT"
                    End If
                    Return $"{Name} INTEGER{Rest}"
                Case "BIT"
                    If Rest.IndexOf("DEFAULT", StringComparison.OrdinalIgnoreCase) < 0 Then Rest &= " DEFAULT 0"
                Case "TEXT", "VARCHAR", "CHAR", "MEMO"
                    If Rest.IndexOf("COLLATE", StringComparison.OrdinalIgnoreCase) < 0 Then Rest &= " COLLATE NOCASE"
            End Select
            Return $"{Name} {Type}{Size}{Rest}"
        End Function
    End Class

End Namespace
