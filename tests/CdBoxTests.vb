Imports System.Reflection
Imports T = MiteRio.Ctl_GcCdBox.CdBoxMstType

''' <summary>The code box Ctl_GcCdBox on a form: code check on leave, search dialog, refused quote.</summary>
Public Class CdBoxTests

    ' A shown form holding the box, its short-name and name labels, and a text box to move the focus to.
    Private Shared Function Host(type As T, ByRef box As Ctl_GcCdBox, ByRef rm As Label, ByRef nm As Label) As Form
        TestEnv.Init()
        rm = New Label With {.Top = 30}
        nm = New Label With {.Top = 60}
        box = New Ctl_GcCdBox With {.orgTargetMaster = type, .orgLabelRm = rm, .orgLabelNm1 = nm}
        Dim f As New Form With {.ShowInTaskbar = False}
        f.Controls.AddRange({box, rm, nm, New TextBox With {.Top = 90}})
        f.Show()
        Return f
    End Function

    ' Focuses the box, types the code and moves the focus on (Leave and Validating); the message boxes shown.
    Private Shared Function TypeAndLeave(f As Form, box As Ctl_GcCdBox, code As String) As List(Of String)
        f.ActiveControl = box
        box.Text = code
        Return TestEnv.AnswerMessageBoxes(Sub() f.ActiveControl = f.Controls(3))
    End Function

    ''' <summary>
    ''' Each master: the code typed is checked on leaving (the labels get the names; an unknown code is
    ''' cleared); then the drop-down button, F4 or Space (in turn) opens the search dialog and the pick
    ''' (by double click, after an F4 search in FRM_FK02_001) comes back in the box and SansyoSelected.
    ''' </summary>
    <Theory>
    <InlineData(T.Toksk, "T0002", "東京商事大阪", "東京商事株式会社")>
    <InlineData(T.Seqsk, "T0001", "東京商事", "東京商事株式会社")>
    <InlineData(T.Sirsk, "S0002", "山田製作所大阪", "株式会社山田製作所")>
    <InlineData(T.Sihsk, "S0001", "山田製作所", "株式会社山田製作所")>
    <InlineData(T.Nounyu, "N0001", "東京商事江東倉庫", "東京商事株式会社")>
    <InlineData(T.Chokuso, "C0001", "山田川口工場", "株式会社山田製作所")>
    <InlineData(T.Unsou, "U0002", "みなと便", "みなと便")>
    <InlineData(T.Soufu, "F0001", "本社", "株式会社ミテリオ商事")>
    <InlineData(T.Hin, "H0002", "コピー用紙A4", "コピー用紙 A4 500枚")>
    <InlineData(T.Tekiyou, "0002", "", "端数調整")>
    <InlineData(T.Koza, "0000002", "支払口座", "支払口座")>
    <InlineData(T.Tanto, "0001", "山田", "山田 太郎")>
    <InlineData(T.Buka, "B002", "大阪営業", "大阪営業課")>
    <InlineData(T.Jigyou, "02", "大阪", "大阪営業所")>
    <InlineData(T.Souko, "0002", "大阪倉庫", "大阪倉庫")>
    <InlineData(T.Tiku, "0002", "関西", "関西")>
    <InlineData(T.TokskBnr1, "0002", "小売業", "小売業")>
    <InlineData(T.TokskBnr2, "0001", "Aランク", "Aランク")>
    <InlineData(T.TokskBnr3, "0001", "", "")>
    <InlineData(T.TokskBnr4, "0001", "", "")>
    <InlineData(T.TokskBnr5, "0001", "", "")>
    <InlineData(T.SirskBnr1, "0002", "商社", "商社")>
    <InlineData(T.SirskBnr2, "0001", "", "")>
    <InlineData(T.SirskBnr3, "0001", "", "")>
    <InlineData(T.SirskBnr4, "0001", "", "")>
    <InlineData(T.SirskBnr5, "0001", "", "")>
    <InlineData(T.HinBnr1, "0002", "紙製品", "紙製品")>
    <InlineData(T.HinBnr2, "0002", "コピー用紙", "コピー用紙")>
    <InlineData(T.HinBnr3, "0001", "汎用", "汎用")>
    <InlineData(T.HinBnr4, "0001", "ミテリオ", "ミテリオ")>
    <InlineData(T.HinBnr5, "0001", "黒", "黒")>
    <InlineData(T.HinBnr6, "0001", "標準", "標準")>
    <InlineData(T.SoukoBnr, "0002", "預り倉庫", "預り倉庫")>
    <InlineData(T.Kaisyu, "0002", "銀行振込", "銀行振込")>
    <InlineData(T.Tuka, "USD", "$", "米ドル")>
    <InlineData(T.Busyo, "0000002", "総務部", "総務部")>
    <InlineData(T.MitTekiyo, "002", "納期：ご注文後2週間", "納期：ご注文後2週間")>
    Public Sub EachMaster_CheckedOnLeave_PickedFromTheDialog(type As T, code As String, rm As String, nm1 As String)
        Dim box As Ctl_GcCdBox = Nothing, lblRm As Label = Nothing, lblNm As Label = Nothing
        Dim found As Boolean = nm1 <> ""
        Using f As Form = Host(type, box, lblRm, lblNm)
            Assert.Empty(TypeAndLeave(f, box, code))
            Assert.Equal(If(found, code, ""), box.Text)
            Assert.Equal(rm, lblRm.Text)
            Assert.Equal(rm, box.m_Rm)
            Assert.Equal(nm1, lblNm.Text)

            Dim picked As String = Nothing
            AddHandler box.SansyoSelected, Sub(ByRef sender As Object, cd As String) picked = cd
            box.Text = ""
            f.ActiveControl = box
            Dim pick As Action(Of Form) =
                Sub(d)
                    Dim spd = If(TypeOf d Is FRM_FK02_001, DirectCast(d, FRM_FK02_001).spdMain, DirectCast(d, FRM_FK02_002).spdMain)
                    Dim row As Integer = Array.IndexOf(DialogDriver.Codes(spd), code)
                    If row < 0 Then DialogDriver.Key(d, Keys.Escape) Else DialogDriver.DoubleClick(spd, row)
                End Sub
            Dim steps As New List(Of Action(Of Form))
            If type <= T.Koza OrElse type = T.Busyo Then steps.Add(Sub(d) DialogDriver.Key(d, Keys.F4))
            steps.Add(pick)
            DialogDriver.Drive(Function()
                             Select Case CInt(type) Mod 3
                                 Case 0 : GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box.SideButtons(0), {EventArgs.Empty})
                                 Case 1 : DialogDriver.Key(box, Keys.F4)
                                 Case 2 : GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(" "c)})
                             End Select
                             Return 0
                         End Function, steps.ToArray())
            Assert.Equal(If(found, code, Nothing), picked)
            Assert.Equal(If(found, code, ""), box.Text)
        End Using
    End Sub

    ''' <summary>With orgInvalidCdClear off an unknown code stays in the box; the names are emptied.</summary>
    <Fact>
    Public Sub UnknownCode_KeptWhenInvalidCdClearIsOff()
        Dim box As Ctl_GcCdBox = Nothing, lblRm As Label = Nothing, lblNm As Label = Nothing
        Using f As Form = Host(T.Toksk, box, lblRm, lblNm)
            TypeAndLeave(f, box, "T0001")
            box.orgInvalidCdClear = False
            Assert.Empty(TypeAndLeave(f, box, "T9999"))
            Assert.Equal("T9999", box.Text)
            Assert.Equal("", lblNm.Text)
            Assert.Equal("", box.m_Nm1)
        End Using
    End Sub

    ''' <summary>
    ''' A 部署 or 見積摘要 code found under another case (SQL Server's Japanese_CI_AS matches codes whatever
    ''' their case; the column gets a case-insensitive collation here) is replaced by the stored code, not the name.
    ''' </summary>
    <Theory>
    <InlineData(T.Busyo, "M81_BUSYO", "BUSYO_CD", 7, "'A01', '開発部', 'ｶｲﾊﾂﾌﾞ'")>
    <InlineData(T.MitTekiyo, "M07_MIT_TEKIYO", "MITTEKI_CD", 3, "'A01', '開発部'")>
    Public Sub CodeFoundUnderAnotherCase_BoxGetsTheStoredCode(type As T, table As String, col As String, len As Integer, values As String)
        TestEnv.Init()
        TestEnv.Exec("CREATE COLLATION IF NOT EXISTS ci_test (provider = icu, locale = 'und-u-ks-level2', deterministic = false)")
        TestEnv.Exec($"ALTER TABLE {table} ALTER COLUMN {col} TYPE varchar({len}) COLLATE ci_test")
        TestEnv.Exec($"INSERT INTO {table} VALUES ('0001', {values})")
        Dim box As Ctl_GcCdBox = Nothing, lblRm As Label = Nothing, lblNm As Label = Nothing
        Try
            Using f As Form = Host(type, box, lblRm, lblNm)
                TypeAndLeave(f, box, "a01")
                Assert.Equal("A01", box.Text)
                Assert.Equal("開発部", lblNm.Text)
            End Using
        Finally
            TestEnv.Exec($"DELETE FROM {table} WHERE {col} = 'A01'")
            TestEnv.Exec($"ALTER TABLE {table} ALTER COLUMN {col} TYPE varchar({len}) COLLATE ""default""")
            TestEnv.Exec("DROP COLLATION ci_test")
        End Try
    End Sub

    ''' <summary>A half-width ' is refused with a message; the text stays.</summary>
    <Fact>
    Public Sub HalfWidthQuote_IsRefused()
        Dim box As Ctl_GcCdBox = Nothing, lblRm As Label = Nothing, lblNm As Label = Nothing
        Using f As Form = Host(T.Buka, box, lblRm, lblNm)
            f.ActiveControl = box
            Dim e As New KeyPressEventArgs("'"c)
            Dim msgs As List(Of String) = TestEnv.AnswerMessageBoxes(
                Sub() GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {e}))
            Assert.True(e.Handled)
            Assert.Contains("シングルクォーテーション", Assert.Single(msgs))
            Assert.Equal("", box.Text)
        End Using
    End Sub
End Class
