' Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): turns T-SQL text into MariaDB statements.
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>A statement to run (Text), a block (ThenNodes only), or an IF with its condition and branches.</summary>
Public Class SqlNode
	Public Property Text As String
	Public Property Condition As String
	Public Property ThenNodes As New List(Of SqlNode)
	Public Property ElseNodes As New List(Of SqlNode)
End Class

''' <summary>
''' Splits T-SQL into statements and IF/ELSE/BEGIN/END blocks (which the listener runs itself) and rewrites
''' each statement by general rules: [names], dbo., TOP, GETDATE, ISNULL, SCOPE_IDENTITY, CAST/CONVERT types,
''' DATEDIFF, string + string, DECLARE, fn_listextendedproperty.
''' </summary>
Public Class SqlTranslator

	Private Shared ReadOnly StatementStarts As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
		"BEGIN", "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "RETURN", "EXEC", "EXECUTE", "PRINT", "WHILE"}
	Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
		"AND", "OR", "NOT", "IN", "LIKE", "WHERE", "SELECT", "ON", "WHEN", "THEN", "ELSE", "EXISTS", "VALUES", "SET",
		"AS", "IS", "BY", "FROM", "JOIN", "RETURN", "CASE", "HAVING"}
	''' <summary>
	''' LEN becomes CHAR_LENGTH, which counts trailing spaces that SQL Server's LEN leaves out: 'ab
	''' ' gives 4 here and 2 there. ISNULL becomes IFNULL, which keeps the wider type, whereas SQL
	''' Server converts the result to the type of the first argument.
	''' </summary>
	Private Shared ReadOnly Renames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
		{"GETDATE", "NOW"}, {"GETUTCDATE", "UTC_TIMESTAMP"}, {"ISNULL", "IFNULL"}, {"SCOPE_IDENTITY", "LAST_INSERT_ID"},
		{"DB_NAME", "DATABASE"}, {"LEN", "CHAR_LENGTH"}}

	''' <summary>The caller's parameters by name (case-insensitive); their names are written as the caller spelled them.</summary>
	Private ReadOnly _parameters As New Dictionary(Of String, RpcParameter)(StringComparer.OrdinalIgnoreCase)
	Private _tokens As List(Of String)
	Private _position As Integer

	Public Sub New(parameters As IEnumerable(Of RpcParameter))
		For Each parameter In parameters
			_parameters(parameter.Name) = parameter
		Next
	End Sub

	Public Function Translate(text As String) As List(Of SqlNode)
		_tokens = Tokenize(text)
		_position = 0
		Return ParseBlock(False)
	End Function

#Region " Tokens "

	''' <summary>
	''' Words, variables, numbers, 'strings' (backslashes doubled for MariaDB), `names` (from [x] and "x"),
	''' operators; each run of white space and comments becomes one " ".
	''' </summary>
	Private Shared Function Tokenize(text As String) As List(Of String)
		Dim tokens As New List(Of String)
		Dim i = 0
		While i < text.Length
			Dim c = text(i)
			Dim nextChar = If(i + 1 < text.Length, text(i + 1), ControlChars.NullChar)
			Dim j = i + 1
			If Char.IsWhiteSpace(c) OrElse (c = "-"c AndAlso nextChar = "-"c) OrElse (c = "/"c AndAlso nextChar = "*"c) Then
				If c = "-"c Then
					j = text.IndexOf(ControlChars.Lf, i)
					If j < 0 Then j = text.Length
				ElseIf c = "/"c Then
					j = text.IndexOf("*/", i + 2, StringComparison.Ordinal)
					j = If(j < 0, text.Length, j + 2)
				End If
				If tokens.Count = 0 OrElse tokens(tokens.Count - 1) <> " " Then tokens.Add(" ")
			ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nextChar = "'"c) Then
				Dim start = If(c = "'"c, i, i + 1)
				j = start + 1
				While j < text.Length AndAlso Not (text(j) = "'"c AndAlso (j + 1 >= text.Length OrElse text(j + 1) <> "'"c))
					j += If(text(j) = "'"c, 2, 1)
				End While
				j = Math.Min(j + 1, text.Length)
				tokens.Add(text.Substring(start, j - start).Replace("\", "\\"))
			ElseIf c = "["c OrElse c = """"c Then
				j = text.IndexOf(If(c = "["c, "]"c, """"c), i + 1)
				If j < 0 Then j = text.Length
				tokens.Add("`" & text.Substring(i + 1, j - i - 1).Replace("`", "``") & "`")
				j += 1
			ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c OrElse c = "$"c Then
				While j < text.Length AndAlso (Char.IsLetterOrDigit(text(j)) OrElse "_@#$".IndexOf(text(j)) >= 0 OrElse
					(Char.IsDigit(c) AndAlso text(j) = "."c))
					j += 1
				End While
				tokens.Add(text.Substring(i, j - i))
			ElseIf "<>!".IndexOf(c) >= 0 AndAlso (nextChar = "="c OrElse nextChar = ">"c) Then
				j = i + 2
				tokens.Add(text.Substring(i, 2))
			Else
				tokens.Add(c.ToString())
			End If
			i = Math.Min(Math.Max(j, i + 1), text.Length)
		End While
		Return tokens
	End Function

	Private Shared Function NextToken(tokens As List(Of String), index As Integer) As Integer
		While index < tokens.Count AndAlso tokens(index) = " "
			index += 1
		End While
		Return index
	End Function

	Private Shared Function PreviousToken(tokens As List(Of String), index As Integer) As Integer
		While index >= 0 AndAlso tokens(index) = " "
			index -= 1
		End While
		Return index
	End Function

	''' <summary>The index of the ")" that closes the "(" at open (or the last token).</summary>
	Private Shared Function FindClose(tokens As List(Of String), open As Integer) As Integer
		Dim depth = 0
		For i = open To tokens.Count - 1
			If tokens(i) = "(" Then depth += 1
			If tokens(i) = ")" Then depth -= 1
			If depth = 0 Then Return i
		Next
		Return tokens.Count - 1
	End Function

	Private Shared Function IsWord(token As String) As Boolean
		Return token.Length > 0 AndAlso (Char.IsLetterOrDigit(token(0)) OrElse "_@#`'".IndexOf(token(0)) >= 0)
	End Function

	Private Function Current() As String
		Return If(_position < _tokens.Count, _tokens(_position), "")
	End Function

	Private Sub SkipSpaces(Optional semicolons As Boolean = False)
		While _position < _tokens.Count AndAlso (_tokens(_position) = " " OrElse (semicolons AndAlso _tokens(_position) = ";"))
			_position += 1
		End While
	End Sub

