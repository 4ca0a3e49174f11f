' Stand-in helper (stubs/): rewrites the SQL Server and SQL Server Compact forms that quameBex sends
' into SQLite's own, so that the local-database stand-in and the back-office server stand-in can
' run that SQL as it stands. Text inside quotes is left alone.
Friend NotInheritable Class TSql

    ''' <summary>A quoted string, with its doubled quotes.</summary>
    Private Const InQuotes As String = "'(?:[^']|'')*'"

    Private Shared ReadOnly Rules As String(,) = {
        {"\s+WITH\s*\(\s*NOLOCK\s*\)", ""},
        {"\bgetdate\s*\(\s*\)", "datetime('now','localtime')"},
        {"\bisnull\s*\(", "ifnull("},
        {"\bconvert\s*\(\s*n?varchar\s*(\(\s*\d+\s*\))?\s*,\s*(.+?)\s*,\s*111\s*\)", "strftime('%Y/%m/%d',$2)"},
        {"\bconvert\s*\(\s*n?varchar\s*(\(\s*\d+\s*\))?\s*,\s*(.+?)\s*,\s*120\s*\)", "strftime('%Y-%m-%d %H:%M:%S',$2)"},
        {"\bconvert\s*\(\s*dec(imal)?\s*\(\s*\d+\s*,\s*0\s*\)\s*,\s*(.+?)\s*\)", "CAST(ROUND($2) AS INTEGER)"},
        {"\binsert\s+(?!into\b)", "INSERT INTO "},
        {"\bdelete\s+(?!from\b)", "DELETE FROM "}}

    ''' <summary>The SQL in SQLite's form.</summary>
    Public Shared Function ToSqlite(ByVal sql As String) As String
        Dim quoted As New List(Of String)
        Dim text As String = Regex.Replace(sql, InQuotes, Function(m As Match)
                                                                      quoted.Add(m.Value)
                                                                      Return ChrW(1) & (quoted.Count - 1).ToString() & ChrW(1)
                                                                  End Function)
        For i As Integer = 0 To Rules.GetLength(0) - 1
            text = Regex.Replace(text, Rules(i, 0), Rules(i, 1), RegexOptions.IgnoreCase)
        Next
        Return Regex.Replace(text, ChrW(1) & "(\d+)" & ChrW(1), Function(m As Match) quoted(CInt(m.Groups(1).Value)))
    End Function

    ''' <summary>The @-parameters that the SQL uses, outside quotes, each once, as the SQL spells them.</summary>
    Public Shared Function ParameterNames(ByVal sql As String) As List(Of String)
        Dim names As New List(Of String)
        For Each m As Match In Regex.Matches(Regex.Replace(sql, InQuotes, ""), "@\w+")
            If Not names.Exists(Function(n) String.Equals(n, m.Value, StringComparison.OrdinalIgnoreCase)) Then names.Add(m.Value)
        Next
        Return names
    End Function

End Class
