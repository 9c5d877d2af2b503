''' <summary>
''' The library jobs other programs call: menus and launch, window to front, closing and
''' collection dates, rounding by the customer's flag, printers, form placement and focus,
''' combo fillers.
''' </summary>
Public Class LibraryTests
    ''' <summary>
    ''' TestEnv.Init runs again for each test, because xUnit builds a new instance every time.
    ''' </summary>
    Public Sub New()
        TestEnv.Init()
    End Sub

    Private Shared Function Texts(items As ToolStripItemCollection) As String
        ' Separators become "-". Every other item is identified by its Tag, so the menus are
        ' compared by program identifier and not by their visible text.
        Return String.Join(",", items.Cast(Of ToolStripItem).Select(Function(i) If(TypeOf i Is ToolStripSeparator, "-", CStr(i.Tag))))
    End Function

    <Fact>
    Public Sub TitleMenuListsTheProgramsAndItemsCanBeDisabled()
        ' gunyGAIKOKU_RIYO is global. It is saved here and restored in Finally so that later tests
        ' see the original permission.
        Dim keep = FK01.gunyGAIKOKU_RIYO
        Try
            Using ms As New MenuStrip
                FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi
                FK01_SetTitleMenu(ms)
                Assert.Equal({"処理画面(&N)", "帳票類(&P)", "マスタ登録(&M)"}, ms.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                Dim syori = CType(ms.Items(0), ToolStripMenuItem), cho = CType(ms.Items(1), ToolStripMenuItem)
                ' The program identifiers held in the processing menu's Tags, in menu order.
                Assert.Equal("D01,D06,D11,D21,D31,D41,D61,LU10,LS10", Texts(syori.DropDownItems))
                Assert.Equal("DL01,DL02,DL11,DL21,DL18,-,LU03,LU06,LU01,LS01,LS03,LZ01,LZ62", Texts(cho.DropDownItems))
                Assert.Equal("M32,M42,M52", Texts(CType(ms.Items(2), ToolStripMenuItem).DropDownItems))
                FK01_SetMenuItemEnable(ms, "売上入力(&U)", False)
                FK01_SetMenuItemEnable(ms, "帳票類(&P)", False)
                Assert.False(syori.DropDownItems(2).Enabled)
                ' Its neighbour at index 1 stays enabled, so only the named item changes.
                Assert.True(syori.DropDownItems(1).Enabled)
                ' A top-level menu can be disabled the same way as a drop-down entry.
                Assert.False(cho.Enabled)
            End Using
            Using ms As New MenuStrip     ' overseas documents with the permission
                FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari
                FK01_SetTitleMenu(ms)
                ' With the permission set to Ari, a second group of DL4x reports appears, placed
                ' between its own separators.
                Assert.Equal("DL01,DL02,DL11,DL21,DL18,-,DL41,DL42,DL43,DL46,-,LU03,LU06,LU01,LS01,LS03,LZ01,LZ62",
                             Texts(CType(ms.Items(1), ToolStripMenuItem).DropDownItems))
            End Using
        Finally
            FK01.gunyGAIKOKU_RIYO = keep
        End Try
    End Sub

    <Fact>
    Public Sub OpenPgRegistersAndStartsTheProgramWithTheSessionValues()
        ' Bin\FkHb_U01.exe is a copy of touch: it creates one file per command-line value in the
        ' working folder.
        Dim exe = IO.Path.Combine(FK01.gstrExeDirNm, "FkHb_U01.exe")
        ' A fresh folder named with a GUID (format "N", no hyphens) keeps files from earlier runs
        ' out of the count.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "openpg_" & Guid.NewGuid.ToString("N"))
        ' The working folder and the notification slip are global. Both are saved here and
        ' restored in Finally.
        Dim cwd = Environment.CurrentDirectory, slip = FK01.gstrTsutiDenpyo
        Dim msg As String = ""
        IO.Directory.CreateDirectory(dir)
        ' The True argument overwrites an existing executable left at that path.
        IO.File.Copy("/usr/bin/touch", exe, True)
        Try
            ' The started process inherits this working folder, so the files it creates land in
            ' dir.
            Environment.CurrentDirectory = dir
            FK01.gstrTsutiDenpyo = "N0001"                        ' the notification slip, passed last
            Assert.Empty(TestEnv.AnswerMessageBoxes(Sub() FK01_OpenPg("U01")))
            ' Five values are passed, so the wait ends when five files exist. The process starts
            ' asynchronously, which is why messages are pumped while waiting.
            Assert.True(TestEnv.PumpUntil(Function() IO.Directory.GetFiles(dir).Length = 5))
            Assert.Equal({"0001", "9999", "N0001", "PC01", "T001"}, IO.Directory.GetFiles(dir).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f))
            ' Starting U01 must have left exactly one row in C14_ACTIVE_PG for company 0001 and
            ' staff T001.
            Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID = 'T001' AND PG_ID = 'U01'").Rows.Count)
            ' An unknown program ID must produce exactly one message box, and it must carry that
            ' text.
            Assert.Contains("プログラム情報が見つかりません", TestEnv.AnswerMessageBoxes(Sub() FK01_OpenPg("ZZ9")).Single())
        Finally
            Environment.CurrentDirectory = cwd
            FK01.gstrTsutiDenpyo = slip
            ' Cleanup runs here even when an assertion above fails. msg receives
            ' FK01_FncClear_PGID's message.
            FK01_FncClear_PGID("U01", msg)
            IO.File.Delete(exe)
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ToTopGamenReportsThroughItsCatchWithoutUser32()
        Dim msg As String = ""
        Using f As New Form
            ' Both variants are expected to return -255 and fill msg when given a real window
            ' handle.
            Assert.Equal(-255, FK01_FncToTopGamen(f.Handle, msg))
            Assert.NotEqual("", msg)
            msg = ""
            Assert.Equal(-255, FK01_FncToTopGamenEx(f.Handle, msg))
            Assert.NotEqual("", msg)
        End Using
        ' A zero handle gives -255 with a fixed message.
        Assert.Equal(-255, FK01_FncToTopGamenEx(IntPtr.Zero, msg))
        Assert.Equal("画面のハンドルが指定されていません", msg)
    End Sub

    ' FK01_CalcSimeYmd with the closing days 1 to 3 and the interim/final year-end MMDD.
    Private Shared Function Sime(ymd As String, type As FKDef.genmSimeType, days As String(), Optional ket As String = "") As String
        Dim out As String = Nothing
        ' Index 0 of dd is padding, so closing days 1 to 3 sit at indexes 1 to 3. kt holds the
        ' year-end MMDD at index 0 and "" at index 1.
        Dim dd() As String = {""}.Concat(days).ToArray(), kt() As String = {ket, ""}
        ' A nonzero result is returned as "err:" followed by out, so the output on failure is
        ' checked as well.
        Return If(FK01_CalcSimeYmd(ymd, type, dd, kt, out) = 0, out, "err:" & out)
    End Function

    <Fact>
    Public Sub ClosingDateFollowsTheTerms()
        Dim t = FKDef.genmSimeType.Tuki
        ' On the 15th, with closing days 10, 20 and 99, the next closing day is the 20th.
        Assert.Equal("20240320", Sime("20240315", t, {"10", "20", "99"}))
        ' On the 25th, the only day left is 99, which gives the month's last day, 20240331.
        Assert.Equal("20240331", Sime("20240325", t, {"10", "20", "99"}))
        Assert.Equal("20240410", Sime("20240326", t, {"10", "20", "25"}))          ' past the last day: next month
        Assert.Equal("20240331", Sime("20240326", t, {"10", "20", "25"}, "0331"))  ' cut back to the year-end
        Assert.Equal("20240315", Sime("20240311", FKDef.genmSimeType.Syu, {"95", "", ""}))   ' Friday
        ' Tudo returns the given date unchanged.
        Assert.Equal("20240311", Sime("20240311", FKDef.genmSimeType.Tudo, {"10", "", ""}))
        Assert.Equal("20250228", Sime("20250220", t, {"15", "30", ""}))            ' a day past the month's end: its last day
        ' Day 31 in April, a 30-day month, becomes 20250430.
        Assert.Equal("20250430", Sime("20250420", t, {"15", "31", ""}))
        ' A six-character date fails, and out comes back as eight spaces.
        Assert.Equal("err:        ", Sime("202403", t, {"10", "", ""}))
    End Sub

    <Fact>
    Public Sub CollectionDateAddsMonthsAndDay()
        Dim out As String = Nothing
        Dim yotei = Function(sime As String, mon As Integer, day As Integer) If(FK01_CalcYoteiYmd(sime, mon, day, out) = 0, out, "err:" & out)
        Assert.Equal("20161120", yotei("20161120", 0, 0))
        ' From 20161120, adding 2 months gives January 2017, and day 10 makes it 20170110.
        Assert.Equal("20170110", yotei("20161120", 2, 10))
        Assert.Equal("20170228", yotei("20170131", 1, 0))     ' the day stepped back into the month
        Assert.Equal("20161231", yotei("20161199", 1, 0))     ' month end in its 99 form
        Assert.Equal("20250228", yotei("20250131", 1, 31))    ' a day past the month's end: its last day
        ' A non-digit character in the date fails, and out is "".
        Assert.Equal("err:", yotei("2016x120", 1, 1))
    End Sub

    <Fact>
    Public Sub ClosingDateCheckGivesTheCollectionCodeOrTheRule()
        Dim a As New FK01.gtypSimeYmdChkArgs
        a.Initialize()
        ' Index 0 of each array is padding. Closing days 15, 99 and 00 sit at 1 to 3, with their
        ' collection codes and names beside them.
        a.SIME_YMD = {"", "15", "99", "00"} : a.KAISYU_CD = {"", "K1", "K2", ""} : a.KAISYU_NM = {"", "現金", "振込", ""}
        a.KET_MD = {"0920", ""} : a.KET_KAISYU_CD = {"KE", ""} : a.KET_KAISYU_NM = {"決算", ""}
        Dim cd As String = Nothing, nm As String = Nothing, msg As String = Nothing
        ' 31 March is the month's last day, so it matches 99 and gives K2.
        Assert.Equal(0, FK01_CheckSimeYmd("20250331", a, cd, nm, msg)) : Assert.Equal("K2", cd) : Assert.Equal("振込", nm)
        Assert.Equal(0, FK01_CheckSimeYmd("20250315", a, cd, nm, msg)) : Assert.Equal("K1", cd)
        ' 20 September matches no closing day but does match year-end 0920, so the year-end
        ' collection code KE is returned.
        Assert.Equal(0, FK01_CheckSimeYmd("20250920", a, cd, nm, msg)) : Assert.Equal("KE", cd)
        a.SIME_YMD(2) = "30"                                       ' a fixed day or year-end that is also the month's end
        ' 30 is April's last day, so the date matches both day 30 and 99, and K2 results.
        Assert.Equal(0, FK01_CheckSimeYmd("20250430", a, cd, nm, msg)) : Assert.Equal("K2", cd)
        a.SIME_YMD(2) = "25" : a.KET_MD(0) = "0930"
        ' 30 September is both the year-end 0930 and the month's last day, and the year-end code
        ' KE is returned.
        Assert.Equal(0, FK01_CheckSimeYmd("20250930", a, cd, nm, msg)) : Assert.Equal("KE", cd)
        a.SIME_YMD(2) = "99"
        ' The 10th matches no day, so -100 is returned and msg states the rule.
        Assert.Equal(-100, FK01_CheckSimeYmd("20250310", a, cd, nm, msg))
        Assert.StartsWith("請求(支払)締日は15日または月末日を指定してください。", msg)
        a.SIME_TYPE = FKDef.genmSimeType.Syu : a.SIME_YMD(1) = "92"
        ' In weekly mode, 20250311 is the day matched by 92 and gives K1.
        Assert.Equal(0, FK01_CheckSimeYmd("20250311", a, cd, nm, msg)) : Assert.Equal("K1", cd)   ' Tuesday
        Assert.Equal(-100, FK01_CheckSimeYmd("20250312", a, cd, nm, msg)) : Assert.Contains("火曜", msg)
        ' A malformed date returns -255, which is not the -100 returned for a date that breaks the
        ' rule.
        Assert.Equal(-255, FK01_CheckSimeYmd("2025031x", a, cd, nm, msg))
    End Sub

    <Fact>
    Public Sub RoundDecimalFollowsTheCustomersFlag()
        ' The inputs are Doubles. CDec converts each result so it can be compared with the Decimal
        ' literals.
        Assert.Equal(1.23D, CDec(FK01_RoundDecimal(1.239, 2, FKDef.genmKngHsuFl.Down)))
        Assert.Equal(1.24D, CDec(FK01_RoundDecimal(1.231, 2, FKDef.genmKngHsuFl.Up)))
        Assert.Equal(1.24D, CDec(FK01_RoundDecimal(1.235, 2, FKDef.genmKngHsuFl.UpDown)))
        Assert.Equal(12.35D, CDec(FK01_RoundDecimal(12.341, 2, FKDef.genmKngHsuFl.Up_2dan)))
        Assert.Equal(2D, CDec(FK01_RoundDecimal(1.45, 0, FKDef.genmKngHsuFl.UpDown_2dan)))   ' 1.45 -> 1.5 -> 2
    End Sub

    <Fact>
    Public Sub PrintersWithNoneInstalledAndNoRundll32()
        Dim def As String = ""
        Dim printers() As String = Nothing
        ' def receives the default printer name by reference.
        Dim msgs = TestEnv.AnswerMessageBoxes(Sub() printers = FK04_GetPrinter(def))
        ' With no printers, the result is an empty array, not Nothing.
        Assert.Empty(printers)
        Assert.Contains("プリンタードライバがインストールされていません", msgs.Single())
        Assert.Empty(TestEnv.AnswerMessageBoxes(Sub() Assert.Equal(-255, FK01_SetDefaultPrinter("PRN1"))))
        Assert.Empty(TestEnv.AnswerMessageBoxes(Sub() Assert.Equal(-255, FK01_SetDefaultPrinter("(リダイレクト 3)"))))
        ' Only the name that carries the "(リダイレクト 3)" suffix after a printer name raises a
        ' message, and that message names the function.
        msgs = TestEnv.AnswerMessageBoxes(Sub() Assert.Equal(-255, FK01_SetDefaultPrinter("PRN1 (リダイレクト 3)")))
        Assert.Contains("FK01_SetDefaultPrinter", msgs.Single())
    End Sub

    <Fact>
    Public Sub LocateFormPlacesTheFormOnTheScreenOrItsParent()
        Dim area = Screen.AllScreens(0).WorkingArea
        Using parent As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(50, 40, 400, 300)},
              child As New Form With {.StartPosition = FormStartPosition.Manual, .Size = New Size(200, 150)}
            COM09_LocateForm(child, Com09_PosH.Right, Com09_PosV.Top)
            ' Right/Top gives x = working width - 200 and y = 0.
            Assert.Equal(New Point(area.Width - 200, 0), child.Location)
            COM09_LocateForm(child, Com09_PosH.Left, Com09_PosV.Bottom)
            Assert.Equal(New Point(0, area.Height - 150), child.Location)
            LocateForm_CenterParent(child, parent)
            ' The parent is at (50, 40) with size 400x300 and the child is 200x150. So x = 50 +
            ' (400-200)/2 = 150 and y = 40 + (300-150)/2 = 115.
            Assert.Equal(New Point(150, 115), child.Location)
            parent.Left = area.Right - 300                        ' centred it would leave the screen
            LocateForm_CenterParent(child, parent)
            ' The child's left edge is expected to be area.Right - 200, so its right edge meets
            ' the working area's right edge.
            Assert.Equal(area.Right - 200, child.Left)
        End Using
    End Sub

    <Fact>
    Public Sub NextControlSkipsTheRestOfTheRadioGroup()
        Using f As New Form
            Dim t1 As New TextBox, t2 As New TextBox, t3 As New TextBox
            Dim r1 As New RadioButton With {.Checked = True}, r2 As New RadioButton
            Dim r3 As New Ctl_ColorRadio, r4 As New Ctl_ColorRadio With {.Checked = True}
            Dim g1 As New Panel, g2 As New Panel
            g1.Controls.AddRange({r1, r2}) : g2.Controls.AddRange({r3, r4})
            Dim order() As Control = {t1, g1, t2, g2, t3}
            For i = 0 To order.Length - 1
                order(i).TabIndex = i
            Next
            ' The radio buttons get their own tab order inside their panel, while the panels sit
            ' at indexes 1 and 3 of the form's order.
            r1.TabIndex = 0 : r2.TabIndex = 1 : r3.TabIndex = 0 : r4.TabIndex = 1
            f.Controls.AddRange(order)
            f.Show()
            ' DoEvents lets the shown form create its handles before focus is moved.
            Application.DoEvents()
            SetFocusToNextControl(f, r1, True, False, False)
            Assert.Same(t2, f.ActiveControl)                       ' r2 is in r1's group
            SetFocusToNextControl(f, t2, True, False, False)
            Assert.Same(r4, f.ActiveControl)                       ' the checked one of the next group
            SetFocusToNextControl(f, r4, True, False, True)
            Assert.Same(t3, f.ActiveControl)
            SetFocusToNextControl(f, t3, True, False, True)        ' wraps to the start
            Assert.Same(t1, f.ActiveControl)
        End Using
    End Sub

    Private Shared Function Items(c As Ctl_GcColorCombo) As String
        ' Each item is written as Text/Tag, so a blank first row shows up as "/".
        Return String.Join(",", Enumerable.Range(0, c.Items.Count).Select(Function(i) c.Items(i).Text & "/" & CStr(c.Items(i).Tag)))
    End Function

    <Fact>
    Public Sub ComboFillersListNameAndCode()
        Dim msg As String = Nothing
        Using a As New Ctl_GcColorCombo(Nothing), b As New Ctl_GcColorCombo(Nothing)
            ' Each fill must return 0, leave msg empty, list exactly the expected items and select
            ' index 0.
            Dim fill = Sub(rtn As Integer, expected As String)
                           Assert.Equal(0, rtn)
                           Assert.Equal("", msg)
                           Assert.Equal(expected, Items(a))
                           Assert.Equal(0, a.SelectedIndex)
                       End Sub
            fill(FK04_SetCombo_Tani(True, msg, a, b), "/,個/001,本/002,箱/003,冊/004")
            ' The second combo passed to the Tani filler gets the same items.
            Assert.Equal(Items(a), Items(b))
            fill(FK04_SetCombo_Denku(False, "ON", msg, a), "発注/010,仕入/110,振込支払/310,受注/410,売上/510,返品/511,振込入金/610,見積/C10")
            fill(FK04_SetCombo_Denku_2(False, "5", "", msg, a), "売上/510,返品/511,値引/512")
            fill(FK04_SetCombo_Jigyou(True, msg, a), "/,本社/01,大阪/02")
            fill(FK04_SetCombo_HinSyu(False, "5", msg, a), "通常/001,値引/002")
            ' Filling the same combo again with "7" replaces the two items left from "5" with a
            ' single item.
            fill(FK04_SetCombo_HinSyu(False, "7", msg, a), "通常/001")
            fill(FK04_SetCombo_KazeiUri(False, msg, a), "課税売上10%/001,課税売上8%/002,非課税売上/003")
            fill(FK04_SetCombo_KazeiSir(False, msg, a), "課税仕入10%/101,課税仕入8%/102")
            fill(FK04_SetCombo_Koza(False, msg, a), "売上入金口座/0000001,支払口座/0000002")
            fill(FK04_SetCombo_Keisyo(False, msg, a), "様/001,御中/002,殿/003")
            Using f As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Point.Empty}
                f.Controls.Add(a)
                f.Show()
                a.DroppedDown = True                                     ' the opened list draws the names below the chosen one
                ' The condition is never true, so messages are pumped for the whole limit given by
                ' the second argument, and the opened list can paint.
                TestEnv.PumpUntil(Function() False, 1)
                ' The capture covers three item heights directly below the box.
                Using shot As New Bitmap(a.Width, a.ItemHeight * 3), g As Graphics = Graphics.FromImage(shot)
                    g.CopyFromScreen(a.PointToScreen(New Point(0, a.Height)), Point.Empty, shot.Size)
                    For row = 1 To 2
                        ' For rows 1 and 2, a pixel darker than brightness 0.3 is searched for
                        ' inside a margin of 4 px on each side and 2 px top and bottom. Row 1, for
                        ' example, scans y from ItemHeight+2 across ItemHeight-4 lines.
                        Assert.True(Enumerable.Range(4, a.Width - 8).Any(Function(x) Enumerable.Range(row * a.ItemHeight + 2, a.ItemHeight - 4).Any(Function(y) shot.GetPixel(x, y).GetBrightness() < 0.3F)), "row " & row)
                    Next
                End Using
                a.DroppedDown = False
            End Using
            fill(FK04_SetCombo_NyukinGrp(False, msg, a), "A/A")
            ' An unknown slip kind X returns -255 and sets msg.
            Assert.Equal(-255, FK04_SetCombo_HinSyu(False, "X", msg, a))
            Assert.Equal("伝票分類の指定が間違っています", msg)
        End Using
    End Sub

    <Fact>
    Public Sub ComboSelectIndexFindsByCodeOrName()
        Dim msg As String = Nothing
        Using c As New Ctl_GcColorCombo(Nothing)
            FK04_SetCombo_Keisyo(True, msg, c)
            Assert.Equal(2, FK04_GetComboSelectIndex(c, "002", True))
            Assert.Equal(2, c.SelectedIndex)
            ' Searching by name for 殿 with the extra arguments -1 and 1 returns 3, but
            ' SelectedIndex stays at 2.
            Assert.Equal(3, FK04_GetComboSelectIndex(c, "殿", False, -1, 1))
            Assert.Equal(2, c.SelectedIndex)
            ' A code that is not found returns -1.
            Assert.Equal(-1, FK04_GetComboSelectIndex(c, "999", False))
            Assert.Equal(0, FK04_GetComboSelectIndex(c, "999", True, 9))     ' a default past the end selects the first
            Assert.Equal(0, c.SelectedIndex)
        End Using
    End Sub
End Class