#End Region

#Region " Statements and blocks "

	Private Function ParseBlock(untilEnd As Boolean) As List(Of SqlNode)
		Dim nodes As New List(Of SqlNode)
		Do
			SkipSpaces(True)
			If _position >= _tokens.Count Then Exit Do
			If untilEnd AndAlso Current().Equals("END", StringComparison.OrdinalIgnoreCase) Then
				_position += 1
				Exit Do
			End If
			nodes.Add(ParseStatement())
		Loop
		Return nodes
	End Function

	''' <summary>BEGIN ... END, or a single statement.</summary>
	Private Function ParseBody() As List(Of SqlNode)
		SkipSpaces()
		If IsBlockBegin() Then
			_position += 1
			Return ParseBlock(True)
		End If
		If _position >= _tokens.Count Then Return New List(Of SqlNode)
		Return New List(Of SqlNode) From {ParseStatement()}
	End Function

	Private Function IsBlockBegin() As Boolean
		If Not Current().Equals("BEGIN", StringComparison.OrdinalIgnoreCase) Then Return False
		Dim following = NextToken(_tokens, _position + 1)
		Return following >= _tokens.Count OrElse Not _tokens(following).StartsWith("TRAN", StringComparison.OrdinalIgnoreCase)
	End Function

	Private Function ParseStatement() As SqlNode
		If IsBlockBegin() Then Return New SqlNode With {.ThenNodes = ParseBody()}
		Dim tokens As New List(Of String)
		If Current().Equals("IF", StringComparison.OrdinalIgnoreCase) Then
			_position += 1
			Dim depth = 0
			While _position < _tokens.Count AndAlso Not (depth = 0 AndAlso tokens.Count > 0 AndAlso StatementStarts.Contains(Current()))
				If Current() = "(" Then depth += 1
				If Current() = ")" Then depth -= 1
				tokens.Add(Current())
				_position += 1
			End While
			Dim node As New SqlNode With {.Condition = Rewrite(tokens), .ThenNodes = ParseBody()}
			Dim afterThen = _position
			SkipSpaces(True)
			If Current().Equals("ELSE", StringComparison.OrdinalIgnoreCase) Then
				_position += 1
				node.ElseNodes = ParseBody()
			Else
				_position = afterThen
			End If
			Return node
		End If
		' A plain statement runs to ";", or to ELSE/END outside CASE ... END, or to the end of the text.
		Dim parens = 0, cases = 0
		While _position < _tokens.Count
			Dim token = Current()
			If parens = 0 AndAlso (token = ";" OrElse (cases = 0 AndAlso (token.Equals("ELSE", StringComparison.OrdinalIgnoreCase) OrElse
				token.Equals("END", StringComparison.OrdinalIgnoreCase)))) Then Exit While
			If token = "(" Then parens += 1
			If token = ")" Then parens -= 1
			If token.Equals("CASE", StringComparison.OrdinalIgnoreCase) Then cases += 1
			If token.Equals("END", StringComparison.OrdinalIgnoreCase) Then cases -= 1
			tokens.Add(token)
			_position += 1
		End While
		If _position < _tokens.Count AndAlso Current() = ";" Then _position += 1
		Dim first = NextToken(tokens, 0)
		If first < tokens.Count AndAlso tokens(first).Equals("DECLARE", StringComparison.OrdinalIgnoreCase) Then Return DeclareVariables(tokens, first + 1)
		Return New SqlNode With {.Text = Rewrite(tokens)}
	End Function

	''' <summary>DECLARE @a type [= value], ... becomes SET @a = value (or NULL) for each variable.</summary>
	Private Function DeclareVariables(tokens As List(Of String), start As Integer) As SqlNode
		Dim block As New SqlNode
		Dim i = start
		While i < tokens.Count
			Dim name = NextToken(tokens, i)
			If name >= tokens.Count Then Exit While
			Dim value As New List(Of String)
			Dim depth = 0, inValue = False
			i = name + 1
			While i < tokens.Count AndAlso Not (depth = 0 AndAlso tokens(i) = ",")
				If tokens(i) = "(" Then depth += 1
				If tokens(i) = ")" Then depth -= 1
				If inValue Then value.Add(tokens(i))
				If depth = 0 AndAlso tokens(i) = "=" Then inValue = True
				i += 1
			End While
			i += 1
			' The declared type is dropped, so a value keeps its own type. SQL Server converts the
			' value to the declared type, so DECLARE @n INT = '5' holds the number 5 there but the
			' string '5' here.
			block.ThenNodes.Add(New SqlNode With {.Text = "SET " & tokens(name) & " = " & If(inValue, Rewrite(value), "NULL")})
		End While
		Return block
	End Function

