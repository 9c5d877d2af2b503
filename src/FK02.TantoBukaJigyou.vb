' Looks up a staff, department or office master record for the current company, either directly by
' code or through the modal picker FRM_FK02_002. Each search function builds a SELECT scoped to
' gstrKaiCd. In dialog mode it stores the mode, SQL, initial code and the cancel flag in module
' globals and opens the picker. In direct mode it runs the query through gcnnMain.ExecuteAdapter
' and copies the first row into gusrFK02_Tanto, gusrFK02_Buka or gusrFK02_Jigyou. Callers read the
' result from those shared records; the return value is only a status (0 selected or found, 100
' cancelled, 15, or -255 on any other failure).
Option Strict On
Option Explicit On

Imports System.Math
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors.Fields.Behaviors

Partial Public Module FK02

    ' 共通部品選択画面オープン時のモード
    ' 共通部品選択後のステータス
    ' 描画時に初期選択する項目値
    ' 検索SQL文
    ' 選択された担当者情報
    ' 選択された部課情報
    ' 選択された事業所情報

    ''' <summary>
    ''' Function名 : 担当者選択画面の選択処理
    ''' </summary>
    ''' <param name="PI_TanCd">検索する担当者コード</param>
    ''' <param name="PI_ShowDisp">True=画面表示する</param>
    ''' <param name="PI_SiyoKbnCond">検索する担当者の使用区分(初期値=全て)</param>
    ''' <param name="PI_BukaCd">所属する部課コード(初期値="")</param>
    ''' <param name="PI_JigyouCd">所属する事業所コード(初期値="")</param>
    ''' <returns>0=成功,0以外は失敗</returns>
    Public Function FK02_Search_Tanto(ByVal PI_TanCd As String, _
                                      ByVal PI_ShowDisp As Boolean, _
                                      Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                      Optional ByVal PI_BukaCd As String = "", _
                                      Optional ByVal PI_JigyouCd As String = "") As Integer
        Dim strSQL As String
        Dim dsIchiran As DataSet = Nothing
        Dim frmChild As FRM_FK02_002 = Nothing
        ' rtn is overwritten only on success (0), dialog cancel (100) or the Inv status (15), so
        ' an exception or any other database status returns -255.
        Dim rtn As Integer = -255
        ' A non-empty rtnMsg is the only trigger for the message box in Finally; the Inv path
        ' leaves it empty, so that case returns 15 silently.
        Dim rtnMsg As String = ""

        Try
            ' 文字列前後のｽﾍﾟｰｽ排除
            PI_TanCd = Trim(PI_TanCd)
            ' The trimmed values are also the ones handed to the picker through the globals, so "
            ' B01 " and "B01" behave the same.
            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' 戻り値の初期化
            gusrFK02_Tanto.Initialize()

            ' 担当者の情報を検索するSQL文
            strSQL = ""
            ' The selected column names must match those SetTantoRec reads by name. In direct
            ' mode, dropping one here makes that lookup throw, and the call returns -255.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " TN.TAN_CD, "
            strSQL = strSQL & " TN.TAN_NM, "
            strSQL = strSQL & " TN.TAN_RM, "
            strSQL = strSQL & " TN.BUKA_CD, "
            strSQL = strSQL & " TN.PASS, "
            strSQL = strSQL & " TN.MAIL, "
            strSQL = strSQL & " TN.MAIL_ACCOUNT, "
            strSQL = strSQL & " TN.MAIL_PASS, "
            strSQL = strSQL & " TN.SIYO_KBN, "
            strSQL = strSQL & " TN.MIT_NOT_APPROVAL_FL, "
            strSQL = strSQL & " TN.MIT_NOT_APPROVAL_KIN, "
            strSQL = strSQL & " TN.MIT_FIRST_APPROVAL_FL, "
            strSQL = strSQL & " TN.MIT_FIRST_APPROVAL_KIN, "
            strSQL = strSQL & " TN.MIT_FIRST_APPROVER_MAIN, "
            strSQL = strSQL & " TN.MIT_FIRST_APPROVER_SUB, "
            strSQL = strSQL & " TN.MIT_END_APPROVAL_FL, "
            strSQL = strSQL & " TN.MIT_END_APPROVAL_KIN, "
            strSQL = strSQL & " TN.MIT_END_APPROVER_MAIN, "
            strSQL = strSQL & " TN.MIT_END_APPROVER_SUB, "
            strSQL = strSQL & " TN.JYU_NOT_APPROVAL_FL, "
            strSQL = strSQL & " TN.JYU_NOT_APPROVAL_KIN, "
            strSQL = strSQL & " TN.JYU_FIRST_APPROVAL_FL, "
            strSQL = strSQL & " TN.JYU_FIRST_APPROVAL_KIN, "
            strSQL = strSQL & " TN.JYU_FIRST_APPROVER_MAIN, "
            strSQL = strSQL & " TN.JYU_FIRST_APPROVER_SUB, "
            strSQL = strSQL & " TN.JYU_END_APPROVAL_FL, "
            strSQL = strSQL & " TN.JYU_END_APPROVAL_KIN, "
            strSQL = strSQL & " TN.JYU_END_APPROVER_MAIN, "
            strSQL = strSQL & " TN.JYU_END_APPROVER_SUB, "
            strSQL = strSQL & " TN.URI_NOT_APPROVAL_FL, "
            strSQL = strSQL & " TN.URI_NOT_APPROVAL_KIN, "
            strSQL = strSQL & " TN.URI_FIRST_APPROVAL_FL, "
            strSQL = strSQL & " TN.URI_FIRST_APPROVAL_KIN, "
            strSQL = strSQL & " TN.URI_FIRST_APPROVER_MAIN, "
            strSQL = strSQL & " TN.URI_FIRST_APPROVER_SUB, "
            strSQL = strSQL & " TN.URI_END_APPROVAL_FL, "
            strSQL = strSQL & " TN.URI_END_APPROVAL_KIN, "
            strSQL = strSQL & " TN.URI_END_APPROVER_MAIN, "
            strSQL = strSQL & " TN.URI_END_APPROVER_SUB, "
            strSQL = strSQL & " TN.HTU_NOT_APPROVAL_FL, "
            strSQL = strSQL & " TN.HTU_NOT_APPROVAL_KIN, "
            strSQL = strSQL & " TN.HTU_FIRST_APPROVAL_FL, "
            strSQL = strSQL & " TN.HTU_FIRST_APPROVAL_KIN, "
            strSQL = strSQL & " TN.HTU_FIRST_APPROVER_MAIN, "
            strSQL = strSQL & " TN.HTU_FIRST_APPROVER_SUB, "
            strSQL = strSQL & " TN.HTU_END_APPROVAL_FL, "
            strSQL = strSQL & " TN.HTU_END_APPROVAL_KIN, "
            strSQL = strSQL & " TN.HTU_END_APPROVER_MAIN, "
            strSQL = strSQL & " TN.HTU_END_APPROVER_SUB, "
            strSQL = strSQL & " TN.SIR_NOT_APPROVAL_FL, "
            strSQL = strSQL & " TN.SIR_NOT_APPROVAL_KIN, "
            strSQL = strSQL & " TN.SIR_FIRST_APPROVAL_FL, "
            strSQL = strSQL & " TN.SIR_FIRST_APPROVAL_KIN, "
            strSQL = strSQL & " TN.SIR_FIRST_APPROVER_MAIN, "
            strSQL = strSQL & " TN.SIR_FIRST_APPROVER_SUB, "
            strSQL = strSQL & " TN.SIR_END_APPROVAL_FL, "
            strSQL = strSQL & " TN.SIR_END_APPROVAL_KIN, "
            strSQL = strSQL & " TN.SIR_END_APPROVER_MAIN, "
            strSQL = strSQL & " TN.SIR_END_APPROVER_SUB, "
            ' The department and office columns come from outer joins, so IsNull turns a missing
            ' match into an empty string; SetTantoRec applies CStr to them, and CStr rejects
            ' DBNull.
            strSQL = strSQL & " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
            strSQL = strSQL & " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
            strSQL = strSQL & " IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, "
            strSQL = strSQL & " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M29_TANTO AS TN "
            ' The department is matched on code and company, and the office on the department's
            ' office code and company. A staff row whose department is missing still appears, with
            ' blank department and office fields.
            strSQL = strSQL & " LEFT JOIN M28_BUKA AS BK ON "
            strSQL = strSQL & " BK.BUKA_CD = TN.BUKA_CD AND "
            strSQL = strSQL & " BK.KAISYA_CD = TN.KAISYA_CD "
            strSQL = strSQL & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            strSQL = strSQL & " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
            strSQL = strSQL & " JG.KAISYA_CD = BK.KAISYA_CD "
            ' Each optional condition ends with AND, and the company condition always closes the
            ' clause, so the WHERE is well formed whatever is added. Example: code T01 with SiyoOn
            ' gives TN.TAN_CD = 'T01' AND TN.SIYO_KBN = 1 AND TN.KAISYA_CD = ... in that order.
            strSQL = strSQL & "WHERE"
            ' 表示モードの場合、担当者の条件無し
            If PI_ShowDisp = False Then
                ' Single quotes are doubled, so a code such as A'1 is sent as 'A''1'. In dialog
                ' mode no code filter is added: the query covers all staff of the company, and the
                ' code only becomes the picker's initial value.
                strSQL = strSQL & " TN.TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND"
            End If
            ' SiyoAll adds no condition; SiyoOn and SiyoOff filter SIYO_KBN on 1 and 0
            ' respectively.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " TN.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " TN.SIYO_KBN = 0 AND"
            End If
            ' gstrKaiCd is inserted as is and closes every variant of the clause, so all three
            ' searches are limited to the current company.
            strSQL = strSQL & " TN.KAISYA_CD = '" & gstrKaiCd & "' "

            ' In dialog mode, this function writes only the department and office codes into
            ' gusrFK02_Tanto. In direct mode it fills the whole record from the first row.
            If PI_ShowDisp Then
                ' 画面表示の場合
                genmFK02_Mode = FK02Mode.Tanto      ' 担当者検索モード表示
                ' The flag is reset before opening, so closing the picker without it becoming True
                ' is reported as 100.
                gblnFK02_Select = False             ' ステータスFalse(キャンセル状態)
                gstrFK02_Sql = strSQL               ' 検索SQL文を設定
                gblnFK02_initCd = PI_TanCd          ' FK02側の担当Noを設定
                ' These assignments must follow the Initialize call above; calling Initialize
                ' after them would clear the department and office codes handed to the picker.
                gusrFK02_Tanto.BUKA_CD = PI_BukaCd          ' FK02側の部課Noを設定
                gusrFK02_Tanto.JIGYOU_CD = PI_JigyouCd      ' FK02側の事業所Noを設定
                'FRM_FK02_002を画面表示(モーダル)
                frmChild = New FRM_FK02_002
                ' ShowDialog blocks until the picker closes. The form is disposed and the variable
                ' cleared right away, so Finally only disposes it if an exception occurs in
                ' between.
                frmChild.ShowDialog()
                frmChild.Dispose()
                frmChild = Nothing

                ' Only the shared flag decides the outcome; the DialogResult returned by
                ' ShowDialog is not examined.
                If gblnFK02_Select = True Then
                    rtn = 0 '画面で選択が行われた場合
                Else
                    rtn = 100 '画面がCancelの場合
                End If

            Else
                ' 画面表示しない場合
                dsIchiran = New DataSet()

                ' 担当者の取得
                Select Case gcnnMain.ExecuteAdapter(strSQL, dsIchiran, "")
                    ' Ok falls through to reading Rows(0). If the table is empty, that access
                    ' throws, the Catch builds a message, and -255 is returned.
                    Case Com01Def.Com01Err.Ok
                        ' Nop
                    Case Com01Def.Com01Err.Inv
                        ' Exit Try skips the row copy but still runs the Finally cleanup; no
                        ' message is shown for this status.
                        rtn = 15
                        Exit Try
                    Case Else
                        ' Any other status shows this text and returns -255, because rtn is left
                        ' unchanged.
                        rtnMsg = "担当者マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                ' 検索結果の変数への展開
                Call SetTantoRec(dsIchiran.Tables(0).Rows(0), gusrFK02_Tanto)

                ' メモリの解放
                dsIchiran.Dispose()
                dsIchiran = Nothing
                ' At this point SetTantoRec has re-initialized gusrFK02_Tanto and filled it from
                ' the row, replacing the codes set earlier.
                rtn = 0
            End If

        Catch ex As System.Exception
            ' Frame 0 of a fresh StackTrace is this function itself, so the message shows the
            ' exception text followed by the declaring type and method name.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            rtnMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & _
                st.GetMethod().Name
        Finally
            ' Each dispose has its own Try, so a failure in one neither skips the other nor
            ' suppresses the message box.
            Try
                If Not frmChild Is Nothing Then
                    frmChild.Dispose()      ' メモリの解放
                End If
            Catch ex As Exception
            End Try
            Try
                If Not dsIchiran Is Nothing Then
                    dsIchiran.Dispose()      ' メモリの解放
                End If
            Catch ex As Exception
            End Try

            ' エラーMSGが存在する場合、MSG表示
            If Not rtnMsg = "" Then
                ' The message is shown from Finally, after cleanup, for both non-Ok statuses and
                ' caught exceptions.
                MessageBox.Show(rtnMsg, C_MODULE_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FK02_Search_Tanto = rtn
    End Function

    ''' <summary>
    ''' Function名 : DBレコードから担当者マスタ情報変数PO_TantoRecへ一括転送処理
    ''' </summary>
    ''' <param name="PI_dtRow">読込データ(1行)</param>
    Public Sub SetTantoRec(ByRef PI_dtRow As DataRow, _
                           ByRef PO_TantoRec As gtypTanto_Rec)

        ' Initialize runs first, so any record field not assigned below takes its initialized
        ' value instead of data left from an earlier row.
        PO_TantoRec.Initialize()
        ' Every column is read by name with CStr, CInt or CDec. The row must therefore contain
        ' each listed column with a non-null value; otherwise the conversion throws, which
        ' FK02_Search_Tanto turns into a message and -255.
        PO_TantoRec.TAN_CD = CStr(PI_dtRow("TAN_CD")).Trim
        PO_TantoRec.TAN_NM = CStr(PI_dtRow("TAN_NM")).Trim
        PO_TantoRec.TAN_RM = CStr(PI_dtRow("TAN_RM")).Trim
        PO_TantoRec.BUKA_CD = CStr(PI_dtRow("BUKA_CD")).Trim
        PO_TantoRec.BUKA_RM = CStr(PI_dtRow("BUKA_RM")).Trim
        PO_TantoRec.JIGYOU_CD = CStr(PI_dtRow("JIGYOU_CD")).Trim
        PO_TantoRec.JIGYOU_NM = CStr(PI_dtRow("JIGYOU_NM")).Trim
        PO_TantoRec.JIGYOU_RM = CStr(PI_dtRow("JIGYOU_RM")).Trim
        PO_TantoRec.PASS = CStr(PI_dtRow("PASS")).Trim
        PO_TantoRec.MAIL = CStr(PI_dtRow("MAIL")).Trim
        PO_TantoRec.MAIL_ACCOUNT = CStr(PI_dtRow("MAIL_ACCOUNT")).Trim
        PO_TantoRec.MAIL_PASS = CStr(PI_dtRow("MAIL_PASS")).Trim
        ' SIYO_KBN goes through CInt before the cast to genmSiyoKbn, using the same 1 and 0 values
        ' the search filters on.
        PO_TantoRec.SIYO_KBN = CType(CInt(PI_dtRow("SIYO_KBN")), genmSiyoKbn)
        ' 見積
        PO_TantoRec.MIT_NOT_APPROVAL_FL = CInt(PI_dtRow("MIT_NOT_APPROVAL_FL"))
        ' Each of the five groups below follows this layout: NOT, FIRST and END flags via CInt,
        ' their amounts via CDec, and the FIRST and END main and sub approver codes as trimmed
        ' strings.
        PO_TantoRec.MIT_NOT_APPROVAL_KIN = CDec(PI_dtRow("MIT_NOT_APPROVAL_KIN"))
        PO_TantoRec.MIT_FIRST_APPROVAL_FL = CInt(PI_dtRow("MIT_FIRST_APPROVAL_FL"))
        PO_TantoRec.MIT_FIRST_APPROVAL_KIN = CDec(PI_dtRow("MIT_FIRST_APPROVAL_KIN"))
        PO_TantoRec.MIT_FIRST_APPROVER_MAIN = CStr(PI_dtRow("MIT_FIRST_APPROVER_MAIN")).Trim
        PO_TantoRec.MIT_FIRST_APPROVER_SUB = CStr(PI_dtRow("MIT_FIRST_APPROVER_SUB")).Trim
        PO_TantoRec.MIT_END_APPROVAL_FL = CInt(PI_dtRow("MIT_END_APPROVAL_FL"))
        PO_TantoRec.MIT_END_APPROVAL_KIN = CDec(PI_dtRow("MIT_END_APPROVAL_KIN"))
        PO_TantoRec.MIT_END_APPROVER_MAIN = CStr(PI_dtRow("MIT_END_APPROVER_MAIN")).Trim
        PO_TantoRec.MIT_END_APPROVER_SUB = CStr(PI_dtRow("MIT_END_APPROVER_SUB")).Trim
        ' 受注
        PO_TantoRec.JYU_NOT_APPROVAL_FL = CInt(PI_dtRow("JYU_NOT_APPROVAL_FL"))
        PO_TantoRec.JYU_NOT_APPROVAL_KIN = CDec(PI_dtRow("JYU_NOT_APPROVAL_KIN"))
        PO_TantoRec.JYU_FIRST_APPROVAL_FL = CInt(PI_dtRow("JYU_FIRST_APPROVAL_FL"))
        PO_TantoRec.JYU_FIRST_APPROVAL_KIN = CDec(PI_dtRow("JYU_FIRST_APPROVAL_KIN"))
        PO_TantoRec.JYU_FIRST_APPROVER_MAIN = CStr(PI_dtRow("JYU_FIRST_APPROVER_MAIN")).Trim
        PO_TantoRec.JYU_FIRST_APPROVER_SUB = CStr(PI_dtRow("JYU_FIRST_APPROVER_SUB")).Trim
        PO_TantoRec.JYU_END_APPROVAL_FL = CInt(PI_dtRow("JYU_END_APPROVAL_FL"))
        PO_TantoRec.JYU_END_APPROVAL_KIN = CDec(PI_dtRow("JYU_END_APPROVAL_KIN"))
        PO_TantoRec.JYU_END_APPROVER_MAIN = CStr(PI_dtRow("JYU_END_APPROVER_MAIN")).Trim
        PO_TantoRec.JYU_END_APPROVER_SUB = CStr(PI_dtRow("JYU_END_APPROVER_SUB")).Trim
        ' 売上
        PO_TantoRec.URI_NOT_APPROVAL_FL = CInt(PI_dtRow("URI_NOT_APPROVAL_FL"))
        PO_TantoRec.URI_NOT_APPROVAL_KIN = CDec(PI_dtRow("URI_NOT_APPROVAL_KIN"))
        PO_TantoRec.URI_FIRST_APPROVAL_FL = CInt(PI_dtRow("URI_FIRST_APPROVAL_FL"))
        PO_TantoRec.URI_FIRST_APPROVAL_KIN = CDec(PI_dtRow("URI_FIRST_APPROVAL_KIN"))
        PO_TantoRec.URI_FIRST_APPROVER_MAIN = CStr(PI_dtRow("URI_FIRST_APPROVER_MAIN")).Trim
        PO_TantoRec.URI_FIRST_APPROVER_SUB = CStr(PI_dtRow("URI_FIRST_APPROVER_SUB")).Trim
        PO_TantoRec.URI_END_APPROVAL_FL = CInt(PI_dtRow("URI_END_APPROVAL_FL"))
        PO_TantoRec.URI_END_APPROVAL_KIN = CDec(PI_dtRow("URI_END_APPROVAL_KIN"))
        PO_TantoRec.URI_END_APPROVER_MAIN = CStr(PI_dtRow("URI_END_APPROVER_MAIN")).Trim
        PO_TantoRec.URI_END_APPROVER_SUB = CStr(PI_dtRow("URI_END_APPROVER_SUB")).Trim
        ' 工程
        PO_TantoRec.HTU_NOT_APPROVAL_FL = CInt(PI_dtRow("HTU_NOT_APPROVAL_FL"))
        PO_TantoRec.HTU_NOT_APPROVAL_KIN = CDec(PI_dtRow("HTU_NOT_APPROVAL_KIN"))
        PO_TantoRec.HTU_FIRST_APPROVAL_FL = CInt(PI_dtRow("HTU_FIRST_APPROVAL_FL"))
        PO_TantoRec.HTU_FIRST_APPROVAL_KIN = CDec(PI_dtRow("HTU_FIRST_APPROVAL_KIN"))
        PO_TantoRec.HTU_FIRST_APPROVER_MAIN = CStr(PI_dtRow("HTU_FIRST_APPROVER_MAIN")).Trim
        PO_TantoRec.HTU_FIRST_APPROVER_SUB = CStr(PI_dtRow("HTU_FIRST_APPROVER_SUB")).Trim
        PO_TantoRec.HTU_END_APPROVAL_FL = CInt(PI_dtRow("HTU_END_APPROVAL_FL"))
        PO_TantoRec.HTU_END_APPROVAL_KIN = CDec(PI_dtRow("HTU_END_APPROVAL_KIN"))
        PO_TantoRec.HTU_END_APPROVER_MAIN = CStr(PI_dtRow("HTU_END_APPROVER_MAIN")).Trim
        PO_TantoRec.HTU_END_APPROVER_SUB = CStr(PI_dtRow("HTU_END_APPROVER_SUB")).Trim
        ' 仕入
        PO_TantoRec.SIR_NOT_APPROVAL_FL = CInt(PI_dtRow("SIR_NOT_APPROVAL_FL"))
        PO_TantoRec.SIR_NOT_APPROVAL_KIN = CDec(PI_dtRow("SIR_NOT_APPROVAL_KIN"))
        PO_TantoRec.SIR_FIRST_APPROVAL_FL = CInt(PI_dtRow("SIR_FIRST_APPROVAL_FL"))
        PO_TantoRec.SIR_FIRST_APPROVAL_KIN = CDec(PI_dtRow("SIR_FIRST_APPROVAL_KIN"))
        PO_TantoRec.SIR_FIRST_APPROVER_MAIN = CStr(PI_dtRow("SIR_FIRST_APPROVER_MAIN")).Trim
        PO_TantoRec.SIR_FIRST_APPROVER_SUB = CStr(PI_dtRow("SIR_FIRST_APPROVER_SUB")).Trim
        PO_TantoRec.SIR_END_APPROVAL_FL = CInt(PI_dtRow("SIR_END_APPROVAL_FL"))
        PO_TantoRec.SIR_END_APPROVAL_KIN = CDec(PI_dtRow("SIR_END_APPROVAL_KIN"))
        PO_TantoRec.SIR_END_APPROVER_MAIN = CStr(PI_dtRow("SIR_END_APPROVER_MAIN")).Trim
        PO_TantoRec.SIR_END_APPROVER_SUB = CStr(PI_dtRow("SIR_END_APPROVER_SUB")).Trim

    End Sub

    ''' <summary>
    ''' Function名 : 部課選択画面の選択処理
    ''' </summary>
    ''' <param name="PI_BukaCd">検索する部課コード</param>
    ''' <param name="PI_ShowDisp">True=画面表示する</param>
    ''' <param name="PI_JigyouCd">所属する事業所コード(初期値="")</param>
    ''' <returns>0=成功,0以外は失敗</returns>
    Public Function FK02_Search_Buka(ByVal PI_BukaCd As String, _
                                     ByVal PI_ShowDisp As Boolean, _
                                      Optional ByVal PI_JigyouCd As String = "") As Integer
        Dim strSQL As String
        Dim dsIchiran As DataSet = Nothing
        Dim frmChild As FRM_FK02_002 = Nothing
        ' The same return-code scheme as the staff search applies: -255 unless success, cancel or
        ' the Inv status overwrites it.
        Dim rtn As Integer = -255
        Dim rtnMsg As String = ""

        Try

            ' 文字列前後のｽﾍﾟｰｽ排除
            PI_BukaCd = Trim(PI_BukaCd)
            ' The office code never enters the SQL; it is only passed to the picker, so direct
            ' mode ignores it.
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' 戻り値の初期化
            gusrFK02_Buka.Initialize()

            ' 部課の情報を検索するSQL文
            strSQL = ""
            ' There is no join here, so nothing is wrapped in IsNull; a null in any of these four
            ' columns makes the CStr calls below throw.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " BUKA_CD, "
            strSQL = strSQL & " BUKA_RM, "
            strSQL = strSQL & " BUKA_NM, "
            strSQL = strSQL & " JIGYOU_CD "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M28_BUKA "
            strSQL = strSQL & "WHERE"
            ' 表示モードの場合、部課の条件無し
            If PI_ShowDisp = False Then
                ' Direct mode filters on the department code, with quotes doubled. Dialog mode
                ' lists every department of the company.
                strSQL = strSQL & " BUKA_CD = '" & Replace(PI_BukaCd, "'", "''") & "' AND"
            End If
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then
                ' 画面表示の場合
                genmFK02_Mode = FK02Mode.Buka      ' 部課検索モード表示
                gblnFK02_Select = False            ' ステータスFalse(キャンセル状態)
                gstrFK02_Sql = strSQL              ' 検索SQL文を設定
                gblnFK02_initCd = PI_BukaCd        ' FK02側の部課Noを設定
                ' Set after Initialize so the office code survives and reaches the picker.
                gusrFK02_Buka.JIGYOU_CD = PI_JigyouCd      ' FK02側の事業所Noを設定
                'FRM_FK02_002を画面表示(モーダル)
                frmChild = New FRM_FK02_002
                frmChild.ShowDialog()
                frmChild.Dispose()
                frmChild = Nothing

                ' As with staff, only the shared flag set by the picker decides between 0 and 100.
                If gblnFK02_Select = True Then
                    rtn = 0 '画面で選択が行われた場合
                Else
                    rtn = 100 '画面がCancelの場合
                End If

            Else
                ' 画面表示しない場合
                dsIchiran = New DataSet()

                ' 部課の取得
                Select Case gcnnMain.ExecuteAdapter(strSQL, dsIchiran, "")
                    ' On Ok, the first row is copied below; an empty result makes Rows(0) throw
                    ' and leads to -255.
                    Case Com01Def.Com01Err.Ok
                        ' Nop
                    Case Com01Def.Com01Err.Inv
                        ' Returns 15 silently; Finally still disposes the dataset.
                        rtn = 15
                        Exit Try
                    Case Else
                        rtnMsg = "部課マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                ' 検索結果の変数への展開
                With gusrFK02_Buka
                    ' Only the first row is used. The code and company filter pick out that
                    ' department, and the four fields are trimmed as they are copied.
                    .BUKA_CD = CStr(dsIchiran.Tables(0).Rows(0).Item("BUKA_CD")).Trim
                    .BUKA_RM = CStr(dsIchiran.Tables(0).Rows(0).Item("BUKA_RM")).Trim
                    .BUKA_NM = CStr(dsIchiran.Tables(0).Rows(0).Item("BUKA_NM")).Trim
                    .JIGYOU_CD = CStr(dsIchiran.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim
                End With

                ' メモリの解放
                dsIchiran.Dispose()
                dsIchiran = Nothing
                ' rtn becomes 0 only after all four fields are copied, so a failed conversion
                ' above returns -255.
                rtn = 0

            End If

        Catch ex As System.Exception
            ' The error text includes this function's type and name, taken from the current stack
            ' frame.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            rtnMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & _
                st.GetMethod().Name
        Finally
            Try
                If Not frmChild Is Nothing Then
                    frmChild.Dispose()      ' メモリの解放
                End If
            Catch ex As Exception
            End Try
            Try
                If Not dsIchiran Is Nothing Then
                    dsIchiran.Dispose()     ' メモリの解放
                End If
            Catch ex As Exception
            End Try

            ' エラーMSGが存在する場合、MSG表示
            If Not rtnMsg = "" Then
                ' Shown only when rtnMsg is set; the Inv path and a cancelled dialog show nothing.
                MessageBox.Show(rtnMsg, C_MODULE_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FK02_Search_Buka = rtn
    End Function

    ''' <summary>
    ''' Function名 : 事業所選択画面の選択処理
    ''' </summary>
    ''' <param name="PI_JigyouCd">検索する事業所コード</param>
    ''' <param name="PI_ShowDisp">True=画面表示する</param>
    ''' <returns>0=成功,0以外は失敗</returns>
    Public Function FK02_Search_Jigyou(ByVal PI_JigyouCd As String, _
                                       ByVal PI_ShowDisp As Boolean) As Integer
        ' The flow mirrors the department search but takes no parent code, since only the office
        ' code is a parameter.
        Dim strSQL As String
        Dim dsIchiran As DataSet = Nothing
        Dim frmChild As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255
        Dim rtnMsg As String = ""

        Try

            ' 文字列前後のｽﾍﾟｰｽ排除
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' 戻り値の初期化
            gusrFK02_Jigyou.Initialize()

            ' 事業所の情報を検索するSQL文
            strSQL = ""
            ' These three columns are read by name below and must be non-null for the CStr
            ' conversions.
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " JIGYOU_CD, "
            strSQL = strSQL & " JIGYOU_NM, "
            strSQL = strSQL & " JIGYOU_RM "

            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M20_JIGYOUSYO "
            strSQL = strSQL & "WHERE"
            ' 表示モードの場合、事業所の条件無し
            If PI_ShowDisp = False Then
                ' Direct mode filters on the office code, with single quotes doubled; dialog mode
                ' lists every office of the company.
                strSQL = strSQL & " JIGYOU_CD = '" & Replace(PI_JigyouCd, "'", "''") & "' AND"
            End If
            ' The company condition always ends the clause, so the optional AND above never leaves
            ' a dangling operator.
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then
                ' 画面表示の場合
                genmFK02_Mode = FK02Mode.Jigyou      ' 事業所検索モード表示
                gblnFK02_Select = False              ' ステータスFalse(キャンセル状態)
                gstrFK02_Sql = strSQL                ' 検索SQL文を設定
                ' Unlike the staff and department searches, no field of gusrFK02_Jigyou is preset
                ' before the picker opens; only the initial code is passed.
                gblnFK02_initCd = PI_JigyouCd        ' FK02側の事業所Noを設定
                'FRM_FK02_002を画面表示(モーダル)
                frmChild = New FRM_FK02_002
                frmChild.ShowDialog()
                frmChild.Dispose()
                frmChild = Nothing

                ' 0 only when the picker has set the shared flag to True; otherwise 100.
                If gblnFK02_Select = True Then
                    rtn = 0 '画面で選択が行われた場合
                Else
                    rtn = 100 '画面がCancelの場合
                End If

            Else
                ' 画面表示しない場合
                dsIchiran = New DataSet()

                ' 事業所の取得
                Select Case gcnnMain.ExecuteAdapter(strSQL, dsIchiran, "")
                    ' On Ok, the first row is copied; an empty result throws on Rows(0), and -255
                    ' is returned with a message.
                    Case Com01Def.Com01Err.Ok
                        ' Nop
                    Case Com01Def.Com01Err.Inv
                        rtn = 15
                        Exit Try
                    Case Else
                        rtnMsg = "事業所マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                ' 検索結果の変数への展開
                With gusrFK02_Jigyou
                    ' The first row's three fields are trimmed into the shared office record that
                    ' callers read after a 0 return.
                    .JIGYOU_CD = CStr(dsIchiran.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim
                    .JIGYOU_NM = CStr(dsIchiran.Tables(0).Rows(0).Item("JIGYOU_NM")).Trim
                    .JIGYOU_RM = CStr(dsIchiran.Tables(0).Rows(0).Item("JIGYOU_RM")).Trim


                End With

                ' メモリの解放
                dsIchiran.Dispose()
                dsIchiran = Nothing
                ' Reached only after the copy succeeds; an exception on the way leaves rtn at
                ' -255.
                rtn = 0


            End If

        Catch ex As System.Exception
            ' Frame 0 names this function, so the message box identifies the office search as the
            ' source.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            rtnMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & _
                st.GetMethod().Name
        Finally
            Try
                If Not frmChild Is Nothing Then
                    frmChild.Dispose()      ' メモリの解放
                End If
            Catch ex As Exception
            End Try
            Try
                If Not dsIchiran Is Nothing Then
                    dsIchiran.Dispose()      ' メモリの解放
                End If
            Catch ex As Exception
            End Try

            ' エラーMSGが存在する場合、MSG表示
            If Not rtnMsg = "" Then
                MessageBox.Show(rtnMsg, C_MODULE_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The status code is the only return value; the selected or found office is read from
        ' gusrFK02_Jigyou.
        FK02_Search_Jigyou = rtn
    End Function

End Module
