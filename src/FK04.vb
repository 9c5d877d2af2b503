' Fills Ctl_GcColorCombo drop-downs from master tables, finds an entry's index in such a
' drop-down, and lists the installed printers. Each SetCombo function takes the same path: it
' clears every box passed in the ParamArray and can add a blank first entry. It then builds a
' SELECT by string concatenation, mostly filtered by the company code FK01.gstrKaiCd, and runs it
' through FK01.gcnnMain.ExecuteAdapter into a throw-away DataSet. Finally it adds one entry per
' row to each box and selects index 0. These functions report only through the return value (0 on
' success, 15 when the adapter returns Com01Err.Inv and that is not negative, -255 otherwise) and
' the ByRef PO_ErrMsg text, while FK04_GetComboSelectIndex and FK04_GetPrinter show their errors
' in a message box instead. FK01.gcnnMain and FK01.gstrKaiCd must be ready before any SetCombo
' call.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors

Module FK04
    ''' <summary>
    ''' Caption of the message boxes raised by FK04_GetComboSelectIndex and FK04_GetPrinter.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_FK04"

    ''' <summary>
    ''' 単位のコンボボックスをセットします
    ''' </summary>
    ''' <param name="PI_FirstBlank"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_CboBox"></param>
    ''' <returns></returns>
    Public Function FK04_SetCombo_Tani(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() as Object) As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim strSql As String
        Dim myDs As DataSet = Nothing
        Dim intI As Integer
        Dim i As Integer
        Dim intRet As Com01Def.Com01Err
        ' Result code: it stays -255 for any exception or negative adapter result, becomes 15 for
        ' Com01Err.Inv, and becomes 0 only after every box has been filled.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' UBound of an empty ParamArray is -1, so a call with no boxes skips both loops but
            ' still runs the query. A box that is not a Ctl_GcColorCombo makes CType throw, which
            ' lands in the Catch and returns -255. Boxes are cleared before the query, so after
            ' any later failure they are left empty or holding only the blank entry.
            For i = 0 To UBound(PO_CboBox)
                myCboBox = CType(PO_CboBox(i), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                '空白を入れる場合
                If (PI_FirstBlank = True) Then
                    ' The blank entry goes in first so that it sits at index 0 and is what
                    ' SelectedIndex = 0 picks further down.
                    myCboBox.AddList("", "")
                End If
            Next

            ' Builds SELECT A.TANI_CD, A.TANI_NM FROM M21_TANI AS A WHERE A.KAISYA_CD = '<company
            ' code>' ORDER BY A.TANI_CD; the leading or trailing space on each piece keeps the
            ' keywords apart when they are joined.
            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " A.TANI_CD, A.TANI_NM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M21_TANI AS A "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY"
            strSQL = strSQL & " A.TANI_CD"

            myDs = New DataSet
            ' A negative result counts as a read failure and is tested before Com01Err.Inv. In the
            ' Inv case this function returns 15 without setting PO_ErrMsg, so the caller gets an
            ' empty message.
            intRet = FK01.gcnnMain.ExecuteAdapter(strSQL, myDs, "")
            If intRet < 0 Then
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf intRet = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            End If

            For i = 0 To UBound(PO_CboBox)
                myCboBox = CType(PO_CboBox(i), Ctl_GcColorCombo)
                ' The same rows go into every box in TANI_CD order, with the trimmed name passed
                ' as the first AddList argument and the trimmed code as the second.
                For intI = 0 To myDs.Tables(0).Rows.Count - 1
                    myCboBox.AddList(myDs.Tables(0).Rows(intI)("TANI_NM").ToString.Trim, myDs.Tables(0).Rows(intI)("TANI_CD").ToString.Trim)
                Next
                ' Picks the blank entry when PI_FirstBlank is True, otherwise the first unit row.
                CType(PO_CboBox(i), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message ends with
            ' the module type and the function name after a blank line.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                ' Errors from Dispose are swallowed so that they cannot replace the result already
                ' decided in the Try block.
                If Not myDs Is Nothing Then myDs.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function


    ''' <summary>
    ''' 伝区のコンボボックスをセットします
    ''' </summary>
    ''' <param name="PI_FirstBlank"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_CboBox"></param>
    ''' <returns></returns>
    Public Function FK04_SetCombo_Denku(ByVal PI_FirstBlank As Boolean, ByVal PI_SiyoKbnCond As String, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            ' intCBCnt holds UBound, the last index rather than the count, and is -1 when no boxes
            ' are passed.
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            'Select文作成
            s = ""
            s = s & "SELECT"
            s = s & " A.DENKU_CD, A.DENKU_RM "
            s = s & "FROM"
            s = s & " C06_DENKU AS A "
            s = s & "WHERE"
            ' Only an exact "ON" or "OFF" adds a usage filter (SIYO_KBN = 1 or 0); any other
            ' value, Nothing included, lists every row. The trailing AND is always closed by the
            ' company condition appended next, e.g. "ON" gives WHERE A.SIYO_KBN = 1 AND
            ' A.KAISYA_CD = '...'.
            If PI_SiyoKbnCond = "ON" Then
                s = s & " A.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = "OFF" Then
                s = s & " A.SIYO_KBN = 0 AND"
            End If

            s = s & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            s = s & "ORDER BY"
            s = s & " A.DENKU_CD"

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            ' Unlike the unit version, the Com01Err.Inv case here also fills PO_ErrMsg, so the
            ' caller receives both 15 and a message.
            If c < 0 Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15
                PO_ErrMsg = "伝区マスタにデータが登録されていません。"
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    ' DENKU_RM is passed as the first AddList argument and DENKU_CD as the second,
                    ' in DENKU_CD order.
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("DENKU_RM").ToString.Trim, dsData.Tables(0).Rows(i)("DENKU_CD").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 伝区のコンボボックスをセットします
    ''' </summary>
    ''' <param name="PI_FirstBlank"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_CboBox"></param>
    ''' <returns></returns>
    Public Function FK04_SetCombo_Denku_2(ByVal PI_FirstBlank As Boolean, Byval PI_DenBnrCd As String, ByVal PI_SiyoKbnCond As String, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            s = ""
            s = s & "SELECT"
            s = s & " A.DENKU_CD, A.DENKU_RM "
            s = s & "FROM"
            s = s & " C06_DENKU AS A "
            s = s & "WHERE"
            ' Trim lets Nothing or whitespace-only input skip this filter, but the value itself is
            ' inserted untrimmed, with each single quote doubled so that it stays inside the SQL
            ' literal. For example, PI_DenBnrCd "5" with PI_SiyoKbnCond "ON" gives WHERE
            ' A.DEN_BNR_CD = '5' AND A.SIYO_KBN = 1 AND A.KAISYA_CD = '...'.
            If Trim(PI_DenBnrCd) <> "" Then
                s = s & " A.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = "ON" Then
                s = s & " A.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = "OFF" Then
                s = s & " A.SIYO_KBN = 0 AND"
            End If
            s = s & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            s = s & "ORDER BY"
            s = s & " A.DENKU_CD"

            dsData = New DataSet
            ' Failure handling matches FK04_SetCombo_Denku: a negative result is a read failure,
            ' and Com01Err.Inv returns 15 together with a message.
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15
                PO_ErrMsg = "伝区マスタにデータが登録されていません。"
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("DENKU_RM").ToString.Trim, dsData.Tables(0).Rows(i)("DENKU_CD").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 事業所のコンボボックスをセットします
    ''' </summary>
    ''' <param name="PI_FirstBlank"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_CboBox"></param>
    ''' <returns></returns>
    Public Function FK04_SetCombo_Jigyou(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() as Object) As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim strSql As String
        Dim myDs As DataSet = Nothing
        Dim intI As Integer
        Dim i As Integer
        Dim intRet As Com01Def.Com01Err
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            For i = 0 To UBound(PO_CboBox)
                myCboBox = CType(PO_CboBox(i), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                '空白を入れる場合
                If (PI_FirstBlank = True) Then
                    myCboBox.AddList("", "")
                End If
            Next

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " A.JIGYOU_CD, A.JIGYOU_RM "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M20_JIGYOUSYO AS A "
            strSQL = strSQL & "WHERE"
            ' Offices are limited to the current company and sorted by JIGYOU_CD.
            strSQL = strSQL & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY"
            strSQL = strSQL & " A.JIGYOU_CD"

            myDs = New DataSet
            intRet = FK01.gcnnMain.ExecuteAdapter(strSQL, myDs, "")
            If intRet < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf intRet = Com01Def.Com01Err.Inv Then
                intRtn = 15
                PO_ErrMsg = "事業所マスタにデータが登録されていません。"
                Exit Try
            End If

            Dim paamJigyou(myDs.Tables(0).Rows.Count - 1) As GrapeCity.Win.Editors.SubItem

            ' PO_CboBox.Length - 1 equals UBound, so this loop covers the same boxes as the
            ' clearing loop above.
            For i = 0 To PO_CboBox.Length - 1
                myCboBox = CType(PO_CboBox(i), Ctl_GcColorCombo)
                For intI = 0 To myDs.Tables(0).Rows.Count - 1
                    myCboBox.AddList(myDs.Tables(0).Rows(intI)("JIGYOU_RM").ToString.Trim, myDs.Tables(0).Rows(intI)("JIGYOU_CD").ToString.Trim)
                Next
                CType(PO_CboBox(i), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If Not myDs Is Nothing Then myDs.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function

    '***************************************
    '   商品種別コンボボックスセット処理
    '***************************************
    Public Function FK04_SetCombo_HinSyu(ByVal PI_FirstBlank As Boolean, Byval PI_DenBnrCd As String, ByRef PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)

            ' The division code is checked before any box is touched. An unknown code, or Nothing,
            ' which Trim turns into "", returns -255 with a message and leaves the boxes' existing
            ' items in place.
            Select Case Trim(PI_DenBnrCd)
                Case "0" '発注
                Case "1" '資材入庫
                Case "4" '受発注明細
                Case "5" '売上
                Case "7" '入金入力
                Case "A" '生産実績入力
                Case Else
                    PO_ErrMsg = "伝票分類の指定が間違っています"
                    Exit Try
            End Select

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            'Select文作成
            s = ""
            s = s & "SELECT"
            s = s & " A.HIN_SYU_CD, A.HIN_SYU_RM "
            s = s & "FROM"
            s = s & " M62_HIN_SYU AS A "
            s = s & "WHERE"

            'WHERE句作成
            Select Case Trim(PI_DenBnrCd)
                Case "0" '発注
                    s = s & " A.SIYO_HTU = 1 AND "
                Case "1" '資材入庫
                    s = s & " A.SIYO_SIR = 1 AND "
                Case "4" '受発注明細
                    s = s & " A.SIYO_JYU = 1 AND "
                Case "5" '売上
                    s = s & " A.SIYO_URI = 1 AND "
                Case "7" '入金入力
                    s = s & " A.SIYO_NSK = 1 AND "
                Case "A" '生産実績入力
                    s = s & " A.SIYO_PRD = 1 AND "
            End Select

            s = s & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            s = s & "ORDER BY"

            'ORDER句作成
            Select Case Trim(PI_DenBnrCd)
                Case "0" '発注
                    s = s & " A.JUNJO_HTU, A.HIN_SYU_CD"
                Case "1" '資材入庫
                    s = s & " A.JUNJO_SIR, A.HIN_SYU_CD"
                Case "4" '受発注明細
                    s = s & " A.JUNJO_JYU, A.HIN_SYU_CD"
                Case "5" '売上
                    s = s & " A.JUNJO_URI, A.HIN_SYU_CD"
                Case "7" '入金入力
                    s = s & " A.JUNJO_NSK, A.HIN_SYU_CD"
                Case "A" '生産実績入力
                    s = s & " A.JUNJO_PRD, A.HIN_SYU_CD"
            End Select

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("HIN_SYU_RM").ToString.Trim, dsData.Tables(0).Rows(i)("HIN_SYU_CD").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 課税売上区分のコンボボックスをセットします。
    ''' </summary>
    ''' <param name="PI_FirstBlank"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_CboBox"></param>
    ''' <returns></returns>
    Public Function FK04_SetCombo_KazeiUri(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            s = ""
            s = s & "SELECT"
            s = s & " A.KAZEI, A.KAZEI_RM "
            s = s & "FROM"
            s = s & " M01_KAZEI_HD AS A "
            ' There is no company condition, so the rows come from M01_KAZEI_HD for ZEIBUN = 1
            ' whatever FK01.gstrKaiCd holds; FK04_SetCombo_KazeiSir runs the same query with
            ' ZEIBUN = 2.
            s = s & "WHERE"
            s = s & " A.ZEIBUN = 1 "
            s = s & "ORDER BY"
            s = s & " A.KAZEI "

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15
                PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    ' KAZEI_RM is the first AddList argument and KAZEI the second, sorted by
                    ' KAZEI.
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("KAZEI_RM").ToString.Trim, dsData.Tables(0).Rows(i)("KAZEI").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 課税仕入区分のコンボボックスをセットします。
    ''' </summary>
    ''' <param name="PI_FirstBlank"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PO_CboBox"></param>
    ''' <returns></returns>
    Public Function FK04_SetCombo_KazeiSir(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            s = ""
            s = s & "SELECT"
            s = s & " A.KAZEI, A.KAZEI_RM "
            s = s & "FROM"
            s = s & " M01_KAZEI_HD AS A "
            s = s & "WHERE"
            ' Only this number differs from FK04_SetCombo_KazeiUri; the columns, order and
            ' messages are the same.
            s = s & " A.ZEIBUN = 2 "
            s = s & "ORDER BY"
            s = s & " A.KAZEI "

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15

                PO_ErrMsg = "課税区分マスタにデータが登録されていません。"
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("KAZEI_RM").ToString.Trim, dsData.Tables(0).Rows(i)("KAZEI").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' コンボボックスの中から、指定の値を検索し、インデックスを取得する
    ''' </summary>
    ''' <param name="PO_CboBox">コンボボックス</param>
    ''' <param name="PI_Value">検索値</param>
    ''' <param name="PI_SelectOn">該当インデックスの選択有無 True ： 選択する</param>
    ''' <param name="PI_DefaultIndex">未検索時のデフォルトインデックス 省略時は非選択(-1)</param>
    ''' <param name="PI_TagOrText">   0 : Tagの値で比較 1 : Textの値で比較 </param>
    ''' <returns>該当インデックス</returns>
    ''' <remarks></remarks>
    Public Function FK04_GetComboSelectIndex(ByRef PO_CboBox As Object, ByVal PI_Value As String, ByVal PI_SelectOn As Boolean, Optional ByVal PI_DefaultIndex As Integer = -1, Optional ByVal PI_TagOrText As Integer = 0) As Integer
        Dim strMessage As String = ""
        Dim myCboBox As Ctl_GcColorCombo
        ' The function name serves as the result variable. It starts at PI_DefaultIndex and keeps
        ' that value when nothing matches or an error occurs before selection.
        FK04_GetComboSelectIndex = PI_DefaultIndex
        Try
            ' A Nothing box is reported by the message box in Finally, and the default index is
            ' returned without anything being changed.
            If PO_CboBox Is Nothing Then
                strMessage = "対象のコンボボックスがNothingです"
                Exit Try
            End If
            ' DirectCast needs an actual Ctl_GcColorCombo or a derived type; anything else throws
            ' and is reported through the Catch.
            myCboBox = DirectCast(PO_CboBox, Ctl_GcColorCombo)
            Dim i As Integer
            ' Linear scan where the first match wins: the trimmed Tag (PI_TagOrText 0) or the
            ' trimmed Text (any other PI_TagOrText) is compared with the trimmed PI_Value, so a
            ' value of " 01 " matches a Tag of "01". Items whose Tag or Text is Nothing never
            ' match.
            For i = 0 To myCboBox.Items.Count - 1
                If PI_TagOrText = 0 Then
                    ''Tagの値で比較
                    If myCboBox.Items.Item(i).Tag Is Nothing Then
                        ''非該当
                        Continue For
                    End If
                    If myCboBox.Items.Item(i).Tag.ToString.Trim = PI_Value.Trim Then
                        FK04_GetComboSelectIndex = i
                        Exit For
                    End If
                Else
                    ''Textの値で比較
                    If myCboBox.Items.Item(i).Text Is Nothing Then
                        ''非該当
                        Continue For
                    End If
                    If myCboBox.Items.Item(i).Text.Trim = PI_Value.Trim Then
                        FK04_GetComboSelectIndex = i
                        Exit For
                    End If
                End If
            Next i
            ''該当インデックス選択
            If PI_SelectOn Then
                If myCboBox.Items.Count > 0 Then
                    ''非選択でない場合
                    If myCboBox.Items.Count > FK04_GetComboSelectIndex Then
                        myCboBox.SelectedIndex = FK04_GetComboSelectIndex
                    Else
                        myCboBox.SelectedIndex = 0
                        FK04_GetComboSelectIndex = 0
                    End If
                Else
                    ' With no items there is nothing to select, so -1 is both set and returned
                    ' whatever the default was.
                    myCboBox.SelectedIndex = -1
                    FK04_GetComboSelectIndex = -1
                End If
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            ' Errors surface only as this message box, and the return value does not separate a
            ' failure from a search that found nothing.
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***************************************
    '   口座コンボボックスセット処理
    '***************************************
    Public Function FK04_SetCombo_Koza(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            'Select文作成
            s = ""
            s = s & "SELECT"
            s = s & " A.KOZA_CD, A.KOZA_NM "
            s = s & "FROM"
            s = s & " M24_KOZA AS A "
            s = s & "WHERE"
            ' Accounts are limited to the current company and sorted by KOZA_CD.
            s = s & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            s = s & "ORDER BY"
            s = s & " A.KOZA_CD"

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("KOZA_NM").ToString.Trim, dsData.Tables(0).Rows(i)("KOZA_CD").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    '***************************************
    '   敬称コンボボックスセット処理
    '***************************************
    Public Function FK04_SetCombo_Keisyo(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            'Select文作成
            s = ""
            s = s & "SELECT"
            s = s & " A.KEISYO_CD, A.KEISYO_NM "
            s = s & "FROM"
            s = s & " M22_KEISYO AS A "
            s = s & "WHERE"
            ' Honorifics are limited to the current company and sorted by KEISYO_CD.
            s = s & " A.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            s = s & "ORDER BY"
            s = s & " A.KEISYO_CD"

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                ' Com01Err.Inv returns 15 without setting a message.
                intRtn = 15
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    myCboBox.AddList(dsData.Tables(0).Rows(i)("KEISYO_NM").ToString.Trim, dsData.Tables(0).Rows(i)("KEISYO_CD").ToString.Trim)
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    '***************************************
    '   入金幹事グループ
    '***************************************
    Public Function FK04_SetCombo_NyukinGrp(ByVal PI_FirstBlank As Boolean, Byref PO_ErrMsg As String, ByVal ParamArray PO_CboBox() As Object) As Integer
        Dim c As Com01Def.Com01Err
        Dim s As String
        Dim dsData As DataSet = Nothing
        Dim i, j As Integer
        Dim myCboBox As Ctl_GcColorCombo
        Dim intCBCnt As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'コンボボックスのインスタンスの数を取得
            intCBCnt = UBound(PO_CboBox)
            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                myCboBox.Items.Clear()
                If PI_FirstBlank Then
                    myCboBox.AddList("", "")
                End If
            Next

            s = ""
            s = s & "SELECT"
            ' DISTINCT yields one row per group value found among the company's M32_TOKSK rows;
            ' this query uses no table alias, unlike the other lookups.
            s = s & " DISTINCT NYUKIN_GRP_KBN "
            s = s & "FROM"
            s = s & " M32_TOKSK "
            s = s & "WHERE"
            s = s & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            s = s & "ORDER BY"
            s = s & " NYUKIN_GRP_KBN"

            dsData = New DataSet
            c = FK01.gcnnMain.ExecuteAdapter(s, dsData, "")
            If c < 0 Then
                PO_ErrMsg = "入金ｸﾞﾙｰﾌﾟの取得に失敗しました。"
                Exit Try
            ElseIf c = Com01Def.Com01Err.Inv Then
                intRtn = 15
                Exit Try
            End If

            For j = 0 To intCBCnt
                myCboBox = CType(PO_CboBox(j), Ctl_GcColorCombo)
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    ' Rows whose value is empty after trimming are skipped, and that covers
                    ' database nulls too, since DBNull converts to an empty string. The same value
                    ' serves as both the display text and the code. For example, stored values "",
                    ' "A" and "B" give entries A and B after any blank entry.
                    If dsData.Tables(0).Rows(i)("NYUKIN_GRP_KBN").ToString.Trim <> "" Then
                        myCboBox.AddList(dsData.Tables(0).Rows(i)("NYUKIN_GRP_KBN").ToString.Trim, dsData.Tables(0).Rows(i)("NYUKIN_GRP_KBN").ToString.Trim)
                    End If
                Next
                CType(PO_CboBox(j), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function

    '-----------------------------------------------------------------------
    '機能　スプレッドコントロールに表示するプリンターの設定を行う為
    '      インストールされているプリンター名称を返す
    '引数　PO_DefaultPrinter ：デフォルトプリンター名称
    '      　PO_DefaultPrinter = Nothing の時　変化しません。
    '      　　　　　　　　　　　　　　　　　デフォルトプリンター名称が
    '      　　　　　　　　　　　　　　　　　 既定のPrintDocumentから取得
    'Arr：戻り値   ：プリンター名称配列
    '-----------------------------------------------------------------------
    Public Function FK04_GetPrinter( _
        Optional ByRef PO_DefaultPrinter As String = Nothing _
    ) As String()

        Dim strMsg As String = ""
        '戻り値インスタンス生成
        Dim strPrinter() As String = New String() {}

        Try
            'コレクションからプリンター名称を取り出し、配列に格納
            For Each strPtr As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                ' Grows the array by one element per printer while keeping the earlier names, so
                ' the order matches InstalledPrinters.
                ReDim Preserve strPrinter(strPrinter.Length)
                strPrinter(strPrinter.Length - 1) = strPtr
            Next

            'デフォルトのプリンター取得
            If Not PO_DefaultPrinter Is Nothing Then
                With New System.Drawing.Printing.PrintDocument
                    Try
                        PO_DefaultPrinter = .PrinterSettings.PrinterName
                    Catch ex As Exception

                    Finally
                        ' Dispose runs whether or not the name could be read.
                        .Dispose()
                    End Try
                End With
            End If

            'インストールされているプリンターが０件の場合処理終了
            If strPrinter.Length = 0 Then
                strMsg = "プリンタードライバがインストールされていません"
                Exit Try
            Else

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' Any exception is shown by the message box in Finally, and the names collected up to
            ' that point are returned.
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString() & vbNewLine & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return strPrinter

    End Function

End Module
