' Looks up one master record for company gstrKaiCd: a warehouse, a district, or a customer,
' supplier, product or warehouse classification. It does this either through the shared
' FRM_FK02_002 pick list or by querying the given code directly. Every function follows the same
' path: trim the input, reset its global result structure, build a SELECT, then branch on
' PI_ShowDisp. On the dialog path, the SQL, the screen mode and the initial code reach the form
' through module globals, and gblnFK02_Select decides between 0 and 100 once the dialog closes. On
' the direct path, the first row is copied into the global structure, and any failure becomes a
' message box shown from Finally, which also disposes the form and the DataSet.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Module FK02

'********************************************************************************
'処 理 名：倉庫検索処理
'関 数 名：FK02_Search_Souko
'引    数：-
'戻 り 値：0   :成功
'　　　　　100 :データなし
'　　　　　-255:プログラムエラー
'処理説明：倉庫データを共通画面を起動し取得する
'   PI_SoukoCd    :倉庫コード
'   PI_ShowDisp    :True  共通画面を開いて選択されたデータを取得する
'                   False 共通画面を開かず検索項目のコードを条件にデータを取得する
'   PI_SiyoKbnCond :使用区分 FK02Siyokbn.SiyoOn  :使用中のみ
'                          FK02Siyokbn.SiyoOff :使用終了のみ
'                          FK02Siyokbn.SiyoAll :全て
'   PI_JigyouCd   :事業所コード(共通画面へ渡す変数で通常は設定不要)
'********************************************************************************
Public Function FK02_Search_Souko(ByVal PI_SoukoCd As String, _
                                  ByVal PI_ShowDisp As Boolean, _
                                  Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                  Optional ByVal PI_JigyouCd As String = "") As Integer

    ' Results land in gusrFK02_Souko, not in the return value. Returns 0 for a read row or a
    ' dialog selection, 100 when the dialog closes without one, 15 when ExecuteAdapter reports
    ' Com01Err.Inv, and -255 for any other failure.
    Dim enmErr As Com01Def.Com01Err
    Dim strSQLTxt As String
    Dim rsDB As DataSet = Nothing
    Dim frmChild As FRM_FK02_002 = Nothing
    ' Starts at -255, so every exit that skips an explicit assignment returns the error code: the
    ' Catch and the non-connection query failure.
    Dim lngFK02_Search_Souko As Integer = -255
    ' Any text left here when Finally runs is shown in a message box, so paths that must stay
    ' silent keep it empty.
    Dim strMSG As String = ""

    Try

        'SQL文作成
        PI_SoukoCd = Trim(PI_SoukoCd)
        ' PI_JigyouCd is only stored on the dialog path. On the direct path, JIGYOU_CD is
        ' overwritten from the database row.
        PI_JigyouCd = Trim(PI_JigyouCd)

        'グローバル変数初期化
        gusrFK02_Souko.Initialize()

        ' Selects SIYO_KBN along with the descriptive columns; it is later converted to
        ' FKDef.genmSiyoKbn rather than kept as text.
        strSQLTxt = ""
        strSQLTxt += "SELECT"
        strSQLTxt += " SO.SOUKO_CD, "
        strSQLTxt += " SO.SOUKO_NM, "
        strSQLTxt += " SO.SOUKO_RM, "
        strSQLTxt += " SO.JIGYOU_CD, "
        strSQLTxt += " SO.SOUKO_BNR_CD, "
        strSQLTxt += " SO.EIG_TNT_CD, "
        strSQLTxt += " SO.SOUKO_KBN "
        strSQLTxt += " ,SO.SIYO_KBN "
        strSQLTxt += "FROM"
        strSQLTxt += " M50_SOUKO AS SO "

        ' Each optional condition ends with " AND", so the company clause appended last always
        ' closes the WHERE. For example, code A1 with SiyoOn and no dialog gives SO.SOUKO_CD =
        ' 'A1' AND SO.SIYO_KBN = 1 AND SO.KAISYA_CD equal to gstrKaiCd.
        strSQLTxt += "WHERE"

        ' On the dialog path, the code filter is left out so the list holds every warehouse of the
        ' company that passes the usage filter. The code is used only as the initial selection.
        If PI_ShowDisp = False Then
            ' Doubling single quotes keeps a code such as O'K inside one literal, as 'O''K'.
            strSQLTxt += " SO.SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND"
        End If

        ' SiyoAll, the default, adds no condition, so rows of either usage state are returned.
        If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
            strSQLTxt += " SO.SIYO_KBN = 1 AND"             '使用区分 1:有効
        ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
            strSQLTxt += " SO.SIYO_KBN = 0 AND"             '使用区分 0:無効
        End If

        strSQLTxt += " SO.KAISYA_CD = '" & gstrKaiCd & "' "

        'SQL文格納
        If PI_ShowDisp = True Then

            'グローバル領域にパラメータをセット
            genmFK02_Mode = FK02Mode.Souko              '共通画面モード
            ' Reset before the dialog opens, so a True left over from an earlier lookup cannot be
            ' read as a new selection.
            gblnFK02_Select = False
            gstrFK02_Sql = strSQLTxt            'SQL文
            gblnFK02_initCd = PI_SoukoCd        '初期選択倉庫コード
            ' Assigned after the Initialize call above; doing it first would have the reset wipe
            ' it out.
            gusrFK02_Souko.JIGYOU_CD = PI_JigyouCd

            '検索リスト表示
            frmChild = New FRM_FK02_002
            ' Blocks until the dialog closes. The constructor takes no arguments, so the globals
            ' assigned above are the only inputs handed over here and must be set beforehand.
            frmChild.ShowDialog()
            ' frmChild is set to Nothing right after, so the Finally block disposes it only when
            ' ShowDialog threw.
            frmChild.Dispose()
            frmChild = Nothing
            ' Was forced to False at the start of this branch, so 0 comes back only if it was set
            ' to True while the dialog was open.
            If gblnFK02_Select = True Then
                lngFK02_Search_Souko = 0
            Else
                lngFK02_Search_Souko = 100
            End If
        Else

            'コード一致データ取得
            'レコード取得
            rsDB = New DataSet
            ' Fills rsDB with the query result; any nonzero Com01Err value counts as a failure.
            enmErr = gcnnMain.ExecuteAdapter(strSQLTxt, rsDB, "")
            If enmErr <> 0 Then
                ' A connection error returns 15 with an empty message, so Finally shows no box.
                ' The Return inside Try still runs Finally, which disposes rsDB.
                If enmErr = Com01Def.Com01Err.Inv Then      'DB接続エラー
                    lngFK02_Search_Souko = 15
                    strMSG = ""
                    Return lngFK02_Search_Souko
                End If
                ' Other failures keep -255. The message is shown by Finally after this Return.
                strMSG = "倉庫マスタの読み込みに失敗しました。"
                Return lngFK02_Search_Souko
            End If

            ' Reads only the first row. If the code matched nothing, Rows(0) throws and the Catch
            ' turns it into a message and -255, not 100. A DBNull column makes CStr throw in the
            ' same way.
            With gusrFK02_Souko
                .SOUKO_CD = CStr(rsDB.Tables(0).Rows(0)("SOUKO_CD")).Trim
                .SOUKO_NM = CStr(rsDB.Tables(0).Rows(0)("SOUKO_NM")).Trim
                .SOUKO_RM = CStr(rsDB.Tables(0).Rows(0)("SOUKO_RM")).Trim
                .JIGYOU_CD = CStr(rsDB.Tables(0).Rows(0)("JIGYOU_CD")).Trim
                .SOUKO_BNR_CD = CStr(rsDB.Tables(0).Rows(0)("SOUKO_BNR_CD")).Trim
                .EIG_TNT_CD = CStr(rsDB.Tables(0).Rows(0)("EIG_TNT_CD")).Trim
                .SOUKO_KBN = CStr(rsDB.Tables(0).Rows(0)("SOUKO_KBN")).Trim
                .SIYO_KBN = CType(rsDB.Tables(0).Rows(0)("SIYO_KBN"), FKDef.genmSiyoKbn)
            End With
            ' Cleared after disposal so the Finally block does not dispose the DataSet a second
            ' time.
            rsDB.Dispose()
            rsDB = Nothing

            lngFK02_Search_Souko = 0

        End If


    Catch ex As Exception
        ' Frame 0 is this function's own frame, so the message is the exception text followed by
        ' the declaring type and the function name.
        Dim st As New StackTrace()                   'スタックトレースオブジェクトを作成
        Dim sf As StackFrame = st.GetFrame(0)        'スタックフレームオブジェクトを取得(現在のメソッドのメソッド名を取得。引数0は現メソッドを表す)
        strMSG = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                 sf.GetMethod().Name
    Finally

        Try
            ' Finally runs on every exit, including the early Returns. Each Dispose has its own
            ' empty Try, so one failing cleanup does not stop the other or the message.
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            If rsDB IsNot Nothing Then
                rsDB.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' Shown after cleanup and only for a non-empty message, so the success, 100 and 15 paths
        ' stay silent.
        If strMSG <> "" Then
            MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Try

    ' Reached when no early Return fired; carries whatever value the branches or the initial -255
    ' left.
    Return lngFK02_Search_Souko
