Imports System.Reflection
Imports System.Threading
Imports FarPoint.Win.Spread

''' <summary>
''' Drives the modal search dialogs (FRM_FK02_001, FRM_FK02_002) from this thread: PI_Open opens one and
''' returns when it closes; meanwhile a timer hands the open dialog, whenever it is idle (enabled, no search
''' running), to the next step. The dialog's search runs on a BackgroundWorker, whose completion comes back
''' through the WinForms synchronization context set here.
''' </summary>
Friend Module DialogDriver
    Public Function Drive(PI_Open As Func(Of Integer), ParamArray PI_Steps As Action(Of Form)()) As Integer
        TestEnv.Init()
        ' The current context is saved here and restored in Finally after PI_Open returns.
        Dim old As SynchronizationContext = SynchronizationContext.Current
        ' busy guards against re-entry. A step can pump messages itself (AnswerMessageBoxes,
        ' PumpUntil), and the timer may tick again inside it.
        Dim stepNo As Integer, busy As Boolean, err As Exception = Nothing, rtn As Integer
        ' One 60-second limit covers all steps together.
        Dim limit As Date = Now.AddSeconds(60)
        ' The context is installed before PI_Open, so it is already current when the dialog starts
        ' its worker.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Using tmr As New Windows.Forms.Timer With {.Interval = 30}
            AddHandler tmr.Tick,
                Sub()
                    ' Whichever of the two dialog types is visible is handed to the step.
                    Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso (TypeOf x Is FRM_FK02_001 OrElse TypeOf x Is FRM_FK02_002))
                    If busy OrElse f Is Nothing Then Return
                    Dim f1 = TryCast(f, FRM_FK02_001)
                    ' Timing out records the error and closes the dialog, so PI_Open returns
                    ' instead of hanging. This check comes before the idle check, so a dialog
                    ' stuck in a search still times out.
                    If Now > limit Then err = New TimeoutException("dialog step " & stepNo) : f.Close() : Return
                    ' A disabled form or a running worker means a search is in progress, and the
                    ' step waits for a later tick.
                    If Not f.Enabled OrElse (f1 IsNot Nothing AndAlso f1.bgWorker.IsBusy) Then Return
                    busy = True
                    Try
                        ' If a tick finds the dialog still open after every step has run, that is
                        ' treated as an error.
                        If stepNo >= PI_Steps.Length Then Throw New InvalidOperationException("dialog still open after the last step")
                        stepNo += 1
                        PI_Steps(stepNo - 1)(f)
                    Catch ex As Exception
                        ' Closing the dialog lets PI_Open return. The error is rethrown after the
                        ' Using block.
                        err = ex : f.Close()
                    Finally
                        busy = False
                    End Try
                End Sub
            tmr.Start()
            Try
                ' PI_Open blocks in the modal loop, and all ticks and steps run inside it.
                rtn = PI_Open()
            Finally
                SynchronizationContext.SetSynchronizationContext(old)
            End Try
        End Using
        ' ExceptionDispatchInfo rethrows the error with the stack trace it had in the step.
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
        ' A dialog that closed before every step had run fails here.
        Assert.Equal(PI_Steps.Length, stepNo)
        Return rtn
    End Function

    ''' <summary>Presses a key as the form (KeyPreview) or control receives it.</summary>
    Public Sub Key(PI_Ctl As Control, PI_Key As Keys)
        ' OnKeyDown is protected, and Invoke dispatches virtually, so the form's or grid's own
        ' override receives the key.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(PI_Ctl, {New KeyEventArgs(PI_Key)})
    End Sub

    ''' <summary>Types keys (X key names) as the user does, through the X server, and lets them run.</summary>
    Public Sub XKeys(PI_Form As Form, PI_Keys As String)
        ' xdotool sends the keys through the X server to whichever control has focus, with 50 ms
        ' between keys. WaitForExit returns once all keys are sent.
        Process.Start("xdotool", "key --delay 50 " & PI_Keys).WaitForExit()
        ' Messages are pumped until the form hides, with 5 as the limit, so the keys take effect
        ' before the step ends.
        TestEnv.PumpUntil(Function() Not PI_Form.Visible, 5)
    End Sub

    ''' <summary>Double-clicks a grid row: the first click makes it active, the second raises CellDoubleClick.</summary>
    Public Sub DoubleClick(PI_Spd As FpSpread, PI_Row As Integer)
        Dim sh As SheetView = PI_Spd.ActiveSheet
        ' The header height plus the heights of all rows above PI_Row, plus 3, lands just inside
        ' the target row. For row 2, the heights of rows 0 and 1 are added.
        Dim y As Single = sh.ColumnHeader.Rows(0).Height + Enumerable.Range(0, PI_Row).Sum(Function(r) sh.Rows(r).Height) + 3
        Dim x As Single = sh.RowHeader.Columns.Default.Width + 3
        For Each m As String In {"OnMouseClick", "OnMouseDoubleClick"}
            GetType(FpSpread).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(PI_Spd, {New MouseEventArgs(MouseButtons.Left, 2, CInt(x), CInt(y), 0)})
        Next
    End Sub

    ''' <summary>The grid's first-column texts.</summary>
    Public Function Codes(PI_Spd As FpSpread) As String()
        Dim sh As SheetView = PI_Spd.ActiveSheet
        ' Empty when the sheet has no rows.
        Return Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 0).Text).ToArray()
    End Function
