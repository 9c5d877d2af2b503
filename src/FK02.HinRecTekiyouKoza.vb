' Converts master-table rows into in-memory records and looks up the journal description (摘要) and
' bank account (口座) masters for the current company. SetHinRec copies one item row into a
' gtypHin_Rec field by field. Both search functions follow the same path: they build a SQL filter
' from the trimmed code and FK01.gstrKaiCd. They then either open the FRM_FK02_001 dialog, handing
' over mode, SQL and a selection flag through FK02 module variables, or read the matching row
' straight into gusrFK02_Tekiyou or gusrFK02_Koza. They return 0 on success, 100 when the dialog
' closes without a pick, 15 when the adapter reports Inv, and -255 after a message box otherwise.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Partial Public Module FK02

	'=========================================================================================
	'　モジュール定数定義
	'=========================================================================================

	' 品検索区分(変数)


	'=========================================================================================
	'　モジュール変数定義
	'=========================================================================================

	' [汎用SQL文字列]

	''摘要レコード

	''口座レコード

#Region "品検索"
	''' <summary>
	''' 品
	''' </summary>
	''' <param name="PI_dtRow">品データ行</param>
	''' <param name="PO_HinRec">品レコード</param>
	Public Sub SetHinRec(ByRef PI_dtRow As DataRow, ByRef PO_HinRec As gtypHin_Rec)

		' Clears the record first, so fields this method does not assign keep their initialized
		' values rather than values from an earlier item.
		PO_HinRec.Initialize()
		' Every column is read without a DBNull check, so each must be non-null: CStr, CInt and
		' CDec throw InvalidCastException on DBNull.Value, and SetHinRec has no handler, so the
		' error reaches the caller.
		PO_HinRec.HIN_CD = CStr(PI_dtRow("HIN_CD")).Trim
		PO_HinRec.HIN_KM = CStr(PI_dtRow("HIN_KM")).Trim
		PO_HinRec.HIN_NM = CStr(PI_dtRow("HIN_NM")).Trim
		PO_HinRec.HIN_RM = CStr(PI_dtRow("HIN_RM")).Trim
		PO_HinRec.HIN_NM2 = CStr(PI_dtRow("HIN_NM2")).Trim
		PO_HinRec.MEKAHIN = CStr(PI_dtRow("MEKAHIN")).Trim
		PO_HinRec.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim
		PO_HinRec.JAN_Cd = CStr(PI_dtRow("JAN_CD")).Trim
		PO_HinRec.SOUKO_CD = CStr(PI_dtRow("SOUKO_CD")).Trim
		PO_HinRec.HIN_BNR_CD1 = CStr(PI_dtRow("HIN_BNR_CD1")).Trim
		PO_HinRec.HIN_BNR_CD2 = CStr(PI_dtRow("HIN_BNR_CD2")).Trim
		PO_HinRec.HIN_BNR_CD3 = CStr(PI_dtRow("HIN_BNR_CD3")).Trim
		PO_HinRec.HIN_BNR_CD4 = CStr(PI_dtRow("HIN_BNR_CD4")).Trim
		PO_HinRec.HIN_BNR_CD5 = CStr(PI_dtRow("HIN_BNR_CD5")).Trim
		PO_HinRec.HIN_BNR_CD6 = CStr(PI_dtRow("HIN_BNR_CD6")).Trim
		PO_HinRec.TUKA_CD = CStr(PI_dtRow("TUKA_CD")).Trim
		' Flag columns are converted with CInt, so a stored value that cannot convert to Integer
		' raises an error here.
		PO_HinRec.SYOKEIHI_FL = CInt(PI_dtRow("SYOKEIHI_FL"))
		PO_HinRec.BUGYO_KARI_KMK = CStr(PI_dtRow("BUGYO_KARI_KMK")).Trim
		PO_HinRec.BUGYO_KARI_HJO_FL = CInt(PI_dtRow("BUGYO_KARI_HJO_FL"))
		PO_HinRec.BUGYO_KARI_HJO = CStr(PI_dtRow("BUGYO_KARI_HJO")).Trim
		PO_HinRec.YAYOI_KARI_KMK = CStr(PI_dtRow("YAYOI_KARI_KMK")).Trim
		PO_HinRec.YAYOI_KARI_HJO_FL = CInt(PI_dtRow("YAYOI_KARI_HJO_FL"))
		PO_HinRec.YAYOI_KARI_HJO = CStr(PI_dtRow("YAYOI_KARI_HJO")).Trim
		PO_HinRec.ZAIKO_YOUHI = CInt(PI_dtRow("ZAIKO_YOUHI"))
		PO_HinRec.KAKERITU_YOUHI = CInt(PI_dtRow("KAKERITU_YOUHI"))
		PO_HinRec.HIN_SYU_CD_HTU = CStr(PI_dtRow("HIN_SYU_CD_HTU")).Trim
		PO_HinRec.HIN_SYU_CD_SIR = CStr(PI_dtRow("HIN_SYU_CD_SIR")).Trim
		PO_HinRec.HIN_SYU_CD_JYU = CStr(PI_dtRow("HIN_SYU_CD_JYU")).Trim
		PO_HinRec.HIN_SYU_CD_URI = CStr(PI_dtRow("HIN_SYU_CD_URI")).Trim
		PO_HinRec.HIN_SYU_CD_NSK = CStr(PI_dtRow("HIN_SYU_CD_NSK")).Trim
		PO_HinRec.HIN_SYU_CD_PRD = CStr(PI_dtRow("HIN_SYU_CD_PRD")).Trim
		PO_HinRec.HIN_SYU_CD_AZK = CStr(PI_dtRow("HIN_SYU_CD_AZK")).Trim
		' The integer column is cast straight to the enum, and no check is made that the stored
		' value is a defined member.
		PO_HinRec.KOUSEI_FL = CType(PI_dtRow("KOUSEI_FL"), FKDef.genmKouseiFl)
		PO_HinRec.HIN_KBN1 = CStr(PI_dtRow("HIN_KBN1")).Trim
		PO_HinRec.HIN_KBN2 = CStr(PI_dtRow("HIN_KBN2")).Trim
		PO_HinRec.HIN_KBN3 = CStr(PI_dtRow("HIN_KBN3")).Trim
		PO_HinRec.HIN_KBN4 = CStr(PI_dtRow("HIN_KBN4")).Trim
		PO_HinRec.HIN_KBN5 = CStr(PI_dtRow("HIN_KBN5")).Trim
		PO_HinRec.KAZEI_URICD = CStr(PI_dtRow("KAZEI_URICD")).Trim
		PO_HinRec.KAZEI_SIRCD = CStr(PI_dtRow("KAZEI_SIRCD")).Trim
		PO_HinRec.TANA_HOU = CType(PI_dtRow("TANA_HOU"), FKDef.genmTanaHou)
		PO_HinRec.GENKA_HOU = CType(PI_dtRow("GENKA_HOU"), FKDef.genmGenkaHou)
		PO_HinRec.YOTEI_SUR_YOUHI = CType(PI_dtRow("YOTEI_SUR_YOUHI"), FKDef.genmYoteiSurYouhi)
		PO_HinRec.YOTEI_SUR = CDec(PI_dtRow("YOTEI_SUR"))
		PO_HinRec.HGEN_TNK_NUKI = CDec(PI_dtRow("HGEN_TNK_NUKI"))
		PO_HinRec.HGEN_CASE_TNK_NUKI = CDec(PI_dtRow("HGEN_CASE_TNK_NUKI"))
		PO_HinRec.HSIR_TNK_NUKI = CDec(PI_dtRow("HSIR_TNK_NUKI"))
		PO_HinRec.HSIR_TNK_KOMI = CDec(PI_dtRow("HSIR_TNK_KOMI"))
		PO_HinRec.HSIR_CASE_TNK_NUKI = CDec(PI_dtRow("HSIR_CASE_TNK_NUKI"))
		PO_HinRec.HSIR_CASE_TNK_KOMI = CDec(PI_dtRow("HSIR_CASE_TNK_KOMI"))
		PO_HinRec.HURI_TNK_NUKI = CDec(PI_dtRow("HURI_TNK_NUKI"))
		PO_HinRec.HURI_TNK_KOMI = CDec(PI_dtRow("HURI_TNK_KOMI"))
		PO_HinRec.HURI_CASE_TNK_NUKI = CDec(PI_dtRow("HURI_CASE_TNK_NUKI"))
		PO_HinRec.HURI_CASE_TNK_KOMI = CDec(PI_dtRow("HURI_CASE_TNK_KOMI"))
		PO_HinRec.URI_TNK1_NUKI = CDec(PI_dtRow("URI_TNK1_NUKI"))
		PO_HinRec.URI_TNK1_KOMI = CDec(PI_dtRow("URI_TNK1_KOMI"))
		PO_HinRec.URI_TNK2_NUKI = CDec(PI_dtRow("URI_TNK2_NUKI"))
		PO_HinRec.URI_TNK2_KOMI = CDec(PI_dtRow("URI_TNK2_KOMI"))
		PO_HinRec.URI_TNK3_NUKI = CDec(PI_dtRow("URI_TNK3_NUKI"))
		PO_HinRec.URI_TNK3_KOMI = CDec(PI_dtRow("URI_TNK3_KOMI"))
		PO_HinRec.URI_TNK4_NUKI = CDec(PI_dtRow("URI_TNK4_NUKI"))
		PO_HinRec.URI_TNK4_KOMI = CDec(PI_dtRow("URI_TNK4_KOMI"))
		PO_HinRec.TANI_NM = CStr(PI_dtRow("TANI_NM")).Trim
		PO_HinRec.TOKSK_CD = CStr(PI_dtRow("TOKSK_CD")).Trim
		PO_HinRec.TOKSK_RM = CStr(PI_dtRow("TOKSK_RM")).Trim
		PO_HinRec.SIRSK_CD = CStr(PI_dtRow("SIRSK_CD")).Trim
		PO_HinRec.SIRSK_RM = CStr(PI_dtRow("SIRSK_RM")).Trim
		PO_HinRec.HATU_LOTTO = CDec(PI_dtRow("HATU_LOTTO"))
		PO_HinRec.LEAD_TIME = CInt(PI_dtRow("LEAD_TIME"))
		PO_HinRec.TANKA_FL = CInt(PI_dtRow("TANKA_FL"))
		PO_HinRec.HIRI_SUR = CDec(PI_dtRow("HIRI_SUR"))
		PO_HinRec.TANI_JUR = CDec(PI_dtRow("TANI_JUR"))
		PO_HinRec.JUR_TANI_NM = CStr(PI_dtRow("JUR_TANI_NM")).Trim
		PO_HinRec.KNG_HSU_FL = CInt(PI_dtRow("KNG_HSU_FL"))
		PO_HinRec.SIYO_KBN = CInt(PI_dtRow("SIYO_KBN"))
		PO_HinRec.HINDO = CInt(PI_dtRow("HINDO"))
		PO_HinRec.M50_SOUKO_RM = CStr(PI_dtRow("M50_SOUKO_RM")).Trim
		PO_HinRec.M50_JIGYOU_CD = CStr(PI_dtRow("M50_JIGYOU_CD")).Trim
		PO_HinRec.M09_HIN_NM = CStr(PI_dtRow("M09_HIN_NM")).Trim
		PO_HinRec.M09_HIN_NM2 = CStr(PI_dtRow("M09_HIN_NM2")).Trim
		PO_HinRec.M10_HIN_NM = CStr(PI_dtRow("M10_HIN_NM")).Trim
		PO_HinRec.M10_HIN_NM2 = CStr(PI_dtRow("M10_HIN_NM2")).Trim
	End Sub

#End Region

#Region "摘要検索"
	''' <summary>
	''' Returns 0 when a code is found or picked, 100 when the dialog is closed without a pick, 15
	''' when the adapter returns Inv, and -255 for other failures, which also show a message box.
	''' </summary>
	Public Function FK02_Search_Tekiyou(ByVal PI_TekCd As String, ByVal PI_ShowDisp As Boolean) As Integer
		Dim rtn As Com01Def.Com01Err

		Dim insData	As DataSet = Nothing

		Dim F_FK02_001 As FRM_FK02_001 = Nothing

		' -255 stays the result whenever neither branch reaches an assignment, i.e. on a non-Inv
		' adapter error or any exception.
		Dim RtnCode As Integer = -255
		Dim ErrMsg As String = ""

		Dim strSql As String

		Try
			' 検索条件文字列を編集
			PI_TekCd = Trim(PI_TekCd)

			'---------------------------------------------------------------------------------------
			'　初期化処理
			'---------------------------------------------------------------------------------------
			' 摘要レコードを初期化
			gusrFK02_Tekiyou.Initialize()

			'---------------------------------------------------------------------------------------
			'　検索処理
			'---------------------------------------------------------------------------------------
			'' 摘要マスタを検索するSQL文を作成

			strSql = ""
			' In display mode the statement is built without the SELECT keyword and without the
			' code filter. For example, company K1 gives " TY.TEKI_CD, TY.TEKI_NM1, TY.TEKI_NM2
			' FROM M08_TEKIYOU AS TY WHERE TY.KAISYA_CD = 'K1' ", which lists every description of
			' the company.
			If PI_ShowDisp = False Then strSql += "SELECT "
			strSql += " TY.TEKI_CD,"
			strSql += " TY.TEKI_NM1,"
			strSql += " TY.TEKI_NM2 "
			strSql += "FROM"
			strSql += " M08_TEKIYOU AS TY "
			strSql += "WHERE"
			' Single quotes are doubled so a code such as A'1 becomes the literal 'A''1' instead
			' of ending the string early.
			If PI_ShowDisp = False Then strSql += " TY.TEKI_CD = '" & Replace(PI_TekCd, "'", "''") & "' AND"
			strSql += " TY.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			'  表示モードON？
			If PI_ShowDisp = True Then
				' 検索表示画面用パラメータを設定
				FK02.genmFK02_Mode = FK02Mode.Tekiyou
				' The flag is reset before the dialog opens, so a value left over from an earlier
				' search cannot read as a pick.
				gblnFK02_Select = False
				gstrFK02_Sql = strSql

				' 検索表示画面を起動
				F_FK02_001 = New FRM_FK02_001()
				' ShowDialog blocks until the form closes; the result is read only afterwards from
				' gblnFK02_Select.
				F_FK02_001.ShowDialog()

				' 自画面を破棄
				F_FK02_001.Dispose()
				F_FK02_001 = Nothing

				If gblnFK02_Select = True Then
					RtnCode = 0
				Else
					RtnCode = 100
				End If

				'  表示モードOFF？
			Else
				' 摘要マスタ読込
				insData = New DataSet
				' The DataSet is filled by the shared connection FK01.gcnnMain; any nonzero result
				' leaves the output record as initialized above.
				rtn = FK01.gcnnMain.ExecuteAdapter(strSql, insData, "")
				If rtn <> 0 Then
					' Inv gives code 15 silently; every other error keeps -255 and sets a message,
					' which the Finally block shows.
					If rtn = Com01Def.Com01Err.Inv Then
						RtnCode = 15
					Else
						ErrMsg = "摘要マスタの読み込みに失敗しました。"
					End If
					' Exit Try skips the row copy and jumps to Finally, so cleanup and the message
					' box still run.
					Exit Try

				End If

				' 読込結果を出力パラメータに設定
				With gusrFK02_Tekiyou
					' Only the first row is read; with an empty table, Rows(0) throws, the Catch
					' block builds a message, and the result stays -255.
					.TEKI_CD = CStr(insData.Tables(0).Rows(0).Item("TEKI_CD")).Trim
					.TEKI_NM1 = CStr(insData.Tables(0).Rows(0).Item("TEKI_NM1")).Trim
					.TEKI_NM2 = CStr(insData.Tables(0).Rows(0).Item("TEKI_NM2")).Trim
				End With
				' The DataSet is released and the variable cleared here, so the Finally block does
				' not dispose it a second time.
				insData.Dispose()
				insData = Nothing

				RtnCode = 0
			End If

		Catch ex As Exception
			' Frame 0 is this method itself, so the message names the declaring type and
			' FK02_Search_Tekiyou.
			Dim st As StackFrame = (New StackTrace).GetFrame(0)
			ErrMsg = ex.Message & vbCrLf & vbCrLf & _
					 st.GetMethod.ReflectedType.ToString & vbCrLf & _
					 st.GetMethod.Name
		Finally
			'------------------------------------------------------------------------------------------------
			'　後処理
			'------------------------------------------------------------------------------------------------
			Try
				' This covers an exception thrown while the dialog was open, when the normal
				' Dispose above was skipped; errors during cleanup are swallowed.
				If Not F_FK02_001 Is Nothing Then
					F_FK02_001.Dispose()
				End If

			Catch ex As Exception

			End Try
			Try
				If Not insData Is Nothing Then
					insData.Dispose()
				End If
			Catch ex As Exception

			End Try

			' エラーメッセージが設定されている場合、メッセージボックスを表示
			If ErrMsg <> "" Then
				' The message box is shown after cleanup and before returning, so the caller only
				' sees the return code.
				MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

		' 戻り値を返す
		Return RtnCode

	End Function
#End Region

#Region "口座検索"
	''' <summary>
	''' PI_SiyoKbnCond limits the rows by SIYO_KBN: SiyoOn keeps 1, SiyoOff keeps 0, and the default
	''' SiyoAll adds no condition. Return codes match FK02_Search_Tekiyou.
	''' </summary>
	Public Function FK02_Search_Koza(ByVal PI_KozaCd As String, ByVal PI_ShowDisp As Boolean, Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
		Dim rtn As Com01Def.Com01Err

		Dim insData As DataSet = Nothing

		Dim F_FK02_001 As FRM_FK02_001 = Nothing

		Dim RtnCode As Integer = -255
		Dim ErrMsg As String = ""

		Dim strSql As String

		Try
			' 検索条件文字列を編集
			PI_KozaCd = Trim(PI_KozaCd)


			'---------------------------------------------------------------------------------------
			'　初期化処理
			'---------------------------------------------------------------------------------------
			' 口座レコードを初期化
			gusrFK02_Koza.Initialize()

			'---------------------------------------------------------------------------------------
			'　検索処理
			'---------------------------------------------------------------------------------------
			'' 口座マスタを検索するSQL文を作成

			strSql = ""
			' SELECT * returns every M24_KOZA column plus the computed KOZA_SYU_NM. Spacing comes
			' from the fragments, e.g. code "  A01 " with SiyoOn gives "SELECT *, CASE ... FROM
			' M24_KOZA AS KO WHERE KOZA_CD = 'A01' AND SIYO_KBN = 1 AND KAISYA_CD = '...' ".
			If PI_ShowDisp = False Then strSql += "SELECT"
			strSql += " *, "
			' KOZA_SYU 2 gives 当座 and any other value, 1 or an unset 0, gives 普通 (FKDef.genmKozaSyu).
			strSql += " CASE KO.KOZA_SYU WHEN 2 THEN '当座' ELSE '普通' END AS KOZA_SYU_NM "
			strSql += "FROM"
			strSql += " M24_KOZA AS KO "
			strSql += "WHERE"
			' Each optional condition ends in AND, and the company filter always comes last, so
			' the WHERE clause stays well-formed for any mix of mode and SIYO_KBN choice.
			If PI_ShowDisp = False Then strSql += " KOZA_CD = '" & Replace(PI_KozaCd, "'", "''") & "' AND"
			' The SIYO_KBN filter is added in both modes, so the dialog list and the direct lookup
			' apply the same condition.
			If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
				strSql += " SIYO_KBN = 1 AND"
			ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
				strSql += " SIYO_KBN = 0 AND"
			End If
			strSql += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

			'  表示モードON？
			If PI_ShowDisp = True Then
				' 検索表示画面用パラメータを設定
				FK02.genmFK02_Mode = FK02Mode.Koza
				' The mode is set to Koza just before the dialog opens; FRM_FK02_001 is shared
				' with the description search, so these module variables must be set before each
				' ShowDialog.
				gblnFK02_Select = False
				gstrFK02_Sql = strSql

				' 検索表示画面を起動
				F_FK02_001 = New FRM_FK02_001()
				F_FK02_001.ShowDialog()

				' 自画面を破棄
				F_FK02_001.Dispose()
				F_FK02_001 = Nothing

				' Only the flag is inspected here; the chosen account's fields are not copied into
				' gusrFK02_Koza by this method.
				If gblnFK02_Select = True Then
					RtnCode = 0
				Else
					RtnCode = 100
				End If

				'  表示モードOFF？
			Else
				' 口座マスタ読込
				insData = New DataSet
				' A lookup that succeeds but filters the account out with SIYO_KBN returns no row,
				' and it ends in the same Rows(0) exception path as an unknown code.
				rtn = FK01.gcnnMain.ExecuteAdapter(strSql, insData, "")
				If rtn <> 0 Then
					If rtn = Com01Def.Com01Err.Inv Then
						RtnCode = 15
					Else
						ErrMsg = "口座マスタの読み込みに失敗しました。"
					End If
					Exit Try

				End If

				' 読込結果を出力パラメータに設定
				With gusrFK02_Koza
					' Apart from KOZA_SYU, every field is converted with CStr and trimmed, so a
					' NULL in any of these columns raises an error caught below.
					.KOZA_CD = CStr(insData.Tables(0).Rows(0).Item("KOZA_CD")).Trim
					.BANK_CD = CStr(insData.Tables(0).Rows(0).Item("BANK_CD")).Trim
					.SITEN_CD = CStr(insData.Tables(0).Rows(0).Item("SITEN_CD")).Trim
					' The CASE expression names the type from the same KOZA_SYU column, so
					' KOZA_SYU_NM stays consistent with this enum value.
					.KOZA_SYU = CType(insData.Tables(0).Rows(0).Item("KOZA_SYU"), FKDef.genmKozaSyu)
					.KOZA_SYU_NM = CStr(insData.Tables(0).Rows(0).Item("KOZA_SYU_NM")).Trim
					.KOZA_NO = CStr(insData.Tables(0).Rows(0).Item("KOZA_NO")).Trim
					.KOZA_NM = CStr(insData.Tables(0).Rows(0).Item("KOZA_NM")).Trim
					.BANK_KM = CStr(insData.Tables(0).Rows(0).Item("BANK_KM")).Trim
					.SITEN_KM = CStr(insData.Tables(0).Rows(0).Item("SITEN_KM")).Trim
					.KANAMEIGI = CStr(insData.Tables(0).Rows(0).Item("KANAMEIGI")).Trim
					.YAYOI_HJO = CStr(insData.Tables(0).Rows(0).Item("YAYOI_HJO")).Trim
					.BUGYO_HJO = CStr(insData.Tables(0).Rows(0).Item("BUGYO_HJO")).Trim
					.DAIJIN_HJO = CStr(insData.Tables(0).Rows(0).Item("DAIJIN_HJO")).Trim
				End With
				' Releases the DataSet early and sets it to Nothing, so the null check in Finally
				' skips a second Dispose.
				insData.Dispose()
				insData = Nothing

				RtnCode = 0
			End If

		Catch ex As Exception
			' Builds the same message layout as the description search, naming FK02_Search_Koza
			' through the current stack frame.
			Dim st As StackFrame = (New StackTrace).GetFrame(0)
			ErrMsg = ex.Message & vbCrLf & vbCrLf & _
					 st.GetMethod.ReflectedType.ToString & vbCrLf & _
					 st.GetMethod.Name
		Finally
			'------------------------------------------------------------------------------------------------
			'　後処理
			'------------------------------------------------------------------------------------------------
			Try
				If Not F_FK02_001 Is Nothing Then
					F_FK02_001.Dispose()
				End If

			Catch ex As Exception

			End Try
			Try
				If Not insData Is Nothing Then
					insData.Dispose()
				End If
			Catch ex As Exception

			End Try

			' エラーメッセージが設定されている場合、メッセージボックスを表示
			If ErrMsg <> "" Then
				' The dialog is disposed in the Try block and the variable cleared, so only an
				' exception path reaches the Dispose above before this message.
				MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

		' 戻り値を返す
		Return RtnCode

	End Function
#End Region
End Module