End Function

'********************************************************************************
'処 理 名：地区検索処理
'関 数 名：FK02_Search_Tiku
'引    数：-
'戻 り 値：0   :成功
'　　　　　100 :データなし
'　　　　　-255:プログラムエラー
'処理説明：地区データを共通画面を起動し取得する
'   PI_TikuCd     :地区コード
'   PI_ShowDisp    :True  共通画面を開いて選択されたデータを取得する
'                   False 共通画面を開かず検索項目のコードを条件にデータを取得する
'********************************************************************************
Public Function FK02_Search_Tiku(ByVal PI_TikuCd As String,
                                 ByVal PI_ShowDisp As Boolean) As Integer

    ' Same flow as FK02_Search_Souko but over M27_TIKU into gusrFK02_Tiku, with no usage filter
    ' and no office code.
    Dim enmErr As Com01Def.Com01Err
    Dim strSQLTxt As String
    Dim rsDB As DataSet = Nothing
    Dim frmChild As FRM_FK02_002 = Nothing
    Dim lngFK02_Search_Tiku As Integer = -255
    Dim strMSG As String = ""

    Try

        PI_TikuCd = Trim(PI_TikuCd)

        'グローバル変数初期化
        gusrFK02_Tiku.Initialize()

        strSQLTxt = ""
        strSQLTxt += "SELECT"
        ' The aliases rename the district columns to BNR_CD and BNR_NM, the same names the
        ' classification lookups below use and the reading code further down expects.
        strSQLTxt += " TIKU_CD AS BNR_CD, "
        strSQLTxt += " TIKU_NM AS BNR_NM "
        strSQLTxt += "FROM"
        strSQLTxt += " M27_TIKU  "
        strSQLTxt += "WHERE"

        ' The code filter applies only without the dialog. With it, the list covers every district
        ' of the company and PI_TikuCd only sets the initial selection.
        If PI_ShowDisp = False Then
            strSQLTxt += " TIKU_CD = '" & Replace(PI_TikuCd, "'", "''") & "' AND"
        End If

        strSQLTxt += " KAISYA_CD = '" & gstrKaiCd & "' "

        'SQL文格納
        If PI_ShowDisp = True Then
            'グローバル領域にパラメータをセット
            genmFK02_Mode = FK02Mode.Tiku              '共通画面モード
            ' Reset before ShowDialog, so only a change made while the dialog is open turns the
            ' result into 0.
            gblnFK02_Select = False
            gstrFK02_Sql = strSQLTxt            'SQL文
            gblnFK02_initCd = PI_TikuCd             '初期選択地区コード

            '検索リスト表示
            frmChild = New FRM_FK02_002
            frmChild.ShowDialog()
            frmChild.Dispose()
            frmChild = Nothing
            If gblnFK02_Select = True Then
                lngFK02_Search_Tiku = 0
            Else
                lngFK02_Search_Tiku = 100
            End If
        Else
            'コード一致データ取得
            'レコード取得
            rsDB = New DataSet
            ' A nonzero result is a failure: Inv returns 15 silently, and anything else keeps -255
            ' with a message.
            enmErr = gcnnMain.ExecuteAdapter(strSQLTxt, rsDB, "")
            If enmErr <> 0 Then
                If enmErr = Com01Def.Com01Err.Inv Then      'DB接続エラー
                    lngFK02_Search_Tiku = 15
                    strMSG = ""
                    Return lngFK02_Search_Tiku
                End If
                strMSG = "地区マスタの読み込みに失敗しました。"
                Return lngFK02_Search_Tiku
            End If

            With gusrFK02_Tiku
                ' An empty result makes Rows(0) throw, which the Catch reports as -255 with the
                ' exception text.
                .BNR_CD = CStr(rsDB.Tables(0).Rows(0)("BNR_CD")).Trim
                .BNR_NM = CStr(rsDB.Tables(0).Rows(0)("BNR_NM")).Trim
            End With
            ' Nulled after disposal so the Finally block skips it.
            rsDB.Dispose()
            rsDB = Nothing

            lngFK02_Search_Tiku = 0

        End If


    Catch ex As Exception
        Dim st As New StackTrace()                   'スタックトレースオブジェクトを作成
        Dim sf As StackFrame = st.GetFrame(0)        'スタックフレームオブジェクトを取得(現在のメソッドのメソッド名を取得。引数0は現メソッドを表す)
        ' Builds the same exception message as the other lookups, naming this function through
        ' stack frame 0.
        strMSG = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                 sf.GetMethod().Name
    Finally

        Try
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            If rsDB IsNot Nothing Then
                rsDB.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' Any message set on a failed path is displayed here after both objects are released.
        If strMSG <> "" Then
            MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Try

    Return lngFK02_Search_Tiku
