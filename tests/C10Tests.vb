Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Program C10 伝票機能設定, through its own form as Main creates it, driven by its buttons, keys and
''' grid clicks; results read back from the grid and the database.
''' </summary>
Public Class C10Tests
    Implements IDisposable

    ''' <summary>
    ''' The FROM and WHERE tail shared by every query on the 伝票機能 settings rows of company 0001;
    ''' callers put a SELECT in front and may add AND conditions, as C_ROW does.
    ''' </summary>
    Private Const C_KINOU As String = "FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'Kinou'"
    ''' <summary>
    ''' Holds the last form Open made, so Dispose can close it after the test; a test that calls
    ''' Open twice keeps only the second form here.
    ''' </summary>
    Private m_form As FRM_C10_001

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is closed only if still open, because tests that press F12 have already closed
        ' it.
        If m_form IsNot Nothing AndAlso Not m_form.IsDisposed Then m_form.Close() : m_form.Dispose()
    End Sub

#Region "Helpers"
    ' The form as Main creates it, shown, after its worker has loaded the settings (the worker's end must come
    ' back on this thread, hence the WinForms context in place of xunit's).
    Private Function Open(Optional PI_WhileLoading As Action(Of FRM_C10_001) = Nothing) As FRM_C10_001
        TestEnv.Init()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        m_form = New FRM_C10_001()
        ' Fails at once if the constructor left DialogResult at Abort, before the form is shown.
        Assert.NotEqual(DialogResult.Abort, m_form.DialogResult)
        m_form.Show()
        ' Runs right after Show and before any pumping, so the callback sees the form while its
        ' worker is still loading; the Load test reads the progress animation and the disabled
        ' form here.
        If PI_WhileLoading IsNot Nothing Then PI_WhileLoading(m_form)
        Assert.True(Loaded(m_form), "loading did not end")
        Return m_form
    End Function

    Private Function Loaded(f As FRM_C10_001) As Boolean
        ' Counts as loaded only when the form is enabled again and the grid has rows, so after F5
        ' or F6 it waits through the form's disabled spell as for the first load.
        Return TestEnv.PumpUntil(Function() f.Enabled AndAlso f.spdMain.ActiveSheet.RowCount > 0)
    End Function

    ' The shown rows as the user sees them: caption=check, L when locked, G when in the lock colour.
    Private Function Shown(f As FRM_C10_001) As String
        Dim sh = f.spdMain.ActiveSheet
        ' Hidden rows are skipped, and each shown row becomes caption, "=", 1 or 0 from the check
        ' cell, then L and G as they apply; a checked, locked row in FK01.glngColorLock gives
        ' "明細ごとに納期を入力する=1LG".
        Return String.Join("|", Enumerable.Range(0, sh.RowCount).Where(Function(r) sh.Rows(r).Visible).Select(
            Function(r) sh.Cells(r, 1).Text & "=" & If(CBool(sh.Cells(r, 0).Value), "1", "0") &
                        If(sh.Cells(r, 0).Locked, "L", "") & If(sh.Cells(r, 0).BackColor = FK01.glngColorLock, "G", "")))
    End Function

    ' A left click on the check box of the row with that caption.
    Private Sub ClickCheck(f As FRM_C10_001, PI_Caption As String)
        Dim sh = f.spdMain.ActiveSheet
        ' First throws when no row has that caption, so a wrong caption fails the test here.
        Dim row = Enumerable.Range(0, sh.RowCount).First(Function(r) sh.Cells(r, 1).Text = PI_Caption)
        ' Only visible rows above add their heights, since hidden rows take no space; with two
        ' visible rows of 20 above and a target of 20, y = 40 + 20 \ 2 = 50.
        Dim y = Enumerable.Range(0, row).Where(Function(r) sh.Rows(r).Visible).Sum(Function(r) CInt(sh.Rows(r).Height)) + CInt(sh.Rows(row).Height) \ 2
        ' Past the row header, in the middle of column 0; with a header 40 wide and a column 30
        ' wide, x = CInt(40 + 15) = 55.
        Dim x = CInt(sh.RowHeader.Columns.Default.Width + sh.Columns(0).Width / 2)
        ' OnMouseClick is protected, so it is invoked by reflection on the grid itself, without
        ' any mouse message going through the system.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.spdMain, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' A key pressed on the focused control, routed as a window message (the form sees it first: KeyPreview).
    Private Sub PressKey(c As Control, k As Keys)
        ' &H100 is WM_KEYDOWN with the key code as wParam and a zero lParam; WndProc is protected,
        ' so it too is invoked by reflection.
        Dim m = Message.Create(c.Handle, &H100, New IntPtr(CInt(k)), IntPtr.Zero)
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {m})
    End Sub

    ''' <summary>
    ''' Xlib calls, usable only where an X server and libX11 are present.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ev As Long()) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(d As IntPtr) As Integer
    End Function

    ' A left click sent through the X server to the control's window (XButtonEvent: type, window, x|y, button).
    Private Sub XClick(c As Control)
        ' A null name makes XOpenDisplay use the display named by the DISPLAY environment
        ' variable.
        Dim d = XOpenDisplay(IntPtr.Zero)
        For Each kind In {4L, 5L}       ' ButtonPress, ButtonRelease
            ' 24 longs, the size of the XEvent union on a 64-bit system.
            Dim ev(23) As Long
            ' Each pair of 32-bit fields shares one long, low half first: ev(8) gives x = 5 and y
            ' = 5 inside the window, ev(10) gives state 0 and button 1, and ev(11) sets
            ' same_screen.
            ev(0) = kind : ev(4) = c.Handle.ToInt64() : ev(8) = 5L Or (5L << 32) : ev(10) = 1L << 32 : ev(11) = 1
            ' With an empty event mask, XSendEvent delivers the event to the client that created
            ' the window, that is, to this process.
            XSendEvent(d, c.Handle, False, IntPtr.Zero, ev)
        Next
        XCloseDisplay(d)
    End Sub

    Private Function Scalar(sql As String) As String
        ' Convert.ToString turns DBNull into an empty string; an empty result throws at Rows(0).
        Return Convert.ToString(TestEnv.Query(sql).Rows(0)(0))
    End Function

    ' The settings and item rows as they are now, to be put back by Restore.
    Private Function Keep() As DataTable()
        ' Restore reads these columns by position, so their order here must match the indexes used
        ' there.
        Return {TestEnv.Query("SELECT UNYO_KEY, UNYO_VAL, CNTER, MNT_YMD, INPMAN " & C_KINOU),
                TestEnv.Query("SELECT DEN_BNR_CD, KOUMOKU, SIYO_KBN, CNTER, MNT_YMD, INPMAN FROM C11_KOUMOKU WHERE KAISYA_CD = '0001'")}
    End Function

    Private Sub Restore(kept As DataTable())
        ' DBNull becomes NULL, a date keeps its milliseconds in yyyy-MM-dd HH:mm:ss.fff form, and
        ' any other value is quoted as CStr gives it.
        Dim lit = Function(v As Object) If(IsDBNull(v), "NULL", "'" & If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff"), CStr(v)) & "'")
        For Each r As DataRow In kept(0).Rows
            ' Only UPDATEs by key, so rows are neither added nor deleted, and a row whose key has
            ' been renamed is not restored; that is why the missing-row test renames URI_SYUKKA
            ' back before calling Restore.
            TestEnv.Exec($"UPDATE C15_UNYO SET UNYO_VAL = {lit(r(1))}, CNTER = {lit(r(2))}, MNT_YMD = {lit(r(3))}, INPMAN = {lit(r(4))} WHERE KAISYA_CD = '0001' AND PG_ID = 'Kinou' AND UNYO_KEY = {lit(r(0))}")
        Next
        For Each r As DataRow In kept(1).Rows
            TestEnv.Exec($"UPDATE C11_KOUMOKU SET SIYO_KBN = {lit(r(2))}, CNTER = {lit(r(3))}, MNT_YMD = {lit(r(4))}, INPMAN = {lit(r(5))} WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = {lit(r(0))} AND KOUMOKU = {lit(r(1))}")
        Next
    End Sub
#End Region

    ''' <summary>
    ''' The 発注 category as loaded: 明細ごとに納期を入力する is checked, locked and drawn in the lock colour; the
    ''' other three rows are open.
    ''' </summary>
    Private Const C_HTU As String = "発注承認を使用する=1|発注承認依頼をメールで通知する=0|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=1"

    <Fact>
    Public Sub Main_RunsTheFormOnce_RefusesASecondAndEndsTheSession()
        ' Counts this month's Jikko log lines that record C10 ending on terminal T001; a missing
        ' log counts as 0.
        Dim jikko = Function() As Integer
                        Dim p = IO.Path.Combine(FK01.gstrMyLogDirNm, "Jikko_" & Now.ToString("yyyyMM") & ".log")
                        Return If(IO.File.Exists(p), IO.File.ReadAllLines(p).Count(Function(l) l.Contains("C10を終了します。端末ID:T001")), 0)
                    End Function
        Const C_START As String = "SELECT COUNT(*) FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND PG_ID = 'C10' AND OPE_KBN = '起動' AND TANID = 'T001'"
        ' Both counts are taken before Main runs, so the asserts can demand exactly one more start
        ' and one more end.
        Dim starts = CInt(Scalar(C_START)), ends = jikko()
        Dim seen As String = Nothing, second As List(Of String) = Nothing
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' Main runs its own message loop, and this timer ticks inside it every 100 ms until the
        ' form Main opened is enabled and has rows.
        Using tmr As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim f = Application.OpenForms.OfType(Of FRM_C10_001).FirstOrDefault()
                                     If f Is Nothing OrElse Not f.Enabled OrElse f.spdMain.ActiveSheet.RowCount = 0 Then Return
                                     ' Stopped first so that the pumping below cannot start a
                                     ' second tick.
                                     tmr.Stop()
                                     seen = Shown(f)
                                     XClick(f.radBunruiUri)
                                     TestEnv.PumpUntil(Function() f.radBunruiUri.Checked, 5)
                                     seen &= "/" & Shown(f)
                                     ' F12 closes the form, so Main's loop ends and Main returns
                                     ' once this handler has finished.
                                     f.btnF12.PerformClick()
                                     ' Main still holds its mutex here: a second start on another thread is refused.
                                     Dim t As New Thread(Sub() second = TestEnv.AnswerMessageBoxes(AddressOf MDL_C10_Main.Main))
                                     t.Start()
                                     ' Pumps until the second Main on the other thread has
                                     ' returned, which it does without opening a form.
                                     TestEnv.PumpUntil(Function() Not t.IsAlive)
                                 End Sub
            tmr.Start()
            MDL_C10_Main.Main()
        End Using
        TestEnv.Closed()
        ' The text before "/" is the 発注 view as first loaded, and the text after it is the 売上 view
        ' reached by the X click.
        Assert.Equal(C_HTU & "/売上時に出荷区分を使用する=0", seen)
        Assert.Contains(second, Function(s) s.Contains("このアプリケーションを複数起動することはできません"))
        Assert.Equal(starts + 1, CInt(Scalar(C_START)))
        Assert.Equal(ends + 1, jikko())
        ' No C14_ACTIVE_PG row is left for C10 on T001 once Main has ended.
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID = 'T001' AND PG_ID = 'C10'"))
    End Sub

    <Fact>
    Public Sub Load_ShowsEachCategorySortedWithHiddenAndFixedRows()
        Dim busy As Boolean
        ' The callback runs while the worker is still loading, so busy is True only if the
        ' animation was shown and the form was disabled at that moment.
        Dim f = Open(Sub(frm) busy = frm.Ani_ProgressRev1.Visible AndAlso Not frm.Enabled)
        Assert.True(busy)
        Assert.False(f.Ani_ProgressRev1.Visible)
        Assert.True(f.radBunruiHtu.Checked)
        Assert.Equal(C_HTU, Shown(f))
        Dim expect As New Dictionary(Of RadioButton, String) From {
            {f.radBunruiSir, "仕入時にロット番号を入力する=0"}, {f.radBunruiSha, "支払手形の番号と期日を入力する=1"},
            {f.radBunruiMit, "見積有効期限を入力する=1"}, {f.radBunruiJyu, "受注時に納入先を入力する=1"},
            {f.radBunruiUri, "売上時に出荷区分を使用する=0"}, {f.radBunruiNyk, "入金時に振込手数料を入力する=1"},
            {f.radBunruiNsk, "入出庫理由を入力する=0"}, {f.radBunruiPrd, ""}}
        For Each kv In expect
            kv.Key.PerformClick()
            Assert.Equal(kv.Value, Shown(f))
        Next
        ' Since 生産 shows nothing yet RowCount is 1, the sheet holds only the rows of the category
        ' chosen last.
        Assert.Equal(1, f.spdMain.ActiveSheet.RowCount)     ' the 生産 row is there, hidden
    End Sub

    <Fact>
    Public Sub ParentClearsAndLocksItsChild_FixedItemDoesNotChange()
        Dim f = Open()
        ClickCheck(f, "発注承認を使用する")
        ClickCheck(f, "発注承認依頼をメールで通知する")
        ClickCheck(f, "明細ごとに納期を入力する")
        ' Unchecking the parent clears and locks its mail child, and the later clicks on the
        ' locked child and on the fixed row change nothing.
        Assert.Equal("発注承認を使用する=0|発注承認依頼をメールで通知する=0LG|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=1", Shown(f))
        ClickCheck(f, "発注承認を使用する")
        ClickCheck(f, "発注承認依頼をメールで通知する")
        ' Checking the parent again unlocks the child without checking it, so the click that
        ' follows is what checks it.
        Assert.Equal("発注承認を使用する=1|発注承認依頼をメールで通知する=1|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=1", Shown(f))
    End Sub

    <Fact>
    Public Sub CheckedParentLeavesItsFixedChildLocked()
        Const C_NOUKI As String = "UPDATE C15_UNYO SET BIKOU_2 = '{0}' WHERE KAISYA_CD = '0001' AND PG_ID = 'Kinou' AND UNYO_KEY = 'HTU_NOUKI'"
        ' Puts '0-01' in BIKOU_2 of HTU_NOUKI for this test only; the view must still equal C_HTU.
        TestEnv.Exec(String.Format(C_NOUKI, "0-01"))
        Try
            Assert.Equal(C_HTU, Shown(Open()))
        Finally
            TestEnv.Exec(String.Format(C_NOUKI, ""))
        End Try
    End Sub

    <Fact>
    Public Sub CheckAllAndClearAll()
        Dim f = Open()
        f.btnAllClear.PerformClick()
        ' Clear-all leaves the fixed row at 1LG and locks the cleared parent's child; every other
        ' row goes to 0.
        Assert.Equal("発注承認を使用する=0|発注承認依頼をメールで通知する=0LG|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=0", Shown(f))
        f.btnAllCheck.PerformClick()
        Assert.Equal("発注承認を使用する=1|発注承認依頼をメールで通知する=1|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=1", Shown(f))
    End Sub

    <Fact>
    Public Sub F5_SavesChangedSettingsAndTheirItemsThenReloads()
        ' Taken before any edit, so Restore puts back the rows exactly as they were before the
        ' save.
        Dim kept = Keep()
        Const C_ROW As String = "SELECT UNYO_VAL, CNTER, INPMAN, MNT_YMD " & C_KINOU & " AND UNYO_KEY = "
        Const C_ITEM As String = "SELECT SIYO_KBN, CNTER FROM C11_KOUMOKU WHERE KAISYA_CD = '0001' AND "
        Try
            ' HTU_SYOUNIN's value changes, so its CNTER must rise by one; HTU_SYOUNIN_MAIL stays 0
            ' and must keep its CNTER.
            Dim cnt = CInt(Scalar("SELECT CNTER " & C_KINOU & " AND UNYO_KEY = 'HTU_SYOUNIN'"))
            Dim mailCnt = Scalar("SELECT CNTER " & C_KINOU & " AND UNYO_KEY = 'HTU_SYOUNIN_MAIL'")
            Dim f = Open()
            ClickCheck(f, "発注承認を使用する")
            f.radBunruiUri.PerformClick()
            ClickCheck(f, "売上時に出荷区分を使用する")
            ' Sent to the grid as a key message, so the form must catch F5 before the grid does.
            PressKey(f.spdMain, Keys.F5)
            Assert.True(Loaded(f))
            Assert.Equal("発注承認を使用する=0|発注承認依頼をメールで通知する=0LG|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=1", Shown(f))
            Dim r = TestEnv.Query(C_ROW & "'HTU_SYOUNIN'").Rows(0)
            ' The value is trimmed because the column pads it; the expected INPMAN is 9999.
            Assert.Equal({"0", CStr(cnt + 1), "9999"}, {CStr(r(0)).Trim, CStr(r(1)), CStr(r(2)).Trim})
            ' MNT_YMD must be the time of the save, within 10 minutes of now.
            Assert.True(Math.Abs((CDate(r(3)) - Now).TotalMinutes) < 10)
            Assert.Equal("1", Scalar(C_ROW & "'URI_SYUKKA'").Trim)
            Assert.Equal(mailCnt, Scalar("SELECT CNTER " & C_KINOU & " AND UNYO_KEY = 'HTU_SYOUNIN_MAIL'"))
            Dim items = TestEnv.Query(C_ITEM & "KOUMOKU IN ('SYOUNIN_TAN', 'SYOUNIN_YMD', 'SYUKKA_KBN') ORDER BY KOUMOKU")
            ' Ordered by KOUMOKU as SYOUNIN_TAN, SYOUNIN_YMD, SYUKKA_KBN: both approval items
            ' follow their cleared setting to 0, and the 出荷区分 item goes to 1.
            Assert.Equal({"0", "0", "1"}, items.Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))).ToArray())
        Finally
            Restore(kept)
        End Try
    End Sub

    <Fact>
    Public Sub SaveWithAMissingSettingRow_RollsEverythingBack()
        Dim kept = Keep()
        Dim before = TestEnv.Query("SELECT UNYO_KEY, UNYO_VAL, CNTER " & C_KINOU & " ORDER BY UNYO_KEY")
        Dim f = Open()
        Try
            ' The key is renamed after the form has loaded, so the save finds no URI_SYUKKA row
            ' even though the grid still shows it.
            TestEnv.Exec("UPDATE C15_UNYO SET UNYO_KEY = 'URI_SYUKKA#' WHERE KAISYA_CD = '0001' AND PG_ID = 'Kinou' AND UNYO_KEY = 'URI_SYUKKA'")
            ClickCheck(f, "発注承認を使用する")
            f.radBunruiUri.PerformClick()
            ClickCheck(f, "売上時に出荷区分を使用する")
            Dim msgs = TestEnv.AnswerMessageBoxes(Sub()
                                                      f.btnF5.PerformClick()
                                                      TestEnv.PumpUntil(Function() f.Enabled)
                                                  End Sub)
            Assert.Contains(msgs, Function(s) s.Contains("運用設定マスタにデータがありません（伝票機能 運用設定キー[URI_SYUKKA]）"))
            ' Renamed back before the compare, because `before` was read while URI_SYUKKA still
            ' existed.
            TestEnv.Exec("UPDATE C15_UNYO SET UNYO_KEY = 'URI_SYUKKA' WHERE KAISYA_CD = '0001' AND PG_ID = 'Kinou' AND UNYO_KEY = 'URI_SYUKKA#'")
            ' HTU_SYOUNIN, written in the same save before the failure, must also be back to its
            ' old value and counter.
            Assert.Equal(before.Rows.Cast(Of DataRow).Select(Function(x) String.Join(",", x.ItemArray)),
                         TestEnv.Query("SELECT UNYO_KEY, UNYO_VAL, CNTER " & C_KINOU & " ORDER BY UNYO_KEY").Rows.Cast(Of DataRow).Select(Function(x) String.Join(",", x.ItemArray)))
            Assert.Equal("1", Scalar("SELECT SIYO_KBN FROM C11_KOUMOKU WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '0' AND KOUMOKU = 'SYOUNIN_TAN'"))
        Finally
            ' Repeats the rename in case an assert failed before the first one; once the key is
            ' back, it matches no row.
            TestEnv.Exec("UPDATE C15_UNYO SET UNYO_KEY = 'URI_SYUKKA' WHERE KAISYA_CD = '0001' AND PG_ID = 'Kinou' AND UNYO_KEY = 'URI_SYUKKA#'")
            Restore(kept)
        End Try
    End Sub

    <Fact>
    Public Sub CategorySwitch_KeepsTheEditsOfTheCategoryLeft()
        Dim f = Open()
        ClickCheck(f, "発注時に直送先を入力する")
        f.radBunruiSir.PerformClick()
        ClickCheck(f, "仕入時にロット番号を入力する")
        f.radBunruiHtu.PerformClick()
        ' Edits to a category survive switching away and back without saving.
        Assert.Equal("発注承認を使用する=1|発注承認依頼をメールで通知する=0|明細ごとに納期を入力する=1LG|発注時に直送先を入力する=0", Shown(f))
        f.radBunruiSir.PerformClick()
        Assert.Equal("仕入時にロット番号を入力する=1", Shown(f))
    End Sub

    <Fact>
    Public Sub F6_AsksThenYesReloadsAndNoKeepsTheEdits()
        Dim f = Open()
        ClickCheck(f, "発注時に直送先を入力する")
        Dim edited = Shown(f)
        ' Answering No leaves every edit in the grid.
        Dim msgs = TestEnv.AnswerMessageBoxes(Sub() f.btnF6.PerformClick(), DialogResult.No)
        Assert.Contains(msgs, Function(s) s.Contains("表示内容を破棄して再読み込みを行います。よろしいですか？"))
        Assert.Equal(edited, Shown(f))
        ' Answering Yes discards the edit and reloads, so Loaded waits for the new data.
        TestEnv.AnswerMessageBoxes(Sub() f.btnF6.PerformClick(), DialogResult.Yes)
        Assert.True(Loaded(f))
        Assert.Equal(C_HTU, Shown(f))
    End Sub

    <Fact>
    Public Sub WindowSizeAndPosition_RestoredAndSavedOnClose()
        Dim ini = FK01.gstrMyPgIniFullPath
        ' Written before Open, so the form reads these values while it loads.
        For Each kv In {("WindowState", "0"), ("GamenWidth", "700"), ("GamenHeight", "520"), ("GamenTop", "10"), ("GamenLeft", "20")}
            Com05.Com05_IniSet(ini, "FRM_C10_001", kv.Item1, kv.Item2)
        Next
        Dim f = Open()
        ' Built from GamenLeft 20, GamenTop 10, GamenWidth 700 and GamenHeight 520.
        Assert.Equal(New Rectangle(20, 10, 700, 520), f.Bounds)
        f.Bounds = New Rectangle(60, 50, 650, 480)
        f.btnF12.PerformClick()
        ' Com05_IniGet fills buf by reference, and the same buffer is read once for each key.
        Dim buf As String = ""
        Dim saved = {"WindowState", "GamenLeft", "GamenTop", "GamenWidth", "GamenHeight"}.Select(
            Function(k)
                Com05.Com05_IniGet(ini, "FRM_C10_001", k, buf)
                Return buf
            End Function).ToArray()
        Assert.Equal({"0", "60", "50", "650", "480"}, saved)
        ' A fresh form opens at the bounds just saved; m_form now holds that form.
        Assert.Equal(New Rectangle(60, 50, 650, 480), Open().Bounds)
    End Sub

    <Fact>
    Public Sub FKeys_F5F6Usable_F7ToF11Not_F12Closes()
        Dim f = Open()
        ' F6's caption is left out of this list, though its Enabled state is checked on the next
        ' line.
        Assert.Equal({"更新", "", "", "", "", "", "終了"}, {f.btnF5, f.btnF7, f.btnF8, f.btnF9, f.btnF10, f.btnF11, f.btnF12}.Select(Function(b) b.Text).ToArray())
        Assert.Equal({True, True, False, False, False, False, False, True}, {f.btnF5, f.btnF6, f.btnF7, f.btnF8, f.btnF9, f.btnF10, f.btnF11, f.btnF12}.Select(Function(b) b.Enabled).ToArray())
        Dim msgs = TestEnv.AnswerMessageBoxes(Sub()
                                                  PressKey(f.spdMain, Keys.F7)
                                                  PressKey(f.spdMain, Keys.F6)
                                              End Sub, DialogResult.No)
        ' Single proves that the disabled F7 raised no message box and that F6 raised exactly one.
        Assert.Single(msgs, Function(s) s.Contains("表示内容を破棄して再読み込みを行います。よろしいですか？"))
        PressKey(f.spdMain, Keys.F12)
        ' After F12 the form is either disposed or at least hidden.
        Assert.True(f.IsDisposed OrElse Not f.Visible)
    End Sub
End Class
