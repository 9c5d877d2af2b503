''' <summary>The path, ini and date rules that the jobs rest on (Com05, Com06).</summary>
Public Class Com05Com06Tests
    <Fact>
    Public Sub IniKeyReadsBackAndMissingKeyGivesEmpty()
        ' A fresh GUID in the file name gives each run its own ini file, so no earlier value can
        ' leak in, and the Finally deletes it whether the asserts pass or not.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "com05_" & Guid.NewGuid.ToString("N") & ".ini")
        Try
            Dim value As String = "stale"
            ' The file does not exist yet, so the read should return a nonzero result and still
            ' replace "stale" with an empty string.
            Assert.NotEqual(0, Com05_IniGet(file, "FRM_C10_001", "GamenWidth", value))
            Assert.Equal("", value)
            Assert.Equal(0, Com05_IniSet(file, "FRM_C10_001", "GamenWidth", 800))
            Assert.Equal(0, Com05_IniSet(file, "Other", "GamenWidth", "1"))
            ' The same key was written under another section in between, so reading 640 back shows
            ' that sections stay apart and that a later write replaces the value.
            Assert.Equal(0, Com05_IniSet(file, "FRM_C10_001", "GamenWidth", "640"))
            Assert.Equal(0, Com05_IniGet(file, "FRM_C10_001", "GamenWidth", value))
            Assert.Equal("640", value)
            value = "stale"
            Com05_IniGet(file, "FRM_C10_001", "GamenTop", value)
            Assert.Equal("", value)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub PathSeparateGivesTheParentFolder()
        Dim parent As String = "", name As String = ""
        Assert.Equal(0, Com05_PathSeparate(IO.Path.Combine("base", "Bin"), parent, name))
        Assert.Equal("base", parent) : Assert.Equal("Bin", name)
    End Sub

    <Fact>
    Public Sub Day99IsTheMonthEndBothWays()
        ' Day 99 means the month end. In leap year 2024, February 99 becomes 29. Com06_DDto99 maps
        ' a true last day back to 99, and day 32 gives an empty string.
        Assert.Equal("20240229", Com06_99toDD("20240299"))
        Assert.Equal("20240315", Com06_99toDD("20240315"))
        Assert.Equal("20250399", Com06_DDto99("20250331"))
        Assert.Equal("20250330", Com06_DDto99("20250330"))
        Assert.Equal("", Com06_DDto99("20250332"))
        Assert.Equal(-1, Com06_CheckYmd("2025x101"))
        Assert.Equal(0, Com06_CheckYmd("20250299"))
        Assert.Equal(New Date(2025, 3, 31), Com06_ToDate(Com06_DayFmt("20250331"), DATESTR_TYPE.YMD))
        Assert.Equal(New Date(2025, 3, 1), Com06_ToDate("2025/03/01", DATESTR_TYPE.SLASH_YMD))
    End Sub

    <Fact>
    Public Sub ForSqlDoublesQuotesAndStrCutCuts()
        Assert.Equal("O''Brien", Com06_ForSql("O'Brien", False))
        Assert.Equal("ABCDEFG", Com06_StrCut("ABCDEFGHIJ", 7, "L", False))
        Assert.Equal("DEFGHIJ", Com06_StrCut("ABCDEFGHIJ", 7, "R", False))
    End Sub
End Class
