' Part of the System.Data.OracleClient stand-in: turns the Oracle-only parts of the program's SQL
' into PostgreSQL's form before it is sent, and nothing more: NVL becomes COALESCE, the
' table-qualified target columns of UPDATE t A SET ( A.col ... ) lose their alias, and Oracle's
' (+) outer joins become LEFT JOIN ... ON.
Imports System.Text.RegularExpressions

Namespace System.Data.OracleClient

    Friend Module OracleSql

        Friend Function ToPostgres(ByVal sql As String) As String
            sql = Regex.Replace(sql, "\bNVL\s*\(", "COALESCE(", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "^(\s*UPDATE\s+\w+\s+(\w+)\s+SET\s*\()([^)]*)",
                                Function(m) m.Groups(1).Value & Regex.Replace(m.Groups(3).Value, "\b" & m.Groups(2).Value & "\.", "", RegexOptions.IgnoreCase),
                                RegexOptions.IgnoreCase)
            If sql.Contains("+") Then
                sql = Regex.Replace(sql, "\s*\(\s*\+\s*\)", "(+)")
                Dim froms As MatchCollection = Regex.Matches(sql, "\bFROM\b", RegexOptions.IgnoreCase)
                ' From the last FROM back, so the places of the earlier ones stay where they were.
                For i As Integer = froms.Count - 1 To 0 Step -1
                    sql = OuterJoins(sql, froms(i).Index)
                Next
            End If
            Return sql
        End Function

        ''' <summary>
        ''' Rewrites the FROM list at pos and its WHERE, on the FROM's own bracket level: the tables
        ''' named in a (+) condition are LEFT JOINed after the first other table, on those conditions.
        ''' </summary>
        Private Function OuterJoins(ByVal sql As String, ByVal pos As Integer) As String
            Dim depth As Integer = 0
            Dim wherePos As Integer = -1
            Dim tailPos As Integer = -1
            Dim p As Integer = pos
            Do While p < sql.Length AndAlso tailPos < 0
                Select Case sql(p)
                    Case "'"c
                        p = sql.IndexOf("'"c, p + 1)
                    Case "("c
                        depth += 1
                    Case ")"c
                        depth -= 1
                        If depth < 0 Then tailPos = p
                    Case Else
                        If depth = 0 AndAlso IsWordAt(sql, p, "WHERE") AndAlso wherePos < 0 Then wherePos = p
                        If depth = 0 AndAlso wherePos >= 0 AndAlso (IsWordAt(sql, p, "ORDER") OrElse IsWordAt(sql, p, "GROUP")) Then tailPos = p
                End Select
                p += 1
            Loop
            If tailPos < 0 Then tailPos = sql.Length
            If wherePos < 0 Then Return sql

            Dim tables As List(Of String) = SplitTop(sql.Substring(pos + 4, wherePos - pos - 4), ",")
            Dim conds As List(Of String) = SplitTop(sql.Substring(wherePos + 5, tailPos - wherePos - 5), "AND")
            Dim joins As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim rest As New List(Of String)
            For Each cond As String In conds
                Dim m As Match = Regex.Match(cond, "(\w+)\.\w+\(\+\)")
                If m.Success Then
                    If Not joins.ContainsKey(m.Groups(1).Value) Then joins(m.Groups(1).Value) = New List(Of String)
                    joins(m.Groups(1).Value).Add(cond.Replace("(+)", ""))
                Else
                    rest.Add(cond)
                End If
            Next
            If joins.Count = 0 Then Return sql

            Dim inner As New List(Of String)
            Dim outer As String = ""
            For Each table As String In tables
                Dim words() As String = table.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                If joins.ContainsKey(words(words.Length - 1)) Then
                    outer &= " LEFT JOIN " & table & " ON " & String.Join(" AND ", joins(words(words.Length - 1)))
                Else
                    inner.Add(table)
                End If
            Next
            inner(0) &= outer
            Return sql.Substring(0, pos) & "FROM " & String.Join(",", inner) & " WHERE " & String.Join(" AND ", rest) & " " & sql.Substring(tailPos)
        End Function

        Private Function IsWordAt(ByVal sql As String, ByVal p As Integer, ByVal word As String) As Boolean
            Return String.Compare(sql, p, word, 0, word.Length, StringComparison.OrdinalIgnoreCase) = 0 AndAlso
                   (p = 0 OrElse Not IsWordChar(sql(p - 1))) AndAlso
                   (p + word.Length >= sql.Length OrElse Not IsWordChar(sql(p + word.Length)))
        End Function

        Private Function IsWordChar(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c
        End Function

        ''' <summary>Splits text at a separator (a comma or the word AND) outside brackets.</summary>
        Private Function SplitTop(ByVal text As String, ByVal separator As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim depth As Integer = 0
            Dim start As Integer = 0
            Dim p As Integer = 0
            Do While p < text.Length
                Select Case text(p)
                    Case "'"c
                        p = text.IndexOf("'"c, p + 1)
                    Case "("c
                        depth += 1
                    Case ")"c
                        depth -= 1
                    Case Else
                        If depth = 0 AndAlso (If(separator = ",", text(p) = ","c, IsWordAt(text, p, separator))) Then
                            parts.Add(text.Substring(start, p - start).Trim())
                            start = p + separator.Length
                        End If
                End Select
                p += 1
            Loop
            parts.Add(text.Substring(start).Trim())
            Return parts
        End Function

    End Module

End Namespace
