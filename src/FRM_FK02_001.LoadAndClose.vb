' Sets up a search dialog whose layout, title and grid columns depend on the mode read from global
' state, and keeps the user's search preferences between sessions. The constructor copies the
' global mode and SQL into fields. It restores the narrowing radio, sort choices and filter
' bitmasks from the program INI file under keys suffixed with that mode, then resets every
' optional control and lets one Select Case branch per mode show what that mode needs. The closing
' handler disposes the dataset and writes the same keys back. Because both ends build keys from
' m_iniFK02Mode, a setting saved for one mode is only restored for that mode. Any error ends in a
' message box and DialogResult.Abort.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_FK02_001

	''' <summary>
	''' Starts as a zero-length array (upper bound -1), so it can be measured or looped over without
	''' a null check.
	''' </summary>
	Private m_kensakuKana() As String = New String(-1) {}
	''' <summary>
	''' Created with the form and disposed in FormClosing.
	''' </summary>
	Private m_ds As DataSet = New DataSet()

	'-------------------------------------------------------------------------------
	'　機  能：コンストラクタ
	'　引  数：なし
	'　戻り値：[型] ; [ 意味 ] ;
	'-------------------------------------------------------------------------------
	Public Sub New()

		InitializeComponent()

		' strMsg also serves as the error flag: the Finally block shows it and aborts the dialog
		' whenever it is non-empty.
		Dim strMsg As String = ""
		Dim strValue As String = ""

		Try
			' Captured first because the INI keys here and in FormClosing are built from
			' m_iniFK02Mode, and the globals are put back from these copies further down.
			m_iniFK02Mode = genmFK02_Mode
			m_iniSql = gstrFK02_Sql

			' The grid starts empty; no rows exist until a search fills it.
			spdMain.ActiveSheet.RowCount = 0

			' Each combo item pairs a display text with an enum value: code order or kana order,
			' ascending or descending, contains or begins with. Index 0 is the default until a
			' saved value overrides it.
			With cboSortKey
				.Items.Clear()
				.AddList("コード順", enmSort.Cd)
				.AddList("カナ順", enmSort.Km)
				.SelectedIndex = 0
			End With

			With cboSortType
				.Items.Clear()
				.AddList("昇順", enmSortType.Asc)
				.AddList("降順", enmSortType.Desc)
				.SelectedIndex = 0
			End With

			With cboBasyo
				.Items.Clear()
				.AddList("含む", enmBasyo.Fukumu)
				.AddList("始まる", enmBasyo.Hajimaru)
				.SelectedIndex = 0
			End With

			radBassuiNm.Checked = True
			' The value is stored as 0, 1 or 2 by FormClosing. With Option Strict Off, the string
			' is compared with the integer cases through late conversion. For example, a stored
			' "1" selects the kana radio, and "2" or any other value falls to the name radio.
			If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Bassui_" & m_iniFK02Mode, strValue) = 0 And strValue <> "" Then
				Select Case strValue
					Case 0
						radBassuiCd.Checked = True
					Case 1
						radBassuiKm.Checked = True
					Case Else
						radBassuiNm.Checked = True
				End Select
			End If

			If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Sort_" & m_iniFK02Mode, strValue) = 0 And strValue <> "" Then
				' Restored by raw index, so the item order above must match what was saved at
				' close.
				cboSortKey.SelectedIndex = CInt(strValue)
			End If

			If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SortType_" & m_iniFK02Mode, strValue) = 0 And strValue <> "" Then
				cboSortType.SelectedIndex = CInt(strValue)
			End If

			' The match position is always reset to "contains" because it is never saved. It only
			' becomes "begins with" below, when a mode passes in a leading code.
			cboBasyo.SelectedIndex = 0

			lblHinTaisyo.Visible = False
			pnlHinTaisyo.Visible = False
			' The bitmask comes from the close handler: 1 for the first box, 2 for the second and
			' 4 for the third. A stored "5" means the first and third boxes were checked. Blank or
			' "0" leaves the field at 0.
			m_init_KOUSEI_FL_CheckOn = 0
			Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KouseiParam_" & m_iniFK02Mode, strValue)
			If strValue.Trim <> "" AndAlso strValue <> "0" Then
				m_init_KOUSEI_FL_CheckOn = CInt(strValue)
			End If

			lblSyokeihiTitle.Visible = False
			pnlSyokeihi.Visible = False
			' Same scheme with two bits: 1 for the off box and 2 for the on box. A stored "0"
			' means both were checked.
			m_init_SYOKEIHI_FL_CheckOn = 0
			Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SyokeihiParam_" & m_iniFK02Mode, strValue)
			If strValue.Trim <> "" AndAlso strValue <> "0" Then
				m_init_SYOKEIHI_FL_CheckOn = CInt(strValue)
			End If

			lblGaikoku.Visible = False
			pnlGaikoku.Visible = False
			' Same scheme for the foreign filter: 1 for the No box and 2 for the Yes box.
			m_init_GAIKOKU_FL_CheckOn = 0
			Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GaikokuParam_" & m_iniFK02Mode, strValue)
			If strValue.Trim <> "" AndAlso strValue <> "0" Then
				m_init_GAIKOKU_FL_CheckOn = CInt(strValue)
			End If

			lblSrsrchTop.Text = ""

			' A non-zero result leaves the constructor before any mode setup. strMsg is still
			' empty then, so Finally shows no message and does not abort.
			If SetSpdDefine() <> 0 Then
				Exit Sub
			End If

			' The business-unit combo starts with one blank entry. Modes that do not fill it keep
			' only that entry.
			cboJigyou.Items.Clear()
			cboJigyou.Items.Add("")

			' The narrowing-code box is reset and its side buttons removed. Only the Nounyu,
			' Chokuso and Hin branches make it visible again and choose which master it checks
			' against.
			lblBassui1.Text = ""
			txtBassui1_Cd.orgNeedKeyDownSansyo = False
			txtBassui1_Cd.Text = ""
			lblBassui1_Rm.Text = ""
			txtBassui1_Cd.SideButtons.Clear()

			' The six product-category code and name pairs are hidden and cleared. Only the Hin
			' branch shows them.
			lblHinBnr.Visible = False
			txtHinBnrCd1.Visible = False
			lblHinBnrNm1.Visible = False
			txtHinBnrCd1.Text = ""
			lblHinBnrNm1.Text = ""
			txtHinBnrCd2.Visible = False
			lblHinBnrNm2.Visible = False
			txtHinBnrCd2.Text = ""
			lblHinBnrNm2.Text = ""
			txtHinBnrCd3.Visible = False
			lblHinBnrNm3.Visible = False
			txtHinBnrCd3.Text = ""
			lblHinBnrNm3.Text = ""
			txtHinBnrCd4.Visible = False
			lblHinBnrNm4.Visible = False
			txtHinBnrCd4.Text = ""
			lblHinBnrNm4.Text = ""
			txtHinBnrCd5.Visible = False
			lblHinBnrNm5.Visible = False
			txtHinBnrCd5.Text = ""
			lblHinBnrNm5.Text = ""
			txtHinBnrCd6.Visible = False
			lblHinBnrNm6.Visible = False
			txtHinBnrCd6.Text = ""
			lblHinBnrNm6.Text = ""

			lblTitleTuka.Visible = False
			lblTuka.Visible = False
			lblZaikoYou.Visible = False

			' Every quick-filter button group starts hidden. Most branches then show the first
			' group, while Tekiyou, Koza and Toksk_2 leave all of them hidden.
			btnKanaHenko.Visible = False
			ChangeVisible_btnAa(False)
			ChangeVisible_btnAlpha(False)
			ChangeVisible_btnNum(False)

			' Writes the captured values back to the globals, so the Select Case below and later
			' code see the mode and SQL that were in force on entry.
			genmFK02_Mode = m_iniFK02Mode
			gstrFK02_Sql = m_iniSql

			' Each branch sets the window title, prepares its filters and ends with its own
			' SetCol* column setup. Toksk_2 matches but does nothing, so that mode keeps the
			' default title and grid definition.
			Select Case genmFK02_Mode
				Case FK02Mode.Toksk
					Me.Text = "得意先参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Toksk.JIGYOU_CD <> "" Then
						' A preset business-unit code selects the matching entry; otherwise the
						' blank first entry is chosen. The Sirsk and Sihsk branches have no Else,
						' so there the selection stays as FK04_SetCombo_Jigyou left it.
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Toksk.JIGYOU_CD, True, -1, 0)
					Else
						cboJigyou.SelectedIndex = 0
					End If
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					' When foreign use is Nasi, the panel stays hidden and both boxes are checked,
					' so no foreign/domestic narrowing applies and the close handler saves "0".
					If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
						lblGaikoku.Visible = False
						pnlGaikoku.Visible = False
						chkGaikoku_No.Checked = True
						chkGaikoku_Yes.Checked = True
					Else
						InitGaikokuChk(gusrFK02_Toksk.GAIKOKU_FL_CheckOn, gusrFK02_Toksk.GAIKOKU_FL_LockOn)
					End If
					' A preset leading code switches the search to code, sets "begins with" and
					' fills the search text. This branch and Seqsk read the same preset.
					If gusrFK02_TokskCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_TokskCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColToksk()

				Case FK02Mode.Seqsk
					Me.Text = "請求先参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Seqsk.JIGYOU_CD <> "" Then
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Seqsk.JIGYOU_CD, True, -1, 0)
					Else
						cboJigyou.SelectedIndex = 0
					End If
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
						lblGaikoku.Visible = False
						pnlGaikoku.Visible = False
						chkGaikoku_No.Checked = True
						chkGaikoku_Yes.Checked = True
					Else
						InitGaikokuChk(gusrFK02_Seqsk.GAIKOKU_FL_CheckOn, gusrFK02_Seqsk.GAIKOKU_FL_LockOn)
					End If
					' Seqsk reuses the Toksk leading-code preset, as Sihsk below reuses the Sirsk
					' one.
					If gusrFK02_TokskCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_TokskCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColSeqsk()

				Case FK02Mode.Sirsk
					Me.Text = "仕入先参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Sirsk.JIGYOU_CD <> "" Then
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Sirsk.JIGYOU_CD, True, -1, 0)
					End If
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
						lblGaikoku.Visible = False
						pnlGaikoku.Visible = False
						chkGaikoku_No.Checked = True
						chkGaikoku_Yes.Checked = True
					Else
						InitGaikokuChk(gusrFK02_Sirsk.GAIKOKU_FL_CheckOn, gusrFK02_Sirsk.GAIKOKU_FL_LockOn)
					End If
					If gusrFK02_SirskCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_SirskCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColSirsk()

				Case FK02Mode.Sihsk
					Me.Text = "支払先参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Sihsk.JIGYOU_CD <> "" Then
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Sihsk.JIGYOU_CD, True, -1, 0)
					End If
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
						lblGaikoku.Visible = False
						pnlGaikoku.Visible = False
						chkGaikoku_No.Checked = True
						chkGaikoku_Yes.Checked = True
					Else
						InitGaikokuChk(gusrFK02_Sihsk.GAIKOKU_FL_CheckOn, gusrFK02_Sihsk.GAIKOKU_FL_LockOn)
					End If
					If gusrFK02_SirskCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_SirskCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColSihsk()

				Case FK02Mode.Nounyu
					Me.Text = "納入先参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Nounyu.JIGYOU_CD <> "" Then
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Nounyu.JIGYOU_CD, True, -1, 0)
					Else
						cboJigyou.SelectedIndex = 0
					End If
					lblBassui1.Visible = True
					txtBassui1_Cd.Visible = True
					lblBassui1_Rm.Visible = True
					lblBassui1.Text = "得意先"
					' For delivery destinations, the narrowing box is bound to the customer
					' master. A preset customer code is entered and passed through CdCheck right
					' away.
					txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
					If gusrFK02_Nounyu.TOKSK_CD <> "" Then
						txtBassui1_Cd.Text = gusrFK02_Nounyu.TOKSK_CD
						txtBassui1_Cd.CdCheck()
					End If
					If gusrFK02_NounyuCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_NounyuCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColNounyu()

				Case FK02Mode.Chokuso
					Me.Text = "直送先参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Chokuso.JIGYOU_CD <> "" Then
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Chokuso.JIGYOU_CD, True, -1, 0)
					Else
						cboJigyou.SelectedIndex = 0
					End If
					lblBassui1.Visible = True
					txtBassui1_Cd.Visible = True
					lblBassui1_Rm.Visible = True
					lblBassui1.Text = "仕入先"
					' For direct-shipping destinations, the narrowing box is bound to the supplier
					' master instead.
					txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
					If gusrFK02_Chokuso.SIRSK_CD <> "" Then
						txtBassui1_Cd.Text = gusrFK02_Chokuso.SIRSK_CD
						txtBassui1_Cd.CdCheck()
					End If
					If gusrFK02_ChokusoCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_ChokusoCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColChokuso()

				Case FK02Mode.Unsou
					Me.Text = "運送会社参照"
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					ChangeVisible_btnAa(True)
					SetColUnsou()

				Case FK02Mode.Soufu
					Me.Text = "送付元参照"
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					ChangeVisible_btnAa(True)
					SetColSoufu()

				Case FK02Mode.Hin
					Me.Text = "商品参照"
					FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
					If gusrFK02_Hin.JIGYOU_CD <> "" Then
						FK04_GetComboSelectIndex(cboJigyou, gusrFK02_Hin.JIGYOU_CD, True, -1, 0)
					Else
						cboJigyou.SelectedIndex = 0
					End If
					' The customer preset takes priority: the supplier preset is used only when no
					' customer code is given, and with neither preset the narrowing field stays
					' hidden.
					If gusrFK02_Hin.TOKSK_CD <> "" Then
						txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
						lblBassui1.Visible = True
						txtBassui1_Cd.Visible = True
						lblBassui1_Rm.Visible = True
						lblBassui1.Text = "得意先"
						txtBassui1_Cd.Text = gusrFK02_Hin.TOKSK_CD
						txtBassui1_Cd.CdCheck()
					ElseIf gusrFK02_Hin.SIRSK_CD <> "" Then
						txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
						lblBassui1.Visible = True
						txtBassui1_Cd.Visible = True
						lblBassui1_Rm.Visible = True
						lblBassui1.Text = "仕入先"
						txtBassui1_Cd.Text = gusrFK02_Hin.SIRSK_CD
						txtBassui1_Cd.CdCheck()
					Else
						lblBassui1.Visible = False
						txtBassui1_Cd.Visible = False
						lblBassui1_Rm.Visible = False
					End If
					lblHinBnr.Visible = True
					txtHinBnrCd1.Visible = True
					lblHinBnrNm1.Visible = True
					txtHinBnrCd2.Visible = True
					lblHinBnrNm2.Visible = True
					txtHinBnrCd3.Visible = True
					lblHinBnrNm3.Visible = True
					txtHinBnrCd4.Visible = True
					lblHinBnrNm4.Visible = True
					txtHinBnrCd5.Visible = True
					lblHinBnrNm5.Visible = True
					txtHinBnrCd6.Visible = True
					lblHinBnrNm6.Visible = True
					' The currency label appears only when foreign use is enabled and a currency
					' code is preset. In every other case it stays hidden from the reset above.
					If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
						lblTitleTuka.Visible = False
						lblTuka.Visible = False
						lblTuka.Text = ""
					ElseIf gusrFK02_Hin.TUKA_CD <> "" Then
						lblTitleTuka.Visible = True
						lblTuka.Visible = True
						lblTuka.Text = gusrFK02_Hin.TUKA_CD
					End If
					' Only ZAIKO_YOUHI = 1 shows the stock label.
					If gusrFK02_Hin.ZAIKO_YOUHI = 1 Then
						lblZaikoYou.Visible = True
					End If
					' The panel is hidden explicitly before both Init*Chk calls receive the
					' caller's check and lock flags for each filter.
					lblSyokeihiTitle.Visible = False
					pnlSyokeihi.Visible = False
					InitKouseiChk(gusrFK02_Hin.KOSEI_FL_CheckOn, gusrFK02_Hin.KOSEI_FL_LockOn)
					InitSyokeihiChk(gusrFK02_Hin.SYOKEIHI_FL_CheckOn, gusrFK02_Hin.SYOKEIHI_FL_LockOn)
					If gusrFK02_HinCdTop <> "" Then
						radBassuiCd.Checked = True
						cboBasyo.SelectedIndex = 1
						txtAimai.Text = gusrFK02_HinCdTop
					End If
					ChangeVisible_btnAa(True)
					SetColHin()

				Case FK02Mode.Tekiyou
					Me.Text = "摘要参照"
					' Tekiyou, Koza and Busyo have no business-unit filter, so the label and combo
					' are hidden.
					lblJigyou.Visible = False
					cboJigyou.Visible = False
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					SetColTekiyou()

				Case FK02Mode.Koza
					Me.Text = "口座参照"
					lblJigyou.Visible = False
					cboJigyou.Visible = False
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					SetColKoza()

				Case FK02Mode.Busyo
					Me.Text = "部署参照"
					lblJigyou.Visible = False
					cboJigyou.Visible = False
					lblBassui1.Visible = False
					txtBassui1_Cd.Visible = False
					lblBassui1_Rm.Visible = False
					ChangeVisible_btnAa(True)
					SetColBusyo()

				Case FK02Mode.Toksk_2

			End Select

			' Places the form at the right and top position.
			COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)

			Me.ActiveControl = txtAimai
			' Focus goes to the search text, and OK starts disabled.
			btnOk.Enabled = False

		Catch ex As Exception
			' Frame 0 of a new StackTrace is this constructor. The message therefore joins the
			' exception text with the declaring type name and the method name.
			Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
			strMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString & vbCrLf & stFrame.GetMethod().Name
		Finally
			'エラーメッセージの表示
			If strMsg <> "" Then
				' Any non-empty strMsg, from a caught exception or left by a called routine,
				' produces an exclamation box and DialogResult.Abort.
				MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Me.DialogResult = System.Windows.Forms.DialogResult.Abort
			End If
		End Try

	End Sub

	'-------------------------------------------------------------------------------
	'　機  能：フォーム初期処理
	'　引  数：I/ｵﾌﾞｼﾞｪｸﾄ { sender    | Object           | イベント発生元 }
	'　　　　　I/ｲﾍﾞﾝﾄ情報 { e         | EventArgs        | なし }
	'　戻り値：[型] ; [ 意味 ] ;
	'-------------------------------------------------------------------------------
	Private Sub FRM_FK02_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

	End Sub

	'-------------------------------------------------------------------------------
	'　機  能：フォームクローズ処理
	'　引  数：I/ｵﾌﾞｼﾞｪｸﾄ { sender    | Object           | イベント発生元 }
	'　　　　　I/ｲﾍﾞﾝﾄ情報 { e         | FormClosingEventArgs | なし }
	'　戻り値：[型] ; [ 意味 ] ;
	'-------------------------------------------------------------------------------
	Private Sub FRM_FK02_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim strMsg As String = ""
		Dim intRet As Integer
		Dim strForm As String = Me.Name
		Dim strKey As String
		Dim strRadBassui As String
		Dim intKouseiParam As Integer
		Dim intSyokeihiParam As Integer
		Dim intGaikokuParam As Integer

		Try

			' The disposal has its own Try with an empty Catch, so a failure here cannot stop the
			' preferences below from being saved.
			If Not m_ds Is Nothing Then
				m_ds.Dispose()
			End If

		Catch ex As Exception
		End Try

		' Encodes the radio as 0 for code, 1 for kana and 2 for name, the values the constructor's
		' Select Case reads back. Under Option Strict Off, the integers are converted to strings
		' on assignment.
		If radBassuiCd.Checked Then
			strRadBassui = 0
		ElseIf radBassuiKm.Checked Then
			strRadBassui = 1
		Else
			strRadBassui = 2
		End If
		strKey = "Bassui_" & m_iniFK02Mode
		intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, strRadBassui)

		strKey = "Sort_" & m_iniFK02Mode
		' Sort key and direction are saved as raw SelectedIndex values and restored by index.
		intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, cboSortKey.SelectedIndex)

		strKey = "SortType_" & m_iniFK02Mode
		intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, cboSortType.SelectedIndex)

		' All three boxes checked is saved as "0", so 7 is never written. Otherwise the checked
		' boxes add 1, 2 and 4; for example, first and third checked gives 5. With no box checked
		' the sum is also 0, so on reload it looks the same as all checked.
		If chkKousei_Nasi.Checked And chkKousei_Kansei.Checked And chkKousei_Set.Checked Then
			strKey = "KouseiParam_" & m_iniFK02Mode
			intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, "0")
		Else
			intKouseiParam = 0
			If chkKousei_Nasi.Checked Then intKouseiParam += 1
			If chkKousei_Kansei.Checked Then intKouseiParam += 2
			If chkKousei_Set.Checked Then intKouseiParam += 4
			strKey = "KouseiParam_" & m_iniFK02Mode
			intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, intKouseiParam)
		End If

		' Both boxes checked saves "0"; otherwise off adds 1 and on adds 2, so only the on box
		' gives 2.
		If chkSyokeihiOff.Checked And chkSyokeihiOn.Checked Then
			strKey = "SyokeihiParam_" & m_iniFK02Mode
			intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, "0")
		Else
			intSyokeihiParam = 0
			If chkSyokeihiOff.Checked Then intSyokeihiParam += 1
			If chkSyokeihiOn.Checked Then intSyokeihiParam += 2
			strKey = "SyokeihiParam_" & m_iniFK02Mode
			intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, intSyokeihiParam)
		End If

		' Both boxes checked saves "0". This is always the case in modes where foreign use is
		' Nasi, because the constructor checks both boxes there.
		If chkGaikoku_No.Checked And chkGaikoku_Yes.Checked Then
			strKey = "GaikokuParam_" & m_iniFK02Mode
			intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, "0")
		Else
			intGaikokuParam = 0
			If chkGaikoku_No.Checked Then intGaikokuParam += 1
			If chkGaikoku_Yes.Checked Then intGaikokuParam += 2
			strKey = "GaikokuParam_" & m_iniFK02Mode
			intRet = Com05_IniSet(gstrMyPgIniFullPath, strForm, strKey, intGaikokuParam)
		End If
	End Sub

End Class
