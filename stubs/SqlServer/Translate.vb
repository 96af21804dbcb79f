' Stand-in for SQL Server for GamePOS, speaking part of TDS 7.4 and running on SQLite: T-SQL forms GamePOS uses, made SQLite.

Module Translate
    Const RI As RegexOptions = RegexOptions.IgnoreCase

    ' Splits a batch on ';' outside quotes (dropping -- comments and empty statements) and translates each statement.
    Function Statements(sql As String) As List(Of String)
        Dim r As New List(Of String), s As New StringBuilder, q = "", i = 0
        While i <= sql.Length
            Dim c = If(i < sql.Length, sql(i), ";"c)
            If q <> "" Then
                s.Append(c) : If c = q Then q = ""
            ElseIf c = "'"c OrElse c = """"c OrElse c = "["c Then
                s.Append(c) : q = If(c = "["c, "]", c)
            ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i + 1 < sql.Length AndAlso sql(i + 1) <> vbLf : i += 1 : End While
            ElseIf c = ";"c Then
                If s.ToString.Trim <> "" Then r.Add(Tsql(s.ToString))
                s.Clear()
            Else
                s.Append(c)
            End If
            i += 1
        End While
        Return r
    End Function

    Function Tsql(s As String) As String
        ' The NOLOCK hint is simply dropped, so reads get SQLite's usual isolation rather than the
        ' uncommitted rows SQL Server's NOLOCK can return.
        s = Regex.Replace(s, "with\s*\(\s*nolock\s*\)", "", RI)
        ' GETDATE() becomes local time as text with milliseconds, not a datetime value as in SQL
        ' Server.
        s = Regex.Replace(s, "getdate\s*\(\s*\)", "(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))", RI)
        s = Regex.Replace(s, "cast\s*\(\s*scope_identity\s*\(\s*\)\s+as\s+int\s*\)", "last_insert_rowid()", RI)
        If Regex.IsMatch(s, "^\s*create\s+table\b", RI) Then
            s = Regex.Replace(s, "\bint\s+identity\s*\(\s*1\s*,\s*1\s*\)\s+primary\s+key", "INTEGER PRIMARY KEY AUTOINCREMENT", RI)
            s = Regex.Replace(s, "\bnvarchar\s*\(\s*max\s*\)", "NVARCHAR", RI)
        ElseIf Regex.IsMatch(s, "^\s*insert\b", RI) Then
            ' INSERT ... ((select ...)) -> INSERT ... select ...
            Dim m = Regex.Match(s, "\(\s*\(\s*select\b", RI)
            If m.Success AndAlso Not Regex.IsMatch(s.Substring(0, m.Index), "\bvalues\s*$", RI) Then
                Dim a = m.Index, b = Closing(s, a), n = s.IndexOf("("c, a + 1), e = Closing(s, n)
                If b > 0 AndAlso e > 0 AndAlso s.Substring(e + 1, b - e - 1).Trim = "" Then
                    s = s.Substring(0, a) & s.Substring(n + 1, e - n - 1) & s.Substring(b + 1)
                End If
            End If
        End If
        Return s
    End Function

    ' Index of the ')' closing the '(' at a, skipping quoted text; -1 if none.
    Function Closing(s As String, a As Integer) As Integer
        Dim d = 0, q = ""
        For i = a To s.Length - 1
            Dim c = s(i)
            If q <> "" Then
                If c = q Then q = ""
            ElseIf c = "'"c OrElse c = """"c Then
                q = c
            ElseIf c = "("c Then
                d += 1
            ElseIf c = ")"c Then
                d -= 1 : If d = 0 Then Return i
            End If
        Next
        Return -1
    End Function
End Module