End Function

'********************************************************************************
'処 理 名：得意先分類検索処理
'関 数 名：FK02_Search_TokskBnr
'引    数：PI_TokskBnrKbn   :得意先分類1～5
'       ：PI_TokskBnrCd   :得意先分類検索項目のコード
'       ：PI_ShowDisp    :True  共通画面を開いて選択されたデータを取得する
'                        　  False 共通画面を開かず検索項目のコードを条件にデータを取得する
'戻 り 値：0   :成功
'　　　　　100 :データなし
'　　　　　-255:プログラムエラー
'処理説明：得意先分類データを共通画面を起動し取得する
'********************************************************************************
Public Function FK02_Search_TokskBnr(ByVal PI_TokskBnrKbn As String,
                                     ByVal PI_TokskBnrCd As String,
                                     ByVal PI_ShowDisp As Boolean) As Integer

    ' PI_TokskBnrKbn picks which customer classification kind is searched. Its condition is
    ' applied on both paths, while the code condition is added only without the dialog.
    Dim enmErr As Com01Def.Com01Err
    Dim strSQLTxt As String
    Dim rsDB As DataSet = Nothing
    Dim frmChild As FRM_FK02_002 = Nothing
    Dim lngFK02_Search_TokskBnr As Integer = -255
    Dim strMSG As String = ""

    Try

        PI_TokskBnrCd = Trim(PI_TokskBnrCd)

        'グローバル変数初期化
        gusrFK02_TokskBnr.Initialize()

        strSQLTxt = ""
        strSQLTxt += "SELECT"
        strSQLTxt += " TOKSK_BNR_CD AS BNR_CD, "
        strSQLTxt += " TOKSK_BNR_NM AS BNR_NM "
        strSQLTxt += "FROM"
        strSQLTxt += " M31_TOKSK_BNR "
        strSQLTxt += "WHERE"
        ' The kind is escaped but not trimmed here, so it must match the stored TOKSK_BNR_KBN
        ' exactly, and the Select Case below compares it as is.
        strSQLTxt += " TOKSK_BNR_KBN = '" & Replace(PI_TokskBnrKbn, "'", "''") & "' AND"

        If PI_ShowDisp = False Then
            strSQLTxt += " TOKSK_BNR_CD = '" & Replace(PI_TokskBnrCd, "'", "''") & "' AND"
        End If

        strSQLTxt += " KAISYA_CD = '" & gstrKaiCd & "' "

        'SQL文格納
        If PI_ShowDisp = True Then
            ' Kinds "1" to "5" each choose their own screen mode. Any other value leaves
            ' genmFK02_Mode as an earlier lookup set it, while the SQL still filters by that kind.
            Select Case PI_TokskBnrKbn
                Case "1"
                    genmFK02_Mode = FK02Mode.TokskBnr1      '共通画面モード
                Case "2"
                    genmFK02_Mode = FK02Mode.TokskBnr2      '共通画面モード
                Case "3"
                    genmFK02_Mode = FK02Mode.TokskBnr3      '共通画面モード
                Case "4"
                    genmFK02_Mode = FK02Mode.TokskBnr4      '共通画面モード
                Case "5"
                    genmFK02_Mode = FK02Mode.TokskBnr5      '共通画面モード
            End Select

            'グローバル領域にパラメータをセット
            gblnFK02_Select = False
            gstrFK02_Sql = strSQLTxt            'SQL文
            ' The trimmed code becomes the initial selection in the list.
            gblnFK02_initCd = PI_TokskBnrCd     '初期選択得意先分類コード

            '検索リスト表示
            frmChild = New FRM_FK02_002
            frmChild.ShowDialog()
            frmChild.Dispose()
            frmChild = Nothing
            If gblnFK02_Select = True Then
                lngFK02_Search_TokskBnr = 0
            Else
                lngFK02_Search_TokskBnr = 100
            End If
        Else
            'コード一致データ取得
            'レコード取得
            rsDB = New DataSet
            ' Same error mapping as the other lookups: 15 without a message for Inv, and -255 with
            ' a message otherwise.
            enmErr = gcnnMain.ExecuteAdapter(strSQLTxt, rsDB, "")
            If enmErr <> 0 Then
                If enmErr = Com01Def.Com01Err.Inv Then      'DB接続エラー
                    lngFK02_Search_TokskBnr = 15
                    strMSG = ""
                    Return lngFK02_Search_TokskBnr
                End If
                strMSG = "得意先分類マスタの読み込みに失敗しました。"
                Return lngFK02_Search_TokskBnr
            End If

            ' Only BNR_CD and BNR_NM are filled; the kind is not stored in gusrFK02_TokskBnr.
            With gusrFK02_TokskBnr
                .BNR_CD = CStr(rsDB.Tables(0).Rows(0)("BNR_CD")).Trim
                .BNR_NM = CStr(rsDB.Tables(0).Rows(0)("BNR_NM")).Trim
            End With
            rsDB.Dispose()
            rsDB = Nothing

            lngFK02_Search_TokskBnr = 0

        End If


    Catch ex As Exception
        Dim st As New StackTrace()                   'スタックトレースオブジェクトを作成
        Dim sf As StackFrame = st.GetFrame(0)        'スタックフレームオブジェクトを取得(現在のメソッドのメソッド名を取得。引数0は現メソッドを表す)
        ' The exception text plus this function's type and name are shown by Finally.
        strMSG = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                 sf.GetMethod().Name
    Finally

        Try
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            If rsDB IsNot Nothing Then
                rsDB.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' Displays any failure message after the form and DataSet are released.
        If strMSG <> "" Then
            MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Try

    Return lngFK02_Search_TokskBnr
