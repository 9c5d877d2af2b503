' Stand-in for Microsoft SQL Server (TDS front end over PostgreSQL); not SQL Server's code.
' Splits a batch into statements and rewrites only the T-SQL forms this program sends;
' everything else reaches PostgreSQL unchanged.

Friend Module TSql

    Private Const IC As RegexOptions = RegexOptions.IgnoreCase

    ' The statements of a batch (split at semicolons outside quotes), each rewritten.
    Function Statements(batch As String) As List(Of String)
        Dim list As New List(Of String), start = 0, q = ChrW(0)
        For i = 0 To batch.Length - 1
            Dim c = batch(i)
            If q <> ChrW(0) Then
                If c = q Then q = ChrW(0)
            ElseIf c = "'"c OrElse c = """"c Then
                q = c
            ElseIf c = ";"c Then
                list.Add(batch.Substring(start, i - start))
                start = i + 1
            End If
        Next
        list.Add(batch.Substring(start))
        Return list.Where(Function(s) s.Trim() <> "").Select(AddressOf Rewrite).ToList()
    End Function

    Function Rewrite(s As String) As String
        ' SET LOCK_TIMEOUT n (ms, -1 = wait forever) -> lock_timeout in ms (0 = wait forever).
        Dim m = Regex.Match(s, "^\s*SET\s+LOCK_TIMEOUT\s+(-?\d+)\s*$", IC)
        If m.Success Then Return "SET lock_timeout = " & Math.Max(0L, CLng(m.Groups(1).Value))
        s = Regex.Replace(s, "\bGETDATE\s*\(\s*\)", "LOCALTIMESTAMP", IC)
        s = Regex.Replace(s, "\bISNULL\s*\(", "COALESCE(", IC)
        ' x LIKE 'p' COLLATE Japanese_CI_AS_KS  and  x LIKE LOWER('p') COLLATE ...  -> ILIKE without COLLATE.
        s = Regex.Replace(s, "\bLIKE(\s+(?:LOWER\s*\(\s*)?'(?:[^']|'')*'\s*\)?)\s*COLLATE\s+Japanese_CI_AS_KS\b", "ILIKE$1", IC)
        s = Regex.Replace(s, "\s*COLLATE\s+Japanese_CI_AS_KS\b", "", IC)
        Dim tail = ""
        m = Regex.Match(s, "^(\s*SELECT\s+)TOP\s+(\d+)\s", IC)
        If m.Success Then
            s = m.Groups(1).Value & s.Substring(m.Length)
            tail = " LIMIT " & m.Groups(2).Value
        End If
        ' WITH (UPDLOCK) -> FOR UPDATE at the end, or just dropped where an aggregate forbids FOR UPDATE.
        If Regex.IsMatch(s, "\bWITH\s*\(\s*UPDLOCK\s*\)", IC) Then
            s = Regex.Replace(s, "\bWITH\s*\(\s*UPDLOCK\s*\)", " ", IC)
            If Not Regex.IsMatch(s, "\b(COUNT|SUM|MIN|MAX|AVG)\s*\(|\bGROUP\s+BY\b|\bDISTINCT\b", IC) Then tail &= " FOR UPDATE"
        End If
        Return If(tail = "", s, s.TrimEnd() & tail)
    End Function

End Module
