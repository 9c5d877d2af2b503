''' <summary>
''' The FK01 session, log, settings, permission and program-register jobs, run through the
''' program's own functions on the test database (company 0001, staff 9999, terminal T001, PC01).
''' </summary>
Public Class FK01DbTests
    ''' <summary>
    ''' Runs a scalar query and returns the first column of its first row as an integer. This relies
    ''' on the query returning a row, which COUNT(*) always does.
    ''' </summary>
    Private Shared Function Count(sql As String) As Integer
        Return CInt(TestEnv.Query(sql).Rows(0)(0))
    End Function

    <Fact>
    Public Sub Initialize_BuildsTheSessionFromTheCommandLine()
        Dim msg As String = "", rtn As Integer = -1
        ' The program name asserted below is the C12 row for this ID, so the ID has to be set
        ' before initializing.
        FK01.gstrPgID = MDL_C10_Main.C_PG_ID
        ' Initializing must finish without showing any message box. The msg text is the failure
        ' message shown if rtn is not 0.
        Assert.Empty(TestEnv.AnswerMessageBoxes(Sub() rtn = FK01_Initialize(True, msg)))
        Assert.True(rtn = 0, msg)
        ' The log, register and temp folders go under the parent of the startup folder, each in a
        ' subfolder named after the computer.
        Dim base As String = IO.Path.GetDirectoryName(Application.StartupPath)
        For Each dir As String In {"ErrLog/PC01", "Reg/PC01", "Temp/PC01", "Manual"}
            Assert.True(IO.Directory.Exists(IO.Path.Combine(base, dir)), dir)
        Next
        Assert.True(IO.File.Exists(IO.Path.Combine(base, "Reg/PC01/FkHanbai.ini")))
        Assert.True(IO.File.Exists(IO.Path.Combine(base, "Reg/PC01/FkHb_PgInfo.ini")))
        Assert.Equal({"0001", "9999", "T001", "PC01", "PC01"}, {gstrKaiCd, gstrInpMan, gstrTanmatu, gstrTanmatuName, gstrComputerName})
        Assert.Equal("システム管理者", gstrInpManNm)
        Assert.Equal("株式会社ミテリオ商事", gstrKaiMei)
        Assert.Equal("0399", gunyKESSAN_MD)
        ' The fiscal year ends in March; the processing date is this month's end (KESSAN_MD day 99).
        Assert.Equal((Today.Year + If(Today.Month > 3, 1, 0)) & "0399", gstrSetlYmd)
        ' The last day of the current month is taken as the first of the next month minus one day,
        ' which also handles February and leap years.
        Dim monthEnd As Date = New Date(Today.Year, Today.Month, 1).AddMonths(1).AddDays(-1)
        Assert.Equal(monthEnd.ToString("yyyyMMdd"), gstrSyoriYmd)
        Assert.Equal({monthEnd.ToString("yyyy"), monthEnd.ToString("MM"), monthEnd.ToString("dd")}, {gstrSyoriYear, gstrSyoriMonth, gstrSyoriDay})
        Assert.Equal(GC_KENGEN_MASK_ALL, glngKyokaKbn)
        Assert.Equal("伝票機能設定", gstrPgNm)
        Assert.Equal("伝票機能設定", m_dtC12.Rows.Find("C10")("PG_NM"))
        Assert.Contains("0001 株式会社ミテリオ商事 / 決算期 : " & gstrSetlYmd, gstrFormCaption)
    End Sub

    <Fact>
    Public Sub Finalize_ClearsTheRegisterLogsAndPurgesLogsOlderThanSixMonths()
        TestEnv.Init()
        Dim id As String = "", nm As String = "", msg As String = ""
        ' The program is registered first, so Finalize has a C14 row to remove; the count asserted
        ' at the end shows it is gone.
        Assert.Equal(0, FK01_FncEntry_PGID(gstrPgID, id, nm, msg))
        Dim logDir As String = gstrMyLogDirNm
        Dim jikko As String = IO.Path.Combine(logDir, "Jikko_" & Now.ToString("yyyyMM") & ".log")
        Dim endLine As String = gstrPgID & "を終了します。端末ID:T001 担当者コード:9999"
        ' Only lines ending in the end message for this program, terminal and staff are counted.
        ' Comparing the counts before and after shows Finalize appended at least one new line.
        Dim ended As Func(Of Integer) = Function() If(IO.File.Exists(jikko), IO.File.ReadAllLines(jikko).Count(Function(l) l.EndsWith("> " & endLine)), 0)
        Dim before As Integer = ended()
        ' Empty log files are made seven months and five months back. The seven-month ones should
        ' be purged and the five-month one kept, on either side of the six-month limit in the test
        ' name.
        Dim oldErr As String = IO.Path.Combine(logDir, "Com01Err_" & Now.AddMonths(-7).ToString("yyyyMM") & ".log")
        Dim oldJikko As String = IO.Path.Combine(logDir, "Jikko_" & Now.AddMonths(-7).ToString("yyyyMM") & ".log")
        Dim recent As String = IO.Path.Combine(logDir, "Jikko_" & Now.AddMonths(-5).ToString("yyyyMM") & ".log")
        ' Whether the five-month file already existed is recorded so the Finally deletes it only
        ' if the test created it.
        Dim hadRecent As Boolean = IO.File.Exists(recent)
        For Each f As String In {oldErr, oldJikko, recent}
            IO.File.AppendAllText(f, "")
        Next
        Try
            FK01_Finalize()
            TestEnv.Closed()
            Assert.False(IO.File.Exists(oldErr))
            Assert.False(IO.File.Exists(oldJikko))
            Assert.True(IO.File.Exists(recent))
            Assert.True(ended() > before)
            Assert.Equal(0, Count("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID = 'T001' AND PG_ID = '" & gstrPgID & "'"))
        Finally
            If Not hadRecent Then IO.File.Delete(recent)
        End Try
    End Sub

    <Fact>
    Public Sub WriteOpeLog_InsertsAnOperationRow()
        TestEnv.Init()
        ' A GUID in the detail text marks this test's rows, so the queries and the LIKE cleanup
        ' touch nothing else in the log.
        Dim detail As String = "test " & Guid.NewGuid.ToString("N")
        FK01_WriteOpeLog("起動", detail)
        Try
            Dim t As DataTable = TestEnv.Query("SELECT TAN_CD, TAN_RM, MENU_NM, OPE_KBN, CLIENT_NAME, COMPUTER_NAME, KAISYA_CD, PG_ID, TANID, OPE_DATE FROM C16_OPERATION_LOG WHERE OPE_DETAIL = '" & detail & "'")
            Assert.Equal(1, t.Rows.Count)
            ' The first nine columns are compared as strings. OPE_DATE is only checked to be
            ' within five minutes of now, since its exact value cannot be known.
            Assert.Equal({"9999", "システム管理者", "伝票機能設定", "起動", "PC01", "PC01", "0001", "C10", "T001"},
                         t.Rows(0).ItemArray.Take(9).Select(Function(v) CStr(v)).ToArray())
            Assert.True(Math.Abs((CDate(t.Rows(0)("OPE_DATE")) - Now).TotalMinutes) < 5)
            ' Another program of the suite writes its own ID and name.
            gstrPgID = "D01" : gstrPgNm = "売上'入力"
            FK01_WriteOpeLog("起動", detail & "D")
            t = TestEnv.Query("SELECT MENU_NM, PG_ID FROM C16_OPERATION_LOG WHERE OPE_DETAIL = '" & detail & "D'")
            Assert.Equal({"売上'入力", "D01"}, t.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
        Finally
            ' The globals are put back to C10 and its name, since other tests and later log writes
            ' expect them.
            gstrPgID = MDL_C10_Main.C_PG_ID : gstrPgNm = "伝票機能設定"
            TestEnv.Exec("DELETE FROM C16_OPERATION_LOG WHERE OPE_DETAIL LIKE '" & detail & "%'")
        End Try
    End Sub

    <Fact>
    Public Sub GetUnyoInfoComm_ResetsAndLoadsTheCompanySettings()
        TestEnv.Init()
        Dim msg As String = ""
        ' Every global is first set to a value different from what the load should give, so each
        ' assert below proves the value was reloaded and not left over.
        gunyKESSAN_MD = "" : gunyMST_SEARCH_TOP = 0 : gstrHIN_BNR4 = "" : gKetaTANKA_SYOSU_DISP = 0
        gstrFmtTankaSyosuDisp = "" : gunyZEI_SANSYUTU = genmZeiSansyutu.Denpyo
        gunyURI_USE_JYUGENKA = genmKyokaKbn.Nasi : gunyMOBILE_SYUKKA_OPTION = genmMobileSyukkaOption.Ari
        Assert.Equal(0, FK01_GetUnyoInfoComm(msg))
        Assert.Equal(("0399", "20250401", 100, 100), (gunyKESSAN_MD, gunyKAISI_YMD, gunyMST_SEARCH_TOP, gunyDEN_SEARCH_TOP))
        Assert.Equal((2, "#,##0.00"), (gKetaTANKA_SYOSU_DISP, gstrFmtTankaSyosuDisp))
        Assert.Equal((2, "#,##0.00", "#,##0.00"), (gKetaTANKA_SYOSU_CALC, gstrFmtTankaSyosuCalc, gstrFmtHinMstTankaSyosuDisp))
        Assert.Equal(("規格・型番", "メーカー", "サイズ"), (gstrKIKAKU_TITLE, gstrHIN_BNR4, gstrHIN_BNR6))
        Assert.Equal(genmKyokaKbn.Ari, gunyGAIKOKU_RIYO)
        Assert.Equal((genmZeiSansyutu.Gyou, genmKyokaKbn.Ari, genmMobileSyukkaOption.Nasi),
                     (gunyZEI_SANSYUTU, gunyURI_USE_JYUGENKA, gunyMOBILE_SYUKKA_OPTION))   ' no row: the default
    End Sub

    <Fact>
    Public Sub UnyoInfo_InsertsUpdatesReadsAndDeletes()
        TestEnv.Init()
        Dim msg As String = "", pg As String = "FK01TEST", key As String = "KEY_" & Guid.NewGuid.ToString("N"), tan As String = ""
        Try
            ' Insert: a company row through the field overload, a per-user row through the structure overload.
            Assert.Equal(0, FK01_WriteUnyoInfo(pg, tan, key, "A", msg, True, False, "b1"))
            Dim u As New gtypUnyoInfo
            u.SetItem("0001", pg, key, "", "U", 1, 1)
            Assert.Equal(0, FK01_WriteUnyoInfo(u, msg))
            Dim list As New List(Of gtypUnyoInfo)
            ' Querying with an empty staff code returns both the company row and the per-user row,
            ' with the empty code first.
            Assert.Equal(0, FK01_GetUnyoInfo(pg, "", key, list, msg))
            ' Each item keeps its own row's TAN_CD.
            Assert.Equal({"|A|True|False|b1", "0001|U|True|True|"},
                         list.Select(Function(i) i.TAN_CD & "|" & i.UNYO_VAL & "|" & i.HENKO_OK & "|" & i.HYOJI_OK & "|" & i.BIKOU_1).ToArray())
            ' Update: omitted optional values reset HYOJI_OK and BIKOU_1; CNTER counts the update.
            Assert.Equal(0, FK01_WriteUnyoInfo(pg, tan, key, "B", msg))
            u.UNYO_VAL = "V"
            Assert.Equal(0, FK01_WriteUnyoInfo(u, msg))
            Dim t As DataTable = TestEnv.Query("SELECT TAN_CD, UNYO_VAL, HYOJI_OK, BIKOU_1, CNTER FROM C15_UNYO WHERE PG_ID = '" & pg & "' AND UNYO_KEY = '" & key & "' ORDER BY TAN_CD")
            ' The company row had HYOJI_OK False and BIKOU_1 "b1". After the update that omits
            ' both, it reads 1 and empty, and each row's CNTER is 1 after one update.
            Assert.Equal({"|B|1||1", "0001|V|1||1"}, t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
            Dim v As String = ""
            ' With staff code 0001 the per-user value V is read rather than the company value.
            Assert.Equal(0, FK01_GetUnyoInfoOne(pg, "0001", key, v, msg))
            Assert.Equal("V", v)
            Assert.Equal(0, FK01_GetUnyoInfoOne(pg, "", key, v, msg))
            Assert.Equal("B", v)     ' no TAN_CD filter: the first row in TAN_CD order
            ' Delete removes only the row with exactly that TAN_CD.
            Assert.Equal(0, FK01_DeleteUnyoInfo(pg, "", key, msg))
            list.Clear()
            Assert.Equal(0, FK01_GetUnyoInfo(pg, "", key, list, msg))
            Assert.Equal({"0001"}, list.Select(Function(i) i.TAN_CD).ToArray())
        Finally
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE PG_ID = '" & pg & "'")
        End Try
    End Sub

    <Fact>
    Public Sub GetKengen_UserRowBeatsTheDefaultAndStaff9999GetsAll()
        TestEnv.Init()
        Dim k As Integer, msg As String = ""
        ' 511 has all nine low bits set, one for each right checked below.
        Assert.Equal(0, FK01_GetKengen("C10", "0001", k, msg))
        Assert.Equal(511, k)
        Assert.Equal(0, FK01_GetKengen("C10", "0002", k, msg))
        ' Staff 0002 has its own row holding only the use and 照会 bits, which wins over the 511
        ' default that 0001 receives.
        Assert.Equal(GC_KENGEN_MASK_USE Or GC_KENGEN_MASK_SYOKAI, k)
        Assert.Equal(0, FK01_GetKengen("U01", "0002", k, msg))
        Assert.Equal(0, k)                          ' program without a permission row
        Assert.Equal(0, FK01_GetKengen("C10", "9999", k, msg))
        Assert.Equal(GC_KENGEN_MASK_ALL, k)
        ' A blank staff code is refused with -255 rather than treated as a company default.
        Assert.Equal(-255, FK01_GetKengen("C10", " ", k, msg))
        ' Each Can* tests its own bit: use, execute, add, edit, delete, export, print, Excel, 照会.
        Dim can As Func(Of Integer, Boolean)() = {AddressOf FK01_Kengen_CanUse, AddressOf FK01_Kengen_CanExecute,
            AddressOf FK01_Kengen_CanAdd, AddressOf FK01_Kengen_CanEdit, AddressOf FK01_Kengen_CanDelete,
            AddressOf FK01_Kengen_CanExport, AddressOf FK01_Kengen_CanPrint, AddressOf FK01_Kengen_CanExcel,
            AddressOf FK01_Kengen_CanSyokai}
        For i As Integer = 0 To 8
            ' Each check passes its own bit alone and then all eight other bits. For i = 3 that is
            ' 8, which must pass, and 511 Xor 8 = 503, which must fail.
            Assert.True(can(i)(1 << i), "bit " & i)
            Assert.False(can(i)(511 Xor (1 << i)), "bit " & i)
        Next
        Dim saved As Integer = glngKyokaKbn
        Try
            ' The argumentless overloads read glngKyokaKbn, so it is set here and restored in
            ' Finally for the tests that follow.
            glngKyokaKbn = GC_KENGEN_MASK_EDIT
            Assert.True(FK01_Kengen_CanEdit())      ' no argument: the session's rights
            Assert.False(FK01_Kengen_CanAdd())
        Finally
            glngKyokaKbn = saved
        End Try
    End Sub

    <Fact>
    Public Sub GetC12ProgramTable_KeysTheProgramsByPgId()
        TestEnv.Init()
        Dim msg As String = ""
        ' Clearing the table first proves the call rebuilds it. Rows.Find works only because the
        ' table has PG_ID as its primary key, and it returns Nothing for an unknown ID.
        m_dtC12 = Nothing
        Assert.Equal(0, FK01_GetC12ProgramTable(msg))
        Assert.Equal("受注入力", m_dtC12.Rows.Find("D01")("PG_NM"))
        Assert.Equal(1, CInt(m_dtC12.Rows.Find("C10")("SIYO_KBN")))
        Assert.Null(m_dtC12.Rows.Find("ZZZ"))
    End Sub

    <Fact>
    Public Sub FncEntryPgid_RegistersAndRefusesAProgramForbiddenWhileAnotherRuns()
        TestEnv.Init()
        Dim id As String = "", nm As String = "", msg As String = "", own As Boolean
        Dim row As String = "FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID = 'T001' AND PG_ID = 'C10'"
        ' Clearing both programs before and after the test keeps rows left by other tests out of
        ' the counts.
        FK01_FncClear_PGID("C10", msg) : FK01_FncClear_PGID("D01", msg)
        Try
            ' Before C10 is registered, asking about D01 gives 15, the not-found result seen
            ' elsewhere, meaning no forbidding program is running.
            Assert.Equal(15, FK01_GetActiveKinsiPG("D01", id, nm, msg))
            Assert.Equal(0, FK01_FncEntry_PGID("C10", id, nm, msg))
            Assert.Equal(0, FK01_FncEntry_PGID("C10", id, nm, msg))   ' entered twice: the duplicate key counts as success
            Assert.Equal(1, Count("SELECT COUNT(*) " & row))
            ' C13: D01 may not start while C10 runs.
            Assert.Equal(15, FK01_FncEntry_PGID("D01", id, nm, msg, own))
            ' The refusal reports the running program's ID and name, and the second assert shows
            ' no D01 row was written.
            Assert.Equal(("C10", "伝票機能設定", True), (id, nm, own))
            Assert.Equal(0, Count("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND PG_ID = 'D01'"))
            ' While C10 runs, the check for D01 returns 0 and names C10 as the program that
            ' forbids it.
            Assert.Equal(0, FK01_GetActiveKinsiPG("D01", id, nm, msg))
            Assert.Equal("C10", id)
            Dim hWnd As New IntPtr(4321)
            Assert.Equal(0, FK01_UpdateActivePG("C10", hWnd, msg))
            ' The window handle is stored, and CNTER reads 1 after this single update of the row.
            Assert.Equal("4321|1", String.Join("|", TestEnv.Query("SELECT HWND, CNTER " & row).Rows(0).ItemArray))
            Assert.Equal(0, FK01_FncClear_PGID("C10", msg))
            Assert.Equal(0, Count("SELECT COUNT(*) " & row))
            ' Once C10 is cleared, D01 registers normally, so the block lasts only while the
            ' forbidding program is registered.
            Assert.Equal(0, FK01_FncEntry_PGID("D01", id, nm, msg))
        Finally
            FK01_FncClear_PGID("C10", msg) : FK01_FncClear_PGID("D01", msg)
        End Try
    End Sub

    <Fact>
    Public Sub FaqUrl_IsBuiltFromTheFaqSettings()
        TestEnv.Init()
        Dim ver As String = "", user As String = "", msg As String = ""
        Assert.Equal(0, FK01_GetUnyoInfoOne("", "", "FAQ_VerNo", ver, msg))
        Assert.Equal(0, FK01_GetUnyoInfoOne("", "", "FAQ_UserId", user, msg))
        ' The address is built from the FAQ_VerNo and FAQ_UserId settings. A blank user ID
        ' switches to the form that carries only a query parameter.
        Assert.Equal("https://faqsearch.example/Home/Index/2-01-100-U001", GetFAQ_Url(ver, user))
        Assert.Equal("https://faqsearch.example/Home/Index/?pkcd=01", GetFAQ_Url(ver, " "))
    End Sub

    <Fact>
    Public Sub UnknownCodesGive15AndAnEmptyResult()
        TestEnv.Init()
        Dim msg As String = "", v As String = "stale", list As New List(Of gtypUnyoInfo), h As New gtypHanbInfo
        ' A missing key gives 15 and still resets the output from "stale" to an empty string.
        Assert.Equal(15, FK01_GetUnyoInfoOne("", "", "NO_SUCH_KEY", v, msg))
        Assert.Equal("", v)
        Assert.Equal(15, FK01_GetUnyoInfo("NO_SUCH_PG", "", "", list, msg))
        Assert.Empty(list)
        ' A year-end key absent from the fiscal-year master gives 15 together with a fixed
        ' message.
        Assert.Equal(15, FK01_GetHanbInfo("20990399", h, msg))
        Assert.Equal("販売年度マスタに指定年度のデータがありません。", msg)
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesTheDataAndADuplicateKeyGivesPrKeyErr()
        TestEnv.Init()
        Dim msg As String = "", v As String = "", cnt As Integer
        Assert.Equal(0, FK01_GetUnyoInfoOne("", "", "LOGSAVE_MONTH", v, msg))
        Dim before As String = v
        Assert.Equal(Com01Def.Com01Err.Ok, gcnnMain.BeginTrans())
        Try
            Assert.Equal(0, FK01_WriteUnyoInfo("", "", "LOGSAVE_MONTH", before & "9", msg))
            ' The duplicate insert fails with PrKeyErr inside the open transaction. The next read
            ' shows the connection is still usable and sees its own uncommitted change.
            Assert.Equal(Com01Def.Com01Err.PrKeyErr, gcnnMain.RunSql("INSERT INTO C13_KINSI_PG VALUES ('0001', 'D01', 'C10')", cnt))
            Assert.Equal(0, FK01_GetUnyoInfoOne("", "", "LOGSAVE_MONTH", v, msg))   ' still usable, sees its own change
            Assert.Equal(before & "9", v)
        Finally
            ' The rollback sits in Finally, so the connection never stays inside the transaction.
            ' The read after it shows the original LOGSAVE_MONTH value is back.
            Assert.Equal(Com01Def.Com01Err.Ok, gcnnMain.RollBack())
        End Try
        Assert.Equal(0, FK01_GetUnyoInfoOne("", "", "LOGSAVE_MONTH", v, msg))
        Assert.Equal(before, v)
    End Sub
End Class