End Module

''' <summary>The master search dialog FRM_FK02_001, opened by the FK02 searches in dialog mode.</summary>
Public Class SearchDialogTests

    Private Shared Function D(f As Form) As FRM_FK02_001
        Return DirectCast(f, FRM_FK02_001)
    End Function

    ' Opens the dialog through the mode's search.
    Private Shared Function Open(mode As FK02Mode) As Integer
        ' Every mode opens with an empty code in dialog mode. Nounyu and Chokuso also take an
        ' empty partner code first.
        Select Case mode
            Case FK02Mode.Toksk : Return FK02_Search_Toksk("", True)
            Case FK02Mode.Seqsk : Return FK02_Search_Seqsk("", True)
            Case FK02Mode.Sirsk : Return FK02_Search_Sirsk("", True)
            Case FK02Mode.Sihsk : Return FK02_Search_Sihsk("", True)
            Case FK02Mode.Nounyu : Return FK02_Search_Nounyusaki("", "", True)
            Case FK02Mode.Chokuso : Return FK02_Search_Chokuso("", "", True)
            Case FK02Mode.Unsou : Return FK02_Search_Unsou("", True)
            Case FK02Mode.Soufu : Return FK02_Search_Soufu("", True)
            Case FK02Mode.Hin : Return FK02_Search_Hin("", True)
            Case FK02Mode.Tekiyou : Return FK02_Search_Tekiyou("", True)
            Case FK02Mode.Koza : Return FK02_Search_Koza("", True)
            ' Case Else serves Busyo and any other mode.
            Case Else : Return FK02_Search_Busyo("", True)
        End Select
    End Function

    ' The code in the mode's record.
    Private Shared Function Picked(mode As FK02Mode) As String
        Select Case mode
            Case FK02Mode.Toksk : Return gusrFK02_Toksk.TOKSK_CD
            Case FK02Mode.Seqsk : Return gusrFK02_Seqsk.SEQSK_CD
            Case FK02Mode.Sirsk : Return gusrFK02_Sirsk.SIRSK_CD
            Case FK02Mode.Sihsk : Return gusrFK02_Sihsk.SIHSK_CD
            Case FK02Mode.Nounyu : Return gusrFK02_Nounyu.NOUNYU_CD
            Case FK02Mode.Chokuso : Return gusrFK02_Chokuso.CHOKUSO_CD
            Case FK02Mode.Unsou : Return gusrFK02_Unsou.UNSOU_CD
            Case FK02Mode.Soufu : Return gusrFK02_Soufu.SOUFU_CD
            Case FK02Mode.Hin : Return gusrFK02_Hin.HIN_CD
            Case FK02Mode.Tekiyou : Return gusrFK02_Tekiyou.TEKI_CD
            Case FK02Mode.Koza : Return gusrFK02_Koza.KOZA_CD
            Case Else : Return gusrFK02_Busyo.BNR_CD
        End Select
    End Function

    ''' <summary>
    ''' Every mode: all rows in descending code order (F4), then a code search (始まる) in ascending order; a
    ''' double click on the code's row returns it into the mode's record. A second 直送先 row shows the sort
    ''' direction; the 支払先 grid keeps its own header after the search.
    ''' </summary>
    <Theory>
    <InlineData(FK02Mode.Toksk, "T0002", "得意先ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Seqsk, "T0001", "請求先ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Sirsk, "S0002", "仕入先ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Sihsk, "S0001", "支払先ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Nounyu, "N0001", "納入先ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Chokuso, "C0002", "直送先ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Unsou, "U0002", "運送会社ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Soufu, "F0001", "送付元ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Hin, "H0002", "商品ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Tekiyou, "0002", "摘要ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Koza, "0000002", "口座ｺｰﾄﾞ")>
    <InlineData(FK02Mode.Busyo, "0000002", "部署ｺｰﾄﾞ")>
    Public Sub EachMode_SortsFindsByCodeAndReturnsTheDoubleClickedRow(mode As FK02Mode, code As String, header As String)
        ' This class has no constructor, so each theory case calls Init itself.
        TestEnv.Init()
        If mode = FK02Mode.Chokuso Then TestEnv.Exec("INSERT INTO M34_CHOKUSOSAKI (KAISYA_CD, SIRSK_CD, CHOKUSO_CD) VALUES ('0001', 'S0001', 'C0002')")
        Try
            Dim rtn As Integer = DialogDriver.Drive(Function() Open(mode),
                Sub(f)
                    D(f).cboSortType.SelectedIndex = 1
                    DialogDriver.Key(f, Keys.F4)
                End Sub,
                Sub(f)
                    Dim got As String() = DialogDriver.Codes(D(f).spdMain)
                    ' The grid must equal its own ordinal descending sort.
                    Assert.Equal(got.OrderByDescending(Function(c) c, StringComparer.Ordinal), got)
                    Assert.Contains(code, got)
                    If mode = FK02Mode.Chokuso Then Assert.Equal(2, got.Length)
                    With D(f)
                        .cboSortType.SelectedIndex = 0
                        .radBassuiCd.Checked = True
                        .cboBasyo.SelectedIndex = 1
                        ' The code minus its last character, for example "T0002" becomes "T000",
                        ' is a prefix shared by neighbouring codes, so more than one row can
                        ' match.
                        .txtAimai.Text = code.Substring(0, code.Length - 1)
                        .btnSearch.PerformClick()
                    End With
                End Sub,
                Sub(f)
                    Dim got As String() = DialogDriver.Codes(D(f).spdMain)
                    Assert.Equal(got.OrderBy(Function(c) c, StringComparer.Ordinal), got)
                    Assert.Equal(header, D(f).spdMain.ActiveSheet.Columns(0).Label)
                    ' IndexOf finds the code's row, and the double click returns it.
                    DialogDriver.DoubleClick(D(f).spdMain, Array.IndexOf(got, code))
                End Sub)
            Assert.Equal(0, rtn)
            Assert.Equal(code, Picked(mode))
        Finally
            ' The extra row is deleted even when the case fails.
            If mode = FK02Mode.Chokuso Then TestEnv.Exec("DELETE FROM M34_CHOKUSOSAKI WHERE CHOKUSO_CD = 'C0002'")
        End Try
    End Sub

    ''' <summary>Reading and name searches, 含む and 始まる, several words that must all match; Esc cancels (100).</summary>
    <Fact>
    Public Sub KanaAndNameSearch_ContainsOrStartsWith_AllWordsMatch()
        Dim rtn As Integer = DialogDriver.Drive(Function() FK02_Search_Toksk("", True),
            Sub(f)
                With D(f)
                    .radBassuiNm.Checked = True
                    ' Index 0 of cboBasyo is the contains search. "支店" appears inside one name
                    ' only.
                    .cboBasyo.SelectedIndex = 0
                    .txtAimai.Text = "支店"
                    .btnSearch.PerformClick()
                End With
            End Sub,
            Sub(f)
                Assert.Equal({"T0002"}, DialogDriver.Codes(D(f).spdMain))
                ' Index 1 is the starts-with search, and no name starts with "支店".
                D(f).cboBasyo.SelectedIndex = 1
                D(f).btnSearch.PerformClick()
            End Sub,
            Sub(f)
                Assert.Empty(DialogDriver.Codes(D(f).spdMain))
                ' With an empty grid, OK is disabled.
                Assert.False(D(f).btnOk.Enabled)
                With D(f)
                    .radBassuiKm.Checked = True
                    .cboBasyo.SelectedIndex = 0
                    ' The two words are separated by a full-width space, and both must match.
                    .txtAimai.Text = "ｼｮｳｼﾞ　ｵｵｻｶ"
                    .btnSearch.PerformClick()
                End With
            End Sub,
            Sub(f)
                Assert.Equal({"T0002"}, DialogDriver.Codes(D(f).spdMain))
                D(f).txtAimai.Text = "ﾄｳｷｮｳ"
                D(f).btnSearch.PerformClick()
            End Sub,
            Sub(f)
                Assert.Equal(2, DialogDriver.Codes(D(f).spdMain).Length)
                DialogDriver.Key(f, Keys.Escape)
            End Sub)
        Assert.Equal(100, rtn)
        Assert.Equal("", gusrFK02_Toksk.TOKSK_CD)
    End Sub

    ''' <summary>The kana-row, letter and digit buttons search by the first character of the reading; A/1/あ cycles them.</summary>
    <Fact>
    Public Sub KanaLetterAndDigitButtons_SearchByFirstCharacter()
        ' The reading ABCﾌﾞ starts with A, so the letter button A finds this row.
        TestEnv.Exec("INSERT INTO M81_BUSYO VALUES ('0001', '0000009', 'ABC部', 'ABCﾌﾞ')")
        Try
            Dim rtn As Integer = DialogDriver.Drive(Function() FK02_Search_Busyo("", True),
                Sub(f) D(f).btnSa.PerformClick(),
                Sub(f)
                    Assert.Equal({"0000002"}, DialogDriver.Codes(D(f).spdMain))
                    ' Pressing the switch button moves from kana buttons to letter buttons, which
                    ' hides the kana buttons.
                    D(f).btnKanaHenko.PerformClick()
                    Assert.False(D(f).btnAa.Visible)
                    D(f).btnAlphaA.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Equal({"0000009"}, DialogDriver.Codes(D(f).spdMain))
                    D(f).btnKanaHenko.PerformClick()
                    Assert.False(D(f).btnAlphaA.Visible)
                    D(f).btnNum0.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Empty(DialogDriver.Codes(D(f).spdMain))
                    D(f).btnKanaHenko.PerformClick()
                    D(f).btnAa.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Equal({"0000001"}, DialogDriver.Codes(D(f).spdMain))
                    D(f).btnOk.PerformClick()
                End Sub)
            Assert.Equal(0, rtn)
            Assert.Equal("営業部", gusrFK02_Busyo.BNR_NM)
        Finally
            TestEnv.Exec("DELETE FROM M81_BUSYO WHERE BUSYO_CD = '0000009'")
        End Try
    End Sub

    ''' <summary>
    ''' The caller's office and 国内/海外 masks preset the filters (a locked box keeps its state); rows of a
    ''' blank office match every office.
    ''' </summary>
    <Fact>
    Public Sub OfficeAndForeignFilters_TakeTheCallersPresets()
        Dim riyo As genmKyokaKbn = gunyGAIKOKU_RIYO
        ' Ari makes the foreign filter boxes take part.
        gunyGAIKOKU_RIYO = genmKyokaKbn.Ari
        Try
            Dim rtn As Integer = DialogDriver.Drive(Function() FK02_Search_Toksk("", True, FK02Siyokbn.SiyoAll, "01", 2, 2),
                Sub(f)
                    With D(f)
                        Assert.Equal("01", .cboJigyou.SelectedItem.Tag)
                        Assert.False(.chkGaikoku_No.Checked)
                        Assert.True(.chkGaikoku_Yes.Checked)
                        ' The preset box is locked, so it keeps the caller's state.
                        Assert.False(.chkGaikoku_Yes.Enabled)
                        .txtAimai.Text = ""
                        .btnSearch.PerformClick()
                    End With
                End Sub,
                Sub(f)
                    Assert.Empty(DialogDriver.Codes(D(f).spdMain))
                    ' Adding 国内 brings in T0001.
                    D(f).chkGaikoku_No.Checked = True
                    D(f).btnSearch.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Equal({"T0001"}, DialogDriver.Codes(D(f).spdMain))
                    ' Choosing the third office entry gives two rows, because rows with a blank
                    ' office match every office.
                    D(f).cboJigyou.SelectedIndex = 2
                    D(f).btnSearch.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Equal(2, DialogDriver.Codes(D(f).spdMain).Length)
                    DialogDriver.Key(f, Keys.Escape)
                End Sub)
            Assert.Equal(100, rtn)
        Finally
            gunyGAIKOKU_RIYO = riyo
            ' The saved foreign setting is reset to "0" so it does not carry into later openings.
            Com05_IniSet(gstrMyPgIniFullPath, "FRM_FK02_001", "GaikokuParam_" & FK02Mode.Toksk, "0")
        End Try
    End Sub

    ''' <summary>
    ''' Items: the caller's supplier fills the partner code box (its name checked) and filters; F4 clears the
    ''' code filters; the classification code boxes and the 構成 boxes filter; with no 構成 box checked the
    ''' search is refused.
    ''' </summary>
    <Fact>
    Public Sub ItemFilters_PartnerClassificationAndKousei()
        ' The messages are captured inside a step and checked after Drive returns.
        Dim msgs As New List(Of String)
        Try
            Dim rtn As Integer = DialogDriver.Drive(Function() FK02_Search_Hin("", True, FK02Siyokbn.SiyoAll, "", "S0002"),
                Sub(f)
                    With D(f)
                        Assert.Equal("仕入先", .lblBassui1.Text)
                        Assert.Equal("山田製作所大阪", .lblBassui1_Rm.Text)
                        .txtAimai.Text = ""
                        .btnSearch.PerformClick()
                    End With
                End Sub,
                Sub(f)
                    Assert.Equal({"H0002"}, DialogDriver.Codes(D(f).spdMain))
                    DialogDriver.Key(f, Keys.F4)
                End Sub,
                Sub(f)
                    ' F4 emptied the partner code box, and both items come back.
                    Assert.Equal("", D(f).txtBassui1_Cd.Text)
                    Assert.Equal(2, DialogDriver.Codes(D(f).spdMain).Length)
                    D(f).txtHinBnrCd1.Text = "0001"
                    D(f).btnSearch.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Equal({"H0001"}, DialogDriver.Codes(D(f).spdMain))
                    D(f).chkKousei_Nasi.Checked = False
                    D(f).btnSearch.PerformClick()
                End Sub,
                Sub(f)
                    Assert.Empty(DialogDriver.Codes(D(f).spdMain))
                    D(f).chkKousei_Kansei.Checked = False
                    D(f).chkKousei_Set.Checked = False
                    ' With every 構成 box unchecked, the search is refused with a message, and the
                    ' form stays enabled instead of starting a search.
                    msgs = TestEnv.AnswerMessageBoxes(Sub() D(f).btnSearch.PerformClick())
                    Assert.True(f.Enabled)
                    ' The boxes are checked again before Escape. The ini key is also reset in
                    ' Finally.
                    D(f).chkKousei_Nasi.Checked = True
                    D(f).chkKousei_Kansei.Checked = True
                    D(f).chkKousei_Set.Checked = True
                    DialogDriver.Key(f, Keys.Escape)
                End Sub)
            Assert.Equal(100, rtn)
            Assert.Contains("対象は１つ以上チェックをつけてください", Assert.Single(msgs))
        Finally
            Com05_IniSet(gstrMyPgIniFullPath, "FRM_FK02_001", "KouseiParam_" & FK02Mode.Hin, "0")
        End Try
    End Sub

    ''' <summary>F1 searches with the top-N limit, F4 resets the office and searches all, F2 goes to the search box, Down and Enter typed after a search pick the grid's second row.</summary>
    <Fact>
    Public Sub FunctionKeys_F1LimitF4AllF2SearchBoxEnterPicks()
        TestEnv.Init()
        Dim top As Integer = gunyMST_SEARCH_TOP
        ' A limit of 1 makes F1 show only the first row.
        gunyMST_SEARCH_TOP = 1
        Try
            Dim rtn As Integer = DialogDriver.Drive(Function() FK02_Search_Toksk("", True, FK02Siyokbn.SiyoAll, "02"),
                Sub(f)
                    With D(f)
                        .cboSortKey.SelectedIndex = 0
                        .cboSortType.SelectedIndex = 0
                        .txtAimai.Text = ""
                    End With
                    DialogDriver.Key(f, Keys.F1)
                End Sub,
                Sub(f)
                    Assert.Equal({"T0001"}, DialogDriver.Codes(D(f).spdMain))
                    Assert.Equal("上位1件まで表示", D(f).lblSrsrchTop.Text)
                    ' F2 is sent through ProcessDialogKey and not through DialogDriver.Key. The
                    ' assertion expects focus in txtAimai.
                    GetType(FRM_FK02_001).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Keys.F2})
                    Assert.Same(D(f).txtAimai, f.ActiveControl)
                    DialogDriver.Key(f, Keys.F4)
                End Sub,
                Sub(f)
                    With D(f)
                        Assert.Equal({"T0001", "T0002"}, DialogDriver.Codes(.spdMain))
                        Assert.Equal("", .lblSrsrchTop.Text)
                        ' After F4, the office filter is back at the all-offices entry, whose tag
                        ' is "".
                        Assert.Equal("", .cboJigyou.SelectedItem.Tag)
                    End With
                    DialogDriver.XKeys(f, "Down Return")     ' the keyboard is in the grid after the search
                End Sub)
            Assert.Equal(0, rtn)
            ' Down followed by Enter picks the second row, T0002. Its record carries the billing
            ' code T0001.
            Assert.Equal("T0002", gusrFK02_Toksk.TOKSK_CD)
            Assert.Equal("T0001", gusrFK02_Toksk.SEQSK_CD)
        Finally
            gunyMST_SEARCH_TOP = top
        End Try
    End Sub

    ''' <summary>The search kind, sort key and order are kept per mode in the ini section FRM_FK02_001 and come back on the next opening.</summary>
    <Fact>
    Public Sub Settings_AreKeptPerModeAndRestored()
        Dim value As String = ""
        Dim rtn As Integer = DialogDriver.Drive(Function() FK02_Search_Koza("", True),
            Sub(f)
                With D(f)
                    .radBassuiKm.Checked = True
                    .cboSortKey.SelectedIndex = 1
                    ' All three settings are set to index 1 and then stored when the dialog is
                    ' cancelled.
                    .cboSortType.SelectedIndex = 1
                End With
                DialogDriver.Key(f, Keys.Escape)
            End Sub)
        Assert.Equal(100, rtn)
        For Each k As String In {"Bassui_", "Sort_", "SortType_"}
            ' Each key in section FRM_FK02_001, suffixed with the mode, holds "1" after the first
            ' opening.
            Assert.Equal(0, Com05_IniGet(gstrMyPgIniFullPath, "FRM_FK02_001", k & FK02Mode.Koza, value))
            Assert.Equal("1", value)
        Next
        ' The return value is not checked. Only the restored state and the value stored afterwards
        ' matter.
        DialogDriver.Drive(Function() FK02_Search_Koza("", True),
            Sub(f)
                With D(f)
                    Assert.True(.radBassuiKm.Checked)
                    Assert.Equal(1, .cboSortKey.SelectedIndex)
                    Assert.Equal(1, .cboSortType.SelectedIndex)
                    .radBassuiNm.Checked = True
                    .cboSortKey.SelectedIndex = 0
                    .cboSortType.SelectedIndex = 0
                End With
                DialogDriver.Key(f, Keys.Escape)
            End Sub)
        Com05_IniGet(gstrMyPgIniFullPath, "FRM_FK02_001", "Bassui_" & FK02Mode.Koza, value)
        ' Switching to the name search stores "2" for Bassui.
        Assert.Equal("2", value)
    End Sub
End Class