#End Region

#Region " Rewrites "

	Private Function Rewrite(tokens As List(Of String)) As String
		Return String.Concat(RewriteLevel(tokens)).Trim()
	End Function

	''' <summary>Rewrites one parenthesis level; inner levels are rewritten on their own (so TOP ends its own level).</summary>
	Private Function RewriteLevel(tokens As List(Of String)) As List(Of String)
		Dim output As New List(Of String)
		Dim limit As String = Nothing
		Dim i = 0
		While i < tokens.Count
			Dim token = tokens(i)
			Dim following = NextToken(tokens, i + 1)
			Dim isCall = following < tokens.Count AndAlso tokens(following) = "(" AndAlso IsWord(token)
			If (token.Equals("dbo", StringComparison.OrdinalIgnoreCase) OrElse token.Equals("`dbo`", StringComparison.OrdinalIgnoreCase)) AndAlso
				following < tokens.Count AndAlso tokens(following) = "." Then
				i = following + 1
				Continue While
			End If
			If token = "(" Then
				Dim close = FindClose(tokens, i)
				output.Add("(")
				output.AddRange(RewriteLevel(tokens.GetRange(i + 1, Math.Max(0, close - i - 1))))
				output.Add(")")
				i = close + 1
				Continue While
			End If
			If isCall Then
				Dim close = FindClose(tokens, following)
				Dim replaced = RewriteCall(token, SplitArguments(tokens, following + 1, close))
				If replaced IsNot Nothing Then
					output.Add(replaced)
					i = close + 1
					Continue While
				End If
				If Renames.ContainsKey(token) Then token = Renames(token)
			End If
			Dim previous = PreviousToken(output, output.Count - 1)
			If token.Equals("TOP", StringComparison.OrdinalIgnoreCase) AndAlso previous >= 0 AndAlso
				(output(previous).Equals("SELECT", StringComparison.OrdinalIgnoreCase) OrElse output(previous).Equals("DISTINCT", StringComparison.OrdinalIgnoreCase)) Then
				If following < tokens.Count AndAlso tokens(following) = "(" Then
					Dim close = FindClose(tokens, following)
					limit = String.Concat(RewriteLevel(tokens.GetRange(following + 1, Math.Max(0, close - following - 1)))).Trim()
					i = close + 1
				Else
					limit = If(following < tokens.Count, tokens(following), "1")
					i = following + 1
				End If
				Continue While
			End If
			' @@IDENTITY becomes LAST_INSERT_ID, as SCOPE_IDENTITY does. That gives 0 before any
			' insert on the connection, where SQL Server gives NULL.
			If token.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then token = "LAST_INSERT_ID()"
			If token.StartsWith("@") AndAlso _parameters.ContainsKey(token) Then token = _parameters(token).Name
			output.Add(token)
			i += 1
		End While
		Concatenate(output)
		If limit IsNot Nothing Then output.Add(" LIMIT " & limit)
		Return output
	End Function

	Private Function SplitArguments(tokens As List(Of String), first As Integer, close As Integer) As List(Of List(Of String))
		Dim arguments As New List(Of List(Of String)) From {New List(Of String)}
		Dim depth = 0
		For i = first To close - 1
			If tokens(i) = "(" Then depth += 1
			If tokens(i) = ")" Then depth -= 1
			If depth = 0 AndAlso tokens(i) = "," Then
				arguments.Add(New List(Of String))
			Else
				arguments(arguments.Count - 1).Add(tokens(i))
			End If
		Next
		Return arguments
	End Function

	''' <summary>T-SQL functions that MariaDB spells differently; Nothing when the call stays as written.</summary>
	Private Function RewriteCall(name As String, arguments As List(Of List(Of String))) As String
		Dim upper = name.ToUpperInvariant()
		If upper <> "FN_LISTEXTENDEDPROPERTY" AndAlso upper <> "CONVERT" AndAlso upper <> "CAST" AndAlso upper <> "DATEDIFF" Then Return Nothing
		Dim args = arguments.Select(Function(a) Rewrite(a)).ToList()
		Select Case upper
			Case "FN_LISTEXTENDEDPROPERTY"
				' Only the first argument, the property name, filters the rows. The level
				' arguments, which in SQL Server pick the schema, table or column, are ignored.
				' Only name and value come back, without SQL Server's objtype and objname columns.
				Dim filter = If(args(0).Equals("default", StringComparison.OrdinalIgnoreCase) OrElse args(0).Equals("NULL", StringComparison.OrdinalIgnoreCase),
					"", " WHERE Name = " & args(0))
				Return "(SELECT Name AS name, Value AS value FROM ExtendedProperties" & filter & ") AS fn_listextendedproperty"
			Case "CONVERT"
				' Only the type and the value are used. A third style argument is ignored, whereas
				' SQL Server uses it to choose the date or number format of the result.
				If args.Count >= 2 AndAlso Regex.IsMatch(args(0), "^\w+(\s*\(.*\))?$") Then Return "CAST(" & args(1) & " AS " & MapType(args(0)) & ")"
			Case "CAST"
				Dim match = Regex.Match(args(0), "^(.*)\s+AS\s+(\w+(\s*\([^()]*\))?)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
				If args.Count = 1 AndAlso match.Success Then Return "CAST(" & match.Groups(1).Value & " AS " & MapType(match.Groups(2).Value) & ")"
			Case "DATEDIFF"
				If args.Count = 3 Then
					Select Case args(0).ToUpperInvariant()
						Case "D", "DD", "DAY" : Return "DATEDIFF(" & args(2) & ", " & args(1) & ")"
						Case "YY", "YYYY", "YEAR" : args(0) = "YEAR"
						Case "M", "MM", "MONTH" : args(0) = "MONTH"
						Case "WK", "WW", "WEEK" : args(0) = "WEEK"
						Case "HH", "HOUR" : args(0) = "HOUR"
						Case "MI", "N", "MINUTE" : args(0) = "MINUTE"
						Case "S", "SS", "SECOND" : args(0) = "SECOND"
					End Select
					' TIMESTAMPDIFF counts whole units elapsed, while SQL Server's DATEDIFF counts
					' unit boundaries crossed. So the last day of one year and the first day of
					' the next give YEAR 1 in SQL Server but 0 here.
					Return "TIMESTAMPDIFF(" & String.Join(", ", args) & ")"
				End If
		End Select
		Return Nothing
	End Function

	''' <summary>A T-SQL type name as CAST target in MariaDB.</summary>
	Private Shared Function MapType(type As String) As String
		Dim match = Regex.Match(type, "^(\w+)\s*(\((.*)\))?$")
		Dim size = match.Groups(3).Value.Trim()
		Select Case match.Groups(1).Value.ToUpperInvariant()
			Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT", "SYSNAME"
				' A character type with no length becomes CHAR with no limit. SQL Server's CAST
				' and CONVERT cut a varchar with no length to 30 characters.
				Return If(size = "" OrElse size.Equals("MAX", StringComparison.OrdinalIgnoreCase), "CHAR", "CHAR(" & size & ")")
			Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT", "BIT"
				' BIT maps to SIGNED, so CAST(5 AS BIT) gives 5 here. SQL Server gives 1 for any
				' nonzero value.
				Return "SIGNED"
			Case "DECIMAL", "NUMERIC"
				Return If(size = "", "DECIMAL(18,0)", "DECIMAL(" & size & ")")
			Case "MONEY", "SMALLMONEY"
				Return "DECIMAL(19,4)"
			Case "FLOAT", "REAL"
				Return "DOUBLE"
			Case "DATETIME", "SMALLDATETIME", "DATETIME2"
				Return "DATETIME"
			Case "UNIQUEIDENTIFIER"
				Return "CHAR(36)"
			Case "VARBINARY", "BINARY", "IMAGE"
				Return "BINARY"
		End Select
		Return type
	End Function

	''' <summary>a + b, where either side is a string literal, a string parameter or a CONCAT, becomes CONCAT(a, b).</summary>
	Private Sub Concatenate(output As List(Of String))
		Dim i = 0
		While i < output.Count
			If output(i) = "+" Then
				Dim first = OperandStart(output, i)
				Dim last = OperandEnd(output, i)
				If first >= 0 AndAlso last >= 0 AndAlso (IsText(output, first) OrElse IsText(output, i + 1)) Then
					Dim left = String.Concat(output.GetRange(first, i - first)).Trim()
					Dim right = String.Concat(output.GetRange(i + 1, last - i)).Trim()
					output.RemoveRange(first, last - first + 1)
					output.Insert(first, "CONCAT(" & left & ", " & right & ")")
					i = first
				End If
			End If
			i += 1
		End While
	End Sub

	Private Function IsText(output As List(Of String), index As Integer) As Boolean
		index = NextToken(output, index)
		While index < output.Count AndAlso output(index) = "("
			index = NextToken(output, index + 1)
		End While
		If index >= output.Count Then Return False
		Dim token = output(index)
		If token.StartsWith("'") OrElse token.StartsWith("CONCAT(") Then Return True
		Return _parameters.ContainsKey(token) AndAlso TypeOf _parameters(token).Value Is String
	End Function

	Private Shared Function OperandStart(output As List(Of String), plus As Integer) As Integer
		Dim i = PreviousToken(output, plus - 1)
		If i < 0 Then Return -1
		If output(i) = ")" Then
			Dim depth = 0
			While i >= 0
				If output(i) = ")" Then depth += 1
				If output(i) = "(" Then depth -= 1
				If depth = 0 Then Exit While
				i -= 1
			End While
			Dim name = PreviousToken(output, i - 1)
			If name >= 0 AndAlso IsWord(output(name)) AndAlso Not Keywords.Contains(output(name)) Then i = name
			Return i
		End If
		If Not IsWord(output(i)) OrElse Keywords.Contains(output(i)) Then Return -1
		While i >= 2 AndAlso output(i - 1) = "." AndAlso IsWord(output(i - 2))
			i -= 2
		End While
		Return i
	End Function

	Private Shared Function OperandEnd(output As List(Of String), plus As Integer) As Integer
		Dim i = NextToken(output, plus + 1)
		If i >= output.Count Then Return -1
		If IsWord(output(i)) AndAlso Not Keywords.Contains(output(i)) Then
			Dim following = NextToken(output, i + 1)
			If following < output.Count AndAlso output(following) = "(" Then Return FindClose(output, following)
			While i + 2 < output.Count AndAlso output(i + 1) = "." AndAlso IsWord(output(i + 2))
				i += 2
			End While
			Return i
		End If
		If output(i) = "(" Then Return FindClose(output, i)
		Return -1
	End Function

#End Region

End Class