End Function

'********************************************************************************
'処 理 名：仕入先分類検索処理
'関 数 名：FK02_Search_SirskBnr
'引    数：PI_SirskBnrKbn   :仕入先分類1～5
'       ：PI_SirskBnrCd   :仕入先分類検索項目のコード
'       ：PI_ShowDisp    :True  共通画面を開いて選択されたデータを取得する
'                        　  False 共通画面を開かず検索項目のコードを条件にデータを取得する
'戻 り 値：0   :成功
'　　　　　100 :データなし
'　　　　　-255:プログラムエラー
'処理説明：仕入先分類データを共通画面を起動し取得する
'********************************************************************************
Public Function FK02_Search_SirskBnr(ByVal PI_SirskBnrKbn As String,
                                     ByVal PI_SirskBnrCd As String,
                                     ByVal PI_ShowDisp As Boolean) As Integer

    ' Mirrors FK02_Search_TokskBnr over M41_SIRSK_BNR, with the result kept in gusrFK02_SirskBnr.
    Dim enmErr As Com01Def.Com01Err
    Dim strSQLTxt As String
    Dim rsDB As DataSet = Nothing
    Dim frmChild As FRM_FK02_002 = Nothing
    Dim lngFK02_Search_SirskBnr As Integer = -255
    Dim strMSG As String = ""

    Try

        PI_SirskBnrCd = Trim(PI_SirskBnrCd)

        'グローバル変数初期化
        gusrFK02_SirskBnr.Initialize()

        strSQLTxt = ""
        strSQLTxt += "SELECT"
        strSQLTxt += " SIRSK_BNR_CD AS BNR_CD, "
        strSQLTxt += " SIRSK_BNR_NM AS BNR_NM "
        strSQLTxt += "FROM"
        strSQLTxt += " M41_SIRSK_BNR "
        strSQLTxt += "WHERE"
        ' The kind filter is always present. Like the customer version, the kind is not trimmed,
        ' so surrounding spaces would stop both the row match and the mode choice below.
        strSQLTxt += " SIRSK_BNR_KBN = '" & Replace(PI_SirskBnrKbn, "'", "''") & "' AND"

        If PI_ShowDisp = False Then
            strSQLTxt += " SIRSK_BNR_CD = '" & Replace(PI_SirskBnrCd, "'", "''") & "' AND"
        End If

        strSQLTxt += " KAISYA_CD = '" & gstrKaiCd & "' "

        'SQL文格納
        If PI_ShowDisp = True Then
            ' Only "1" to "5" set a mode; other kinds keep the previous genmFK02_Mode.
            Select Case PI_SirskBnrKbn
                Case "1"
                    genmFK02_Mode = FK02Mode.SirskBnr1      '共通画面モード
                Case "2"
                    genmFK02_Mode = FK02Mode.SirskBnr2      '共通画面モード
                Case "3"
                    genmFK02_Mode = FK02Mode.SirskBnr3      '共通画面モード
                Case "4"
                    genmFK02_Mode = FK02Mode.SirskBnr4      '共通画面モード
                Case "5"
                    genmFK02_Mode = FK02Mode.SirskBnr5      '共通画面モード
            End Select

            'グローバル領域にパラメータをセット
            gblnFK02_Select = False
            gstrFK02_Sql = strSQLTxt            'SQL文
            gblnFK02_initCd = PI_SirskBnrCd     '初期選択仕入先分類コード

            '検索リスト表示
            frmChild = New FRM_FK02_002
            frmChild.ShowDialog()
            frmChild.Dispose()
            frmChild = Nothing
            ' 0 only if gblnFK02_Select became True while the dialog was open; otherwise 100.
            If gblnFK02_Select = True Then
                lngFK02_Search_SirskBnr = 0
            Else
                lngFK02_Search_SirskBnr = 100
            End If
        Else
            'コード一致データ取得
            'レコード取得
            rsDB = New DataSet
            ' The direct path runs the query with both the kind and the code conditions.
            enmErr = gcnnMain.ExecuteAdapter(strSQLTxt, rsDB, "")
            If enmErr <> 0 Then
                If enmErr = Com01Def.Com01Err.Inv Then      'DB接続エラー
                    lngFK02_Search_SirskBnr = 15
                    strMSG = ""
                    Return lngFK02_Search_SirskBnr
                End If
                ' This message appears through Finally after the Return, together with -255.
                strMSG = "仕入先分類マスタの読み込みに失敗しました。"
                Return lngFK02_Search_SirskBnr
            End If

            With gusrFK02_SirskBnr
                ' An empty result throws at Rows(0), which ends in the Catch and -255.
                .BNR_CD = CStr(rsDB.Tables(0).Rows(0)("BNR_CD")).Trim
                .BNR_NM = CStr(rsDB.Tables(0).Rows(0)("BNR_NM")).Trim
            End With
            rsDB.Dispose()
            rsDB = Nothing

            lngFK02_Search_SirskBnr = 0

        End If


    Catch ex As Exception
        Dim st As New StackTrace()                   'スタックトレースオブジェクトを作成
        Dim sf As StackFrame = st.GetFrame(0)        'スタックフレームオブジェクトを取得(現在のメソッドのメソッド名を取得。引数0は現メソッドを表す)
        ' Reports the exception with this function's type and name from stack frame 0.
        strMSG = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                 sf.GetMethod().Name
    Finally

        Try
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            If rsDB IsNot Nothing Then
                rsDB.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' The message box appears only after the cleanup above.
        If strMSG <> "" Then
            MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Try

    Return lngFK02_Search_SirskBnr
