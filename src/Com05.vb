''' <summary>
''' パス・フォルダ・ファイル・INIファイルの共通処理。戻り値は 0 = 正常、0 以外 = 異常。
''' </summary>
Public Module Com05
    Private Const C_MODULE_NAME As String = "MDL_COM05"

    ''' <summary>パスをフォルダ名と最後の名前に分割する</summary>
    Public Function Com05_PathSeparate(ByVal PI_Path As String, ByRef PO_Dir As String, ByRef PO_Name As String) As Integer
        Try
            ' Trailing separators are removed, so for a folder path the last folder becomes the
            ' name. For example, "C:\a\b\" gives Dir "C:\a" and Name "b".
            Dim strPath As String = PI_Path.TrimEnd("\"c, "/"c)
            PO_Dir = IO.Path.GetDirectoryName(strPath)
            PO_Name = IO.Path.GetFileName(strPath)
            ' A path with no parent directory gets Nothing from GetDirectoryName and returns -1. A
            ' Nothing PI_Path throws and returns -255.
            If PO_Dir Is Nothing Then Return -1
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>フォルダ名と名前を結合する</summary>
    Public Function Com05_PathBuild(ByVal PI_Dir As String, ByVal PI_Name As String, ByRef PO_Path As String) As Integer
        Try
            ' If PI_Name is rooted, Path.Combine returns PI_Name alone and ignores PI_Dir.
            PO_Path = IO.Path.Combine(PI_Dir, PI_Name)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>フォルダの存在確認（PI_Create = True の時、無ければ作成する）</summary>
    Public Function Com05_CheckFolderExist(ByVal PI_Path As String, ByVal PI_Create As Boolean) As Integer
        Try
            If IO.Directory.Exists(PI_Path) Then Return 0
            ' -1 means the folder is missing and was not created. -255 is used only for
            ' exceptions.
            If Not PI_Create Then Return -1
            IO.Directory.CreateDirectory(PI_Path)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>ファイルの存在確認（PI_Create = True の時、無ければ空のファイルを作成する）</summary>
    Public Function Com05_CheckFileExist(ByVal PI_Path As String, ByVal PI_Create As Boolean) As Integer
        Try
            If IO.File.Exists(PI_Path) Then Return 0
            If Not PI_Create Then Return -1
            ' The file is created empty. A missing parent folder throws and returns -255.
            IO.File.WriteAllText(PI_Path, "")
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>INIファイルの値を取得する（キーが無い時は "" を返す）</summary>
    Public Function Com05_IniGet(ByVal PI_File As String, ByVal PI_Section As String, ByVal PI_Key As String, ByRef PO_Value As String) As Integer
        ' The value is reset first, so a missing file, a missing key or an exception all leave "".
        PO_Value = ""
        Try
            If Not IO.File.Exists(PI_File) Then Return -1
            Dim lines As String() = IO.File.ReadAllLines(PI_File)
            Dim idx As Integer = FindKey(lines, PI_Section, PI_Key, Nothing)
            If idx < 0 Then Return -1
            ' The value is everything after the first "=", trimmed. For example, "k = a=b" gives
            ' "a=b".
            PO_Value = lines(idx).Substring(lines(idx).IndexOf("="c) + 1).Trim
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>INIファイルに値を書き込む（セクション・キーが無い時は追加する）</summary>
    Public Function Com05_IniSet(ByVal PI_File As String, ByVal PI_Section As String, ByVal PI_Key As String, ByVal PI_Value As String) As Integer
        Try
            Dim lines As New List(Of String)
            ' A missing file starts as an empty list, so IniSet creates it.
            If IO.File.Exists(PI_File) Then lines.AddRange(IO.File.ReadAllLines(PI_File))
            Dim sectEnd As Integer
            Dim idx As Integer = FindKey(lines.ToArray, PI_Section, PI_Key, sectEnd)
            Dim strLine As String = PI_Key & "=" & PI_Value
            If idx >= 0 Then
                lines(idx) = strLine
            ElseIf sectEnd >= 0 Then
                ' The new key goes right after the section's last non-blank line, or right after
                ' the header when the section is empty. This keeps it before trailing blank lines
                ' and before the next header.
                lines.Insert(sectEnd, strLine)
            Else
                ' When the section is missing, a new section is added at the end of the file.
                lines.Add("[" & PI_Section & "]")
                lines.Add(strLine)
            End If
            ' The whole file is rewritten from the list.
            IO.File.WriteAllLines(PI_File, lines)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ' キーの行番号を返す（無い時は -1）。PO_SectEnd にはセクションの最終行の次（セクションが無い時は -1）を返す
    Private Function FindKey(ByVal PI_Lines As String(), ByVal PI_Section As String, ByVal PI_Key As String, ByRef PO_SectEnd As Integer) As Integer
        Dim blnIn As Boolean = False
        PO_SectEnd = -1
        For i As Integer = 0 To PI_Lines.Length - 1
            Dim strLine As String = PI_Lines(i).Trim
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                ' Headers are matched trimmed and case-insensitively. A later header with the same
                ' name re-enters the section, so PO_SectEnd ends up inside the last matching
                ' section.
                blnIn = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim, PI_Section, StringComparison.OrdinalIgnoreCase)
                If blnIn Then PO_SectEnd = i + 1
            ElseIf blnIn AndAlso strLine <> "" Then
                PO_SectEnd = i + 1
                Dim pos As Integer = strLine.IndexOf("="c)
                ' pos > 0 skips lines that start with "=". Keys are matched case-insensitively,
                ' and the first match is returned.
                If pos > 0 AndAlso String.Equals(strLine.Substring(0, pos).Trim, PI_Key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function
End Module
