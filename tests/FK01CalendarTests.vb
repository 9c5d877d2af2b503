''' <summary>
''' The fiscal calendar and slip numbering, on the test data: March year-ends, C02 holding the years
''' ending 202603, 202703 and 202803 (month ends stored as day 99).
''' </summary>
Public Class FK01CalendarTests
    <Fact>
    Public Sub GetHanbInfo_ReadsOneYearAndAllYearsNewestFirst()
        TestEnv.Init()
        Dim h As New gtypHanbInfo, msg As String = ""
        ' A fiscal year is addressed by its year-end key with day 99. The key ending 202703 is
        ' expected to be year number 2, running April 1 to March 31. Its first, sixth and twelfth
        ' monthly closings are also stored as day 99.
        Assert.Equal(0, FK01_GetHanbInfo("20270399", h, msg))
        Assert.Equal((2, "20260401", "20270331"), (h.KISU, h.FROM_YMD, h.TO_YMD))
        Assert.Equal({"20260499", "20260999", "20270399"}, {h.MON_SIMYMD_1, h.MON_SIMYMD_6, h.MON_SIMYMD_12})
        Dim ds As New DataSet
        Assert.Equal(0, FK01_GetHanbInfoAll(ds, msg))
        Dim setl As String() = ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("SETL_YMD"))).ToArray()
        ' The keys are fixed eight-digit strings, so ordinal descending order is newest first. The
        ' second check keeps only keys up to 20280399, so rows for later years cannot break the
        ' exact match.
        Assert.Equal(setl.OrderByDescending(Function(s) s, StringComparer.Ordinal), setl)
        Assert.Equal({"20280399", "20270399", "20260399"}, setl.Where(Function(s) s <= "20280399").ToArray())
    End Sub

    <Fact>
    Public Sub CalcKessanYmd_FindsOrProjectsTheYearEnd()
        TestEnv.Init()
        ' Each pair is an input date and its expected year end. Dates inside a stored year, up to
        ' 20280331, map to that year. Dates after the last stored year, such as 20280510 or
        ' 20290401, are projected forward to the next March end.
        Dim cases As String(,) = {{"20250401", "20260399"}, {"20261215", "20270399"}, {"20280331", "20280399"},
                                  {"20280510", "20290399"}, {"20290215", "20290399"}, {"20290401", "20300399"}}
        Dim k As String = ""
        ' Asserting the collected list is empty shows that none of these calls raises a message
        ' box, including the two that fail.
        Assert.Empty(TestEnv.AnswerMessageBoxes(
            Sub()
                For i As Integer = 0 To cases.GetLength(0) - 1
                    Assert.Equal(0, FK01_CalcKessanYmd(cases(i, 0), k))
                    Assert.Equal(cases(i, 1), k)
                Next
                ' Both failures come back as codes, not exceptions: -100 for a date before the
                ' earliest stored year and -255 for a date containing a non-digit.
                Assert.Equal(-100, FK01_CalcKessanYmd("20250331", k))   ' before the first year
                Assert.Equal(-255, FK01_CalcKessanYmd("2026x215", k))
            End Sub))
    End Sub

    <Fact>
    Public Sub CalcSyoriYmdAndMonSimYmd_UseTheClosingDay()
        TestEnv.Init()
        Dim ymd As String = "", saved As String = gunyKESSAN_MD
        Try
            ' With closing day 99, February 2024 processes on its real last day, the 29th. Closing
            ' day 20 gives the 20th, and an empty KESSAN_MD gives -100. The shared global is saved
            ' first and restored in Finally so later tests see the original value.
            gunyKESSAN_MD = "0399"
            Assert.Equal(0, FK01_CalcSyoriYmd("202402", ymd))
            Assert.Equal("20240229", ymd)
            gunyKESSAN_MD = "0320"
            Assert.Equal(0, FK01_CalcSyoriYmd("202602", ymd))
            Assert.Equal("20260220", ymd)
            gunyKESSAN_MD = ""
            Assert.Equal(-100, FK01_CalcSyoriYmd("202602", ymd))
        Finally
            gunyKESSAN_MD = saved
        End Try
        ' A mid-December date maps to its month's closing key with day 99. A date before the first
        ' stored year, which starts 20250401, gives -100.
        Assert.Equal(0, FK01_CalcMonSimYmd("20261215", ymd))
        Assert.Equal("20261299", ymd)
        Assert.Equal(-100, FK01_CalcMonSimYmd("20250101", ymd))
    End Sub

    <Fact>
    Public Sub CalcNenkanMonSimYmd_GivesTwelveMonthlyClosings()
        Dim m(11) As String, msg As String = ""
        ' The twelve closings are built from the year-end key and the start date: index 0 is the
        ' first month (April), 5 is September, 10 is February and 11 is the year-end month itself.
        Assert.Equal(0, FK01_CalcNenkanMonSimYmd("20290399", "20280401", m, msg))
        Assert.Equal({"20280499", "20280999", "20290299", "20290399"}, {m(0), m(5), m(10), m(11)})
        ' A closing on the 20th with the year starting on the 21st.
        Assert.Equal(0, FK01_CalcNenkanMonSimYmd("20290420", "20280421", m, msg))
        ' With a closing day of 20, each closing falls on the 20th. The first one is therefore in
        ' May, the month after the April 21 start, and the twelfth lands on the April year end.
        Assert.Equal({"20280520", "20290220", "20290420"}, {m(0), m(9), m(11)})
        Dim six(5) As String
        ' A six-slot array is refused with -255, since the result needs twelve slots.
        Assert.Equal(-255, FK01_CalcNenkanMonSimYmd("20290399", "20280401", six, msg))
    End Sub

    <Fact>
    Public Sub GetSaiban_NumbersAdvanceAndStayUnique()
        TestEnv.Init()
        ' The current counters are read before any call. The asserts are then relative to these
        ' values, and the Finally writes them back so the shared numbering rows are unchanged
        ' after the test.
        Dim oya As DataTable = TestEnv.Query("SELECT DEN_BNR_CD, DATA_NO, EIQ_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD IN ('0', '4', 'C') ORDER BY DEN_BNR_CD")
        Dim ko As DataTable = TestEnv.Query("SELECT DEN_BNR_CD, TUKI_NO_2, NEN_NO FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD IN ('0', '4') AND SETL_YMD = '20270399' ORDER BY DEN_BNR_CD")
        Dim dataNo0 As Integer = CInt(oya.Rows(0)("DATA_NO")), dataNo4 As Integer = CInt(oya.Rows(1)("DATA_NO")), dataNoC As Integer = CInt(oya.Rows(2)("DATA_NO"))
        Dim nen0 As Integer = CInt(ko.Rows(0)("NEN_NO")), tuki4 As Integer = CInt(ko.Rows(1)("TUKI_NO_2"))
        Dim hou As FKDef.genmSaibanHou, dataNo As Integer, denNo As Integer, msg As String = ""
        Try
            ' 受注 '4' numbers monthly: 2026-05-15 is month 2 of the year ending 2027-03.
            Assert.Equal(0, FK01_GetSaiban(False, "4", "20260515", hou, dataNo, denNo, msg))
            Assert.Equal((FKDef.genmSaibanHou.Tuki, dataNo4 + 1, tuki4 + 1), (hou, dataNo, denNo))
            ' The call with False already gave dataNo4 + 1 and tuki4 + 1, and the first call with
            ' True gives the same pair, so False does not advance the counters. Each True call
            ' then advances both by one.
            For n As Integer = 1 To 2
                Assert.Equal(0, FK01_GetSaiban(True, "4", "20260515", hou, dataNo, denNo, msg))
                Assert.Equal((dataNo4 + n, tuki4 + n), (dataNo, denNo))
            Next
            ' 発注 '0' numbers yearly.
            For n As Integer = 1 To 2
                ' Yearly numbering advances NEN_NO of the year ending 202703 alongside the
                ' parent's DATA_NO, one step per committed call.
                Assert.Equal(0, FK01_GetSaiban_JyuHtu(True, "0", True, True, "20260515", hou, dataNo, denNo, msg))
                Assert.Equal((FKDef.genmSaibanHou.Nen, dataNo0 + n, nen0 + n), (hou, dataNo, denNo))
            Next
            ' 見積 'C': the data number alone.
            For n As Integer = 1 To 2
                Assert.Equal(0, FK01_GetSaiban_Oya(True, "C", hou, dataNo, msg))
                Assert.Equal((FKDef.genmSaibanHou.EikyuRenban, dataNoC + n), (hou, dataNo))
            Next
            Assert.Equal(-255, FK01_GetSaiban_Oya(False, "Z", hou, dataNo, msg))   ' unknown class: no parent row
            ' The refusal comes with a message naming the missing parent master data, rather than
            ' an exception.
            Assert.Contains("採番管理親マスタのデータが不足しています", msg)
        Finally
            For Each r As DataRow In oya.Rows
                TestEnv.Exec("UPDATE C03_SAIBANOYA SET DATA_NO = " & CInt(r("DATA_NO")) & ", EIQ_NO = " & CInt(r("EIQ_NO")) & " WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '" & CStr(r("DEN_BNR_CD")) & "'")
            Next
            For Each r As DataRow In ko.Rows
                TestEnv.Exec("UPDATE C04_SAIBANKO SET TUKI_NO_2 = " & CInt(r("TUKI_NO_2")) & ", NEN_NO = " & CInt(r("NEN_NO")) & " WHERE KAISYA_CD = '0001' AND SETL_YMD = '20270399' AND DEN_BNR_CD = '" & CStr(r("DEN_BNR_CD")) & "'")
            Next
        End Try
    End Sub
End Class