End Function

'********************************************************************************
'処 理 名：商品分類検索処理
'関 数 名：FK02_Search_HinBnr
'引    数：PI_HinBnrKbn   :商品分類1～6
'       ：PI_HinBnrCd   :商品分類検索項目のコード
'       ：PI_ShowDisp    :True  共通画面を開いて選択されたデータを取得する
'                        　  False 共通画面を開かず検索項目のコードを条件にデータを取得する
'戻 り 値：0   :成功
'　　　　　100 :データなし
'　　　　　-255:プログラムエラー
'処理説明：商品分類データを共通画面を起動し取得する
'********************************************************************************
Public Function FK02_Search_HinBnr(ByVal PI_HinBnrKbn As String,
                                   ByVal PI_HinBnrCd As String,
                                   ByVal PI_ShowDisp As Boolean) As Integer

    ' Product classification lookup with kinds "1" to "6". Unlike the customer and supplier
    ' versions, it trims the kind and records it in the result.
    Dim enmErr As Com01Def.Com01Err
    Dim strSQLTxt As String
    Dim rsDB As DataSet = Nothing
    Dim frmChild As FRM_FK02_002 = Nothing
    Dim lngFK02_Search_HinBnr As Integer = -255
    Dim strMSG As String = ""

    Try

        ' Trimming here means a kind such as " 3" still matches both the SQL condition and the
        ' Case "3" branch.
        PI_HinBnrKbn = Trim(PI_HinBnrKbn)
        PI_HinBnrCd = Trim(PI_HinBnrCd)

        'グローバル変数初期化
        gusrFK02_HinBnr.Initialize()

        strSQLTxt = ""
        strSQLTxt += "SELECT"
        strSQLTxt += " HIN_BNR_CD AS BNR_CD, "
        strSQLTxt += " HIN_BNR_NM AS BNR_NM "
        strSQLTxt += "FROM"
        strSQLTxt += " M51_HIN_BNR "
        strSQLTxt += "WHERE"
        ' The kind filter is always applied, so the dialog lists only codes of the chosen kind.
        strSQLTxt += " HIN_BNR_KBN = '" & Replace(PI_HinBnrKbn, "'", "''") & "' AND"

        If PI_ShowDisp = False Then
            strSQLTxt += " HIN_BNR_CD = '" & Replace(PI_HinBnrCd, "'", "''") & "' AND"
        End If

        strSQLTxt += " KAISYA_CD = '" & gstrKaiCd & "' "

        'SQL文格納
        If PI_ShowDisp = True Then
            ' Adds a sixth kind that the customer and supplier lookups do not have. Other values
            ' leave the mode unchanged.
            Select Case PI_HinBnrKbn
                Case "1"
                    genmFK02_Mode = FK02Mode.HinBnr1      '共通画面モード
                Case "2"
                    genmFK02_Mode = FK02Mode.HinBnr2      '共通画面モード
                Case "3"
                    genmFK02_Mode = FK02Mode.HinBnr3      '共通画面モード
                Case "4"
                    genmFK02_Mode = FK02Mode.HinBnr4      '共通画面モード
                Case "5"
                    genmFK02_Mode = FK02Mode.HinBnr5      '共通画面モード
                Case "6"
                    genmFK02_Mode = FK02Mode.HinBnr6      '共通画面モード
            End Select

            'グローバル領域にパラメータをセット
            gblnFK02_Select = False
            gstrFK02_Sql = strSQLTxt            'SQL文
            gblnFK02_initCd = PI_HinBnrCd       '初期選択商品分類コード

            '検索リスト表示
            frmChild = New FRM_FK02_002
            frmChild.ShowDialog()
            frmChild.Dispose()
            frmChild = Nothing
            If gblnFK02_Select = True Then
                lngFK02_Search_HinBnr = 0
            Else
                lngFK02_Search_HinBnr = 100
            End If
        Else
            'コード一致データ取得
            'レコード取得
            rsDB = New DataSet
            ' Nonzero results map to 15 (silent) or -255 (with a message), as elsewhere.
            enmErr = gcnnMain.ExecuteAdapter(strSQLTxt, rsDB, "")
            If enmErr <> 0 Then
                If enmErr = Com01Def.Com01Err.Inv Then      'DB接続エラー
                    lngFK02_Search_HinBnr = 15
                    strMSG = ""
                    Return lngFK02_Search_HinBnr
                End If
                strMSG = "商品分類マスタの読み込みに失敗しました。"
                Return lngFK02_Search_HinBnr
            End If

            With gusrFK02_HinBnr
                ' BNR_KBN comes from the trimmed parameter, not from the row, and is set only on
                ' the direct path. After a dialog lookup it keeps whatever Initialize left.
                .BNR_KBN = PI_HinBnrKbn
                .BNR_CD = CStr(rsDB.Tables(0).Rows(0)("BNR_CD")).Trim
                .BNR_NM = CStr(rsDB.Tables(0).Rows(0)("BNR_NM")).Trim
            End With
            rsDB.Dispose()
            rsDB = Nothing

            lngFK02_Search_HinBnr = 0

        End If


    Catch ex As Exception
        Dim st As New StackTrace()                   'スタックトレースオブジェクトを作成
        Dim sf As StackFrame = st.GetFrame(0)        'スタックフレームオブジェクトを取得(現在のメソッドのメソッド名を取得。引数0は現メソッドを表す)
        ' Reports the exception together with this function's type and name.
        strMSG = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                 sf.GetMethod().Name
    Finally

        Try
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            If rsDB IsNot Nothing Then
                rsDB.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' Shows a pending failure message after the disposals.
        If strMSG <> "" Then
            MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Try

    Return lngFK02_Search_HinBnr
