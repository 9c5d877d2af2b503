''' <summary>
''' Direct master look-ups (FK02_Search_* with ShowDisp = False) and the list picker
''' FRM_FK02_002 reached through FK02_Search_* with ShowDisp = True.
''' </summary>
Public Class FK02LookupTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for every test, so each test starts from the state
    ''' TestEnv.Init sets up, and Dispose runs once that test ends.
    ''' </summary>
    Public Sub New()
        TestEnv.Init()
    End Sub

    ' The session's staff record (FK01_Initialize reads it) is read again after the look-ups.
    Public Sub Dispose() Implements IDisposable.Dispose
        FK02_Search_Tanto(FK01.gstrInpMan, False)
    End Sub

    ' One code read directly: 0 with the record filled, then 15 for a code that is not there.
    Private Shared Sub Direct(search As Func(Of String, Integer), code As String, field As Func(Of Object), expected As Object)
        ' The search returns only a status code and fills a global record as a side effect. field
        ' is a lambda, so the record is read after the call and not captured beforehand.
        Assert.Equal(0, search(code))
        Assert.Equal(expected, field())
        ' This runs after the field check, so the found record is compared before the failed
        ' look-up for ZZ9 runs. ZZ9 serves as the code that no master holds.
        Assert.Equal(15, search("ZZ9"))
    End Sub

    <Fact>
    Public Sub PartnerAndItemSearchesReadOneCode()
        ' AnswerMessageBoxes returns the texts of the message boxes it answered while the action
        ' ran. An empty result means no look-up raised a message.
        Assert.Empty(TestEnv.AnswerMessageBoxes(
            Sub()
                Direct(Function(c) FK02_Search_Toksk(c, False), "T0002", Function() gusrFK02_Toksk.SEQSK_RM, "東京商事")
                Direct(Function(c) FK02_Search_Seqsk(c, False), "T0001", Function() gusrFK02_Seqsk.SEQSK_CD, "T0001")
                Assert.Equal(15, FK02_Search_Seqsk("T0002", False))             ' not a billing customer (OYA_FL 0)
                Direct(Function(c) FK02_Search_Sirsk(c, False), "S0002", Function() gusrFK02_Sirsk.SIHSK_RM, "山田製作所")
                Direct(Function(c) FK02_Search_Sihsk(c, False), "S0001", Function() gusrFK02_Sihsk.SIHSK_CD, "S0001")
                ' The partner code T0001 is fixed inside the lambda, so Direct varies only the
                ' delivery code. The ZZ9 check therefore looks up a missing delivery code under an
                ' existing partner.
                Direct(Function(c) FK02_Search_Nounyusaki("T0001", c, False), "N0001", Function() gusrFK02_Nounyu.NOUNYU_RM, "東京商事江東倉庫")
                ' The supplier code S0001 is fixed the same way, and only the direct-delivery code
                ' changes.
                Direct(Function(c) FK02_Search_Chokuso("S0001", c, False), "C0001", Function() gusrFK02_Chokuso.CHOKUSO_RM, "山田川口工場")
                Direct(Function(c) FK02_Search_Unsou(c, False), "U0002", Function() gusrFK02_Unsou.UNSOU_NM, "みなと便")
                Direct(Function(c) FK02_Search_Soufu(c, False), "F0001", Function() gusrFK02_Soufu.SOUFU_RM, "本社")
                Direct(Function(c) FK02_Search_Hin(c, False), "H0002", Function() gusrFK02_Hin.HIN_NM, "コピー用紙 A4 500枚")
                Direct(Function(c) FK02_Search_Tekiyou(c, False), "0002", Function() gusrFK02_Tekiyou.TEKI_NM2, "値引")
                Direct(Function(c) FK02_Search_Busyo(c, False), "0000002", Function() gusrFK02_Busyo.BNR_NM, "総務部")
                ' Account type 1 is 普通, 2 is 当座 (FKDef.genmKozaSyu)
                Direct(Function(c) FK02_Search_Koza(c, False), "0000001", Function() gusrFK02_Koza.KOZA_SYU_NM, "普通")
                ' Two accounts whose types differ give two different type names, so the name
                ' follows each record's type.
                Direct(Function(c) FK02_Search_Koza(c, False), "0000002", Function() gusrFK02_Koza.KOZA_SYU_NM, "当座")
            End Sub))
    End Sub

    <Fact>
    Public Sub StaffOrgAndCategorySearchesReadOneCode()
        Assert.Empty(TestEnv.AnswerMessageBoxes(
            Sub()
                Direct(Function(c) FK02_Search_Tanto(c, False), "0001", Function() gusrFK02_Tanto.JIGYOU_RM, "本社")
                Direct(Function(c) FK02_Search_Buka(c, False), "B002", Function() gusrFK02_Buka.BUKA_RM, "大阪営業")
                Direct(Function(c) FK02_Search_Jigyou(c, False), "02", Function() gusrFK02_Jigyou.JIGYOU_NM, "大阪営業所")
                Direct(Function(c) FK02_Search_Souko(c, False), "0002", Function() gusrFK02_Souko.JIGYOU_CD, "02")
                Direct(Function(c) FK02_Search_Tiku(c, False), "0002", Function() gusrFK02_Tiku.BNR_NM, "関西")
                Direct(Function(c) FK02_Search_TokskBnr("2", c, False), "0001", Function() gusrFK02_TokskBnr.BNR_NM, "Aランク")
                Direct(Function(c) FK02_Search_SirskBnr("1", c, False), "0002", Function() gusrFK02_SirskBnr.BNR_NM, "商社")
                Direct(Function(c) FK02_Search_HinBnr("2", c, False), "0002", Function() gusrFK02_HinBnr.BNR_NM, "コピー用紙")
                Direct(Function(c) FK02_Search_SoukoBnr(c, False), "0002", Function() gusrFK02_SoukoBnr.BNR_NM, "預り倉庫")
                Direct(Function(c) FK02_Search_Kaisyu(c, False), "0002", Function() gusrFK02_Kaisyu.BNR_NM, "銀行振込")
                Direct(Function(c) FK02_Search_MitTekiyo(c, False), "002", Function() gusrFK02_MitTekiyo.BNR_NM, "納期：ご注文後2週間")
                ' The third argument is a year and month, 202612. The rate stored for USD in that
                ' month is 150.25.
                Direct(Function(c) FK02_Search_Tuka(c, False, "202612"), "USD", Function() gusrFK02_Tuka.RATE, 150.25D)
                ' The status is still 0 because the currency is found; only the rate falls back.
                Assert.Equal(0, FK02_Search_Tuka("USD", False, "202001"))       ' no rate for that month: 1
                Assert.Equal(1D, gusrFK02_Tuka.RATE)
            End Sub))
    End Sub

    ' Opens the list through PI_Search, notes the rows and the selected code, then PI_Press closes it.
    Private Shared Function Pick(PI_Search As Func(Of Integer), PI_Press As Action(Of FRM_FK02_002),
                                 ByRef PO_Rows As Integer, ByRef PO_Selected As String) As Integer
        ' rows = -1 means the list has not been seen yet. The tick handler returns as soon as rows
        ' is 0 or more, so PI_Press fires only once while the timer keeps ticking during the
        ' close.
        Dim rtn As Integer, rows As Integer = -1, selected As String = Nothing
        ' Only the WinForms Timer has a Tick event, so the handler runs on this thread inside the
        ' modal loop that PI_Search starts. It polls every 50 ms.
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     ' A picker that exists but is not yet shown is skipped until
                                     ' it becomes visible.
                                     Dim f = Application.OpenForms.OfType(Of FRM_FK02_002).FirstOrDefault(Function(x) x.Visible)
                                     If f Is Nothing OrElse rows >= 0 Then Return
                                     Dim sh = f.spdMain.ActiveSheet
                                     rows = sh.RowCount
                                     ' An ActiveRowIndex below 0 means no row is active. In that
                                     ' case "" is recorded instead of reading row -1.
                                     selected = If(sh.ActiveRowIndex < 0, "", sh.Cells(sh.ActiveRowIndex, 0).Text)
                                     ' PI_Press closes the list, which ends the modal call inside
                                     ' PI_Search.
                                     PI_Press(f)
                                 End Sub
            tmr.Start()
            ' PI_Search blocks until the list closes. Any message box raised meanwhile is answered
            ' and collected.
            Dim msgs = TestEnv.AnswerMessageBoxes(Sub() rtn = PI_Search())
            ' The collected messages are joined with "|" into the failure text, so an unexpected
            ' message shows up in the result.
            Assert.True(msgs.Count = 0, String.Join("|", msgs))
        End Using
        ' VB does not allow ByRef parameters inside a lambda. The tick handler therefore writes to
        ' locals, which are copied out here after the modal call returns.
        PO_Rows = rows : PO_Selected = selected
        Return rtn
    End Function

    ' A key as the window gets it (the form sees it first: KeyPreview).
    Private Shared Sub PressKey(ctl As Control, key As Keys)
        ' &H100 is WM_KEYDOWN, and the wParam carries the key code.
        Dim m = Message.Create(ctl.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        ' WndProc is protected, so reflection is used to call it. The message then takes the
        ' control's normal key path, including the form's key preview.
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {m})
    End Sub

    Private Shared ReadOnly OkClick As Action(Of FRM_FK02_002) = Sub(f) f.btnOK.PerformClick()
    Private Shared ReadOnly EnterKey As Action(Of FRM_FK02_002) = Sub(f) PressKey(f.spdMain, Keys.Enter)
    Private Shared ReadOnly DoubleClick As Action(Of FRM_FK02_002) =
        Sub(f)
            Dim sh = f.spdMain.ActiveSheet
            ' Adding 5 to the row header width and the column header height puts the point just
            ' inside the first data cell, at column 0 of row 0.
            Dim pt As New Point(CInt(sh.RowHeader.Columns.Default.Width) + 5, CInt(sh.ColumnHeader.Rows(0).Height) + 5)   ' the top row: the selected one
            ' OnMouseDoubleClick is protected on Control. MethodInfo.Invoke dispatches virtually,
            ' so the grid's own override handles the double click.
            GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(f.spdMain, {New MouseEventArgs(MouseButtons.Left, 2, pt.X, pt.Y, 0)})
        End Sub

    ' One pick: the list has loaded, the given code is the selected row, the pick lands in the record.
    Private Shared Sub Picks(search As Func(Of Integer), code As String, press As Action(Of FRM_FK02_002), field As Func(Of String), expected As String)
        Dim rows As Integer, selected As String = Nothing
        ' The pick must return 0. Pick reports rows and selected through ByRef.
        Assert.Equal(0, Pick(search, press, rows, selected))
        ' Requiring two or more rows shows that the list really loaded. It also means the
        ' selected-row check is not passing just because only one row exists.
        Assert.True(rows >= 2, "rows: " & rows)
        ' Opening the list with a code must preselect that code's row.
        Assert.Equal(code, selected)
        Assert.Equal(expected, field())
    End Sub

    <Fact>
    Public Sub ListPickerShowsTheListSelectsTheCodeAndReturnsThePick()
        Dim fromTopRight As Point = Nothing     ' the list opens at the screen's top right corner
        Picks(Function() FK02_Search_Tanto("0002", True), "0002",
              Sub(f)
                  ' The form's distance from the working area's right edge is Width - Right, and
                  ' its distance from the top is Top. Point.Empty means the form sits flush in the
                  ' top right corner.
                  fromTopRight = New Point(Screen.AllScreens(0).WorkingArea.Width - f.Right, f.Top)
                  OkClick(f)
              End Sub, Function() gusrFK02_Tanto.TAN_RM, "佐藤")
        ' This is checked only after Picks returns, because the lambda that sets fromTopRight runs
        ' inside the timer tick.
        Assert.Equal(Point.Empty, fromTopRight)
        ' The picks rotate through OkClick, EnterKey and DoubleClick, so each way of confirming a
        ' row is covered across the masters.
        Picks(Function() FK02_Search_Buka("B002", True), "B002", EnterKey, Function() gusrFK02_Buka.JIGYOU_CD, "02")
        Picks(Function() FK02_Search_Jigyou("02", True), "02", DoubleClick, Function() gusrFK02_Jigyou.JIGYOU_NM, "大阪営業所")
        Picks(Function() FK02_Search_Tiku("0002", True), "0002", OkClick, Function() gusrFK02_Tiku.BNR_NM, "関西")
        Picks(Function() FK02_Search_TokskBnr("1", "0002", True), "0002", EnterKey, Function() gusrFK02_TokskBnr.BNR_NM, "小売業")
        Picks(Function() FK02_Search_SirskBnr("1", "0002", True), "0002", DoubleClick, Function() gusrFK02_SirskBnr.BNR_NM, "商社")
        Picks(Function() FK02_Search_HinBnr("1", "0002", True), "0002", OkClick, Function() gusrFK02_HinBnr.BNR_NM, "紙製品")
        Picks(Function() FK02_Search_SoukoBnr("0002", True), "0002", EnterKey, Function() gusrFK02_SoukoBnr.BNR_NM, "預り倉庫")
        Picks(Function() FK02_Search_Kaisyu("0002", True), "0002", OkClick, Function() gusrFK02_Kaisyu.BNR_NM, "銀行振込")
        Picks(Function() FK02_Search_MitTekiyo("002", True), "002", DoubleClick, Function() gusrFK02_MitTekiyo.BNR_CD, "002")
    End Sub

    <Fact>
    Public Sub ListPickerWarehouseAndCurrencyPicksReturnTheWholeRecord()
        Dim rows As Integer, selected As String = Nothing
        ' The office code comes from the row, not from the caller's filter
        Assert.Equal(0, Pick(Function() FK02_Search_Souko("0002", True, FK02Siyokbn.SiyoAll, "01"), OkClick, rows, selected))
        Assert.Equal("0002", selected)
        ' The record fields are compared as one array: code, office, classification, sales staff
        ' and warehouse kind. The office is "02" although the caller passed "01".
        Assert.Equal({"0002", "02", "0001", "0002", "1"}, {gusrFK02_Souko.SOUKO_CD, gusrFK02_Souko.JIGYOU_CD, gusrFK02_Souko.SOUKO_BNR_CD, gusrFK02_Souko.EIG_TNT_CD, gusrFK02_Souko.SOUKO_KBN})
        ' The rate of the month comes with the pick
        Assert.Equal(0, Pick(Function() FK02_Search_Tuka("USD", True, "202612"), EnterKey, rows, selected))
        Assert.Equal("USD", selected)
        Assert.Equal(150.25D, gusrFK02_Tuka.RATE)
    End Sub

    <Fact>
    Public Sub ListPickerEscapeOrCancelReturns100()
        Dim rows As Integer, selected As String = Nothing
        ' Escape returns 100. Code 01 was still preselected, so preselection happens even when the
        ' pick is cancelled.
        Assert.Equal(100, Pick(Function() FK02_Search_Jigyou("01", True), Sub(f) PressKey(f.spdMain, Keys.Escape), rows, selected))
        Assert.Equal("01", selected)
        ' The month argument is left out here, and Cancel gives the same 100 as Escape. rows and
        ' selected are reused from the previous Pick.
        Assert.Equal(100, Pick(Function() FK02_Search_Tuka("JPY", True), Sub(f) f.btnCancel.PerformClick(), rows, selected))
    End Sub
End Class