End Function

'********************************************************************************
'処 理 名：倉庫分類検索処理
'関 数 名：FK02_Search_SoukoBnr
'引    数：-
'戻 り 値：0   :成功
'　　　　　100 :データなし
'　　　　　-255:プログラムエラー
'処理説明：倉庫分類データを共通画面を起動し取得する
'   PI_SoukoBnrCd :倉庫分類コード
'   PI_ShowDisp    :True  共通画面を開いて選択されたデータを取得する
'                   False 共通画面を開かず検索項目のコードを条件にデータを取得する
'********************************************************************************
Public Function FK02_Search_SoukoBnr(ByVal PI_SoukoBnrCd As String,
                                     ByVal PI_ShowDisp As Boolean) As Integer

    ' Same flow as the district lookup over M49_SOUKO_BNR, with no kind and no usage filter,
    ' filling gusrFK02_SoukoBnr.
    Dim enmErr As Com01Def.Com01Err
    Dim strSQLTxt As String
    Dim rsDB As DataSet = Nothing
    Dim frmChild As FRM_FK02_002 = Nothing
    Dim lngFK02_Search_SoukoBnr As Integer = -255
    Dim strMSG As String = ""

    Try

        PI_SoukoBnrCd = Trim(PI_SoukoBnrCd)

        'グローバル変数初期化
        gusrFK02_SoukoBnr.Initialize()

        strSQLTxt = ""
        strSQLTxt += "SELECT"
        strSQLTxt += " SOUKO_BNR_CD AS BNR_CD, "
        strSQLTxt += " SOUKO_BNR_NM AS BNR_NM "
        strSQLTxt += "FROM"
        strSQLTxt += " M49_SOUKO_BNR "
        strSQLTxt += "WHERE"

        ' The code condition is added only without the dialog; the company condition that follows
        ' closes the WHERE.
        If PI_ShowDisp = False Then
            strSQLTxt += " SOUKO_BNR_CD = '" & Replace(PI_SoukoBnrCd, "'", "''") & "' AND"
        End If

        strSQLTxt += " KAISYA_CD = '" & gstrKaiCd & "' "

        'SQL文格納
        If PI_ShowDisp = True Then
            'グローバル領域にパラメータをセット
            genmFK02_Mode = FK02Mode.SoukoBnr          '共通画面モード
            ' Reset before the dialog so only a selection made now returns 0.
            gblnFK02_Select = False
            gstrFK02_Sql = strSQLTxt            'SQL文
            ' The trimmed code is passed as the initial selection.
            gblnFK02_initCd = PI_SoukoBnrCd     '初期選択倉庫分類コード

            '検索リスト表示
            frmChild = New FRM_FK02_002
            frmChild.ShowDialog()
            frmChild.Dispose()
            frmChild = Nothing
            If gblnFK02_Select = True Then
                lngFK02_Search_SoukoBnr = 0
            Else
                lngFK02_Search_SoukoBnr = 100
            End If
        Else
            'コード一致データ取得
            'レコード取得
            rsDB = New DataSet
            ' 15 for Inv without a message; any other nonzero result keeps -255 and sets a
            ' message.
            enmErr = gcnnMain.ExecuteAdapter(strSQLTxt, rsDB, "")
            If enmErr <> 0 Then
                If enmErr = Com01Def.Com01Err.Inv Then      'DB接続エラー
                    lngFK02_Search_SoukoBnr = 15
                    strMSG = ""
                    Return lngFK02_Search_SoukoBnr
                End If
                strMSG = "倉庫分類マスタの読み込みに失敗しました。"
                Return lngFK02_Search_SoukoBnr
            End If

            With gusrFK02_SoukoBnr
                ' Takes the first row only; no row throws at Rows(0) and ends in the Catch.
                .BNR_CD = CStr(rsDB.Tables(0).Rows(0)("BNR_CD")).Trim
                .BNR_NM = CStr(rsDB.Tables(0).Rows(0)("BNR_NM")).Trim
            End With
            rsDB.Dispose()
            rsDB = Nothing

            lngFK02_Search_SoukoBnr = 0

        End If


    Catch ex As Exception
        Dim st As New StackTrace()                   'スタックトレースオブジェクトを作成
        Dim sf As StackFrame = st.GetFrame(0)        'スタックフレームオブジェクトを取得(現在のメソッドのメソッド名を取得。引数0は現メソッドを表す)
        ' Builds the message from the exception and this function's type and name.
        strMSG = ex.Message & vbCrLf & vbCrLf &
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                 sf.GetMethod().Name
    Finally

        Try
            If frmChild IsNot Nothing Then
                frmChild.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            If rsDB IsNot Nothing Then
                rsDB.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' Displayed only when a failure left text in strMSG.
        If strMSG <> "" Then
            MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Try

    ' Returns 0, 100, 15 or -255 as set along the path taken.
    Return lngFK02_Search_SoukoBnr
End Function


End Module
