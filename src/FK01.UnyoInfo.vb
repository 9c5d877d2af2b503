' Reads, writes and deletes per-program setting rows in the C15_UNYO table, and also provides a
' rounding wrapper, a monthly execution log writer and a default-printer switch. Every C15_UNYO
' statement is limited to the company code in gstrKaiCd. Each statement is built by string
' concatenation, with caller strings passed through Com06_ForSql, and run on the shared connection
' gcnnMain. The database functions return 0 on success and -255 on failure, with the reason in
' PO_ErrMsg; the two readers return 15 when no data is found. The write overloads read the row
' under an update lock first, then choose between INSERT and UPDATE based on that read.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Imports System.Security.Cryptography

Imports GrapeCity.Spreadsheet

Partial Public Module FK01

#Region "運用情報取得"
    ''' <summary>
    ''' Appends one gtypUnyoInfo per matching row to PO_Unyo and never clears the list, so existing
    ''' entries are kept. PI_TanCd and PI_UnyoKey are optional filters, and an empty value adds no
    ''' condition.
    ''' </summary>
    Public Function FK01_GetUnyoInfo(PI_PgId As String, PI_TanCd As String, PI_UnyoKey As String, ByRef PO_Unyo As List(Of gtypUnyoInfo), ByRef PO_ErrMsg As String) As Integer

        Dim MyGcom As Com01Def.Com01Err
        Dim rtn As Integer = -255

        Dim MySql As String
        Dim MyDs As DataSet = Nothing
        Dim i As Integer
        Dim mytyp As New gtypUnyoInfo

        Try

            PO_ErrMsg = ""

            ' This reader requires a program ID, whereas FK01_GetUnyoInfoOne accepts an empty one
            ' and then searches every program.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            MySql = ""
            MySql = MySql & "SELECT "
            MySql = MySql & " UY.TAN_CD, "
            MySql = MySql & " UY.UNYO_KEY, "
            MySql = MySql & " UY.KEY_NM, "
            MySql = MySql & " UY.UNYO_VAL, "
            MySql = MySql & " UY.HENKO_OK, "
            MySql = MySql & " UY.HYOJI_OK, "
            MySql = MySql & " UY.BIKOU_1, "
            MySql = MySql & " UY.BIKOU_2, "
            MySql = MySql & " UY.BIKOU_3 "

            MySql = MySql & "FROM "
            MySql = MySql & " C15_UNYO AS UY "

            ' Each optional filter ends with " AND " and the company clause always comes last, so
            ' the chain never ends on a dangling AND. For example, PgId "A", TanCd "" and UnyoKey
            ' "K" give WHERE UY.PG_ID = 'A' AND UY.UNYO_KEY = 'K' AND UY.KAISYA_CD = '…'.
            MySql = MySql & "WHERE "
            If PI_PgId <> "" Then
                MySql = MySql & " UY.PG_ID = '" & Com06_ForSql(PI_PgId, False) & "' AND "
            End If
            If PI_TanCd <> "" Then
                MySql = MySql & " UY.TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            End If
            If PI_UnyoKey <> "" Then
                MySql = MySql & " UY.UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            End If
            MySql = MySql & " UY.KAISYA_CD = '" & gstrKaiCd & "' "

            MySql = MySql & " ORDER BY UY.PG_ID, UY.UNYO_KEY, UY.TAN_CD "

            MyDs = New DataSet()
            MyGcom = gcnnMain.ExecuteAdapter(MySql, MyDs, "")
            If MyGcom <> 0 Then
                ' The no-data result returns 15 and leaves PO_ErrMsg empty, so callers can tell
                ' "nothing stored" apart from a read error.
                If MyGcom = Com01Def.Com01Err.Inv Then    'データ未存在の場合
                    rtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
                Exit Try
            End If

            With MyDs.Tables(0)
                For i = 0 To .Rows.Count - 1
                    With .Rows(i)
                        ' PG_ID is not selected, so the PI_PgId argument is stored as each row's
                        ' program ID; every row already matches it through the WHERE clause. The
                        ' two flag columns are converted to Integer before being handed to
                        ' SetItem.
                        mytyp.SetItem(.Item("TAN_CD"), PI_PgId, .Item("UNYO_KEY"), .Item("KEY_NM"), .Item("UNYO_VAL") _
                                      , CType(.Item("HENKO_OK"), Integer), CType(.Item("HYOJI_OK"), Integer) _
                                      , .Item("BIKOU_1"), .Item("BIKOU_2"), .Item("BIKOU_3"))

                        PO_Unyo.Add(mytyp)
                    End With
                Next
            End With

            ' Setting MyDs to Nothing here keeps the Finally block from disposing it a second
            ' time.
            MyDs.Dispose()
            MyDs = Nothing

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the module type and method name;
            ' rtn keeps -255.
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            Try
                If IsNothing(MyDs) = False Then
                    MyDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn

    End Function

    '運用情報取得（存在した場合のみ処理）
    Public Function FK01_GetUnyoInfoOne(PI_PgId As String, PI_TanCd As String, PI_UnyoKey As String, ByRef PO_UnyoVal As String, ByRef PO_ErrMsg As String _
                                     , Optional PI_Bikou1 As String = "" _
                                    , Optional PI_Bikou2 As String = "" _
                                    , Optional PI_Bikou3 As String = "") As Integer

        Dim MyGcom As Com01Def.Com01Err
        Dim rtn As Integer = -255

        Dim MySql As String
        Dim MyDs As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Both outputs are cleared first, so on any non-zero return the caller sees an empty
            ' value.
            PO_UnyoVal = ""

            MySql = ""
            MySql = MySql & "SELECT "
            MySql = MySql & " UY.TAN_CD, "
            MySql = MySql & " UY.UNYO_KEY, "
            MySql = MySql & " UY.UNYO_VAL, "
            MySql = MySql & " UY.HENKO_OK, "
            MySql = MySql & " UY.HYOJI_OK, "
            MySql = MySql & " UY.BIKOU_1, "
            MySql = MySql & " UY.BIKOU_2, "
            MySql = MySql & " UY.BIKOU_3 "

            MySql = MySql & "FROM "
            MySql = MySql & " C15_UNYO AS UY "

            MySql = MySql & "WHERE "
            If PI_PgId <> "" Then
                MySql = MySql & " UY.PG_ID = '" & Com06_ForSql(PI_PgId, False) & "' AND "
            End If
            If PI_TanCd <> "" Then
                MySql = MySql & " UY.TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            End If
            If PI_UnyoKey <> "" Then
                MySql = MySql & " UY.UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            End If

            ' The optional note filters narrow the match further; an omitted note adds no
            ' condition rather than requiring an empty column.
            If PI_Bikou1 <> "" Then
                MySql = MySql & " UY.BIKOU_1 = '" & Com06_ForSql(PI_Bikou1, False) & "' AND "
            End If
            If PI_Bikou2 <> "" Then
                MySql = MySql & " UY.BIKOU_2 = '" & Com06_ForSql(PI_Bikou2, False) & "' AND "
            End If
            If PI_Bikou3 <> "" Then
                MySql = MySql & " UY.BIKOU_3 = '" & Com06_ForSql(PI_Bikou3, False) & "' AND "
            End If

            MySql = MySql & " UY.KAISYA_CD = '" & gstrKaiCd & "' "

            ' Only the first row is used, so this ordering decides which one wins when the filters
            ' match several. For example, with an empty PI_TanCd, the rows for one program and key
            ' sort by TAN_CD and the lowest TAN_CD is returned.
            MySql = MySql & " ORDER BY UY.PG_ID, UY.UNYO_KEY, UY.TAN_CD "

            MyDs = New DataSet()
            MyGcom = gcnnMain.ExecuteAdapter(MySql, MyDs, "")
            If MyGcom <> 0 Then
                If MyGcom = Com01Def.Com01Err.Inv Then    'データ未存在の場合
                    rtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' A zero result is taken to mean at least one row exists. If the table comes back
            ' empty anyway, Rows(0) throws, and the Catch turns that into -255 with the exception
            ' text.
            PO_UnyoVal = MyDs.Tables(0).Rows(0).Item("UNYO_VAL")

            MyDs.Dispose()
            MyDs = Nothing

            rtn = 0

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            Try
                If IsNothing(MyDs) = False Then
                    MyDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn

    End Function

#End Region

#Region "運用情報書込み"
    ''' <summary>
    ''' Saves one setting row keyed by company, PGID, TAN_CD and UNYO_KEY. It updates the row when
    ''' the locked read finds it and inserts it otherwise. The structure is passed ByRef but is not
    ''' modified.
    ''' </summary>
    Public Function FK01_WriteUnyoInfo(ByRef PI_Unyo As gtypUnyoInfo, ByRef PO_ErrMsg As String) As Integer

        Dim MyGcom As Com01Def.Com01Err
        Dim rtn As Integer = -255

        Dim MySql As String
        Dim MyDs As DataSet = Nothing
        Dim locntRtn As Integer

        Try

            PO_ErrMsg = ""

            ' Only the key is required. An empty TAN_CD or PGID is written as an empty string and
            ' matches existing rows whose column is empty.
            If PI_Unyo.UNYO_KEY = "" Then
                PO_ErrMsg = "運用設定KEYが指定されていません"
                Exit Try
            End If

            MySql = ""
            ' In SQL Server, the UPDLOCK hint makes another session's UPDLOCK read of the same key
            ' wait until this transaction ends. Within one transaction, that keeps two writers
            ' from both seeing "not found" and both inserting.
            MySql = MySql & "SELECT * FROM C15_UNYO WITH (UPDLOCK) "
            '一意のインデックスにて排他制御
            MySql = MySql & " WHERE "
            MySql = MySql & " UNYO_KEY = '" & Com06_ForSql(PI_Unyo.UNYO_KEY, False) & "' AND "
            MySql = MySql & " TAN_CD = '" & Com06_ForSql(PI_Unyo.TAN_CD, False) & "' AND "
            MySql = MySql & " PG_ID = '" & Com06_ForSql(PI_Unyo.PGID, False) & "' AND "
            MySql = MySql & " KAISYA_CD = '" & gstrKaiCd & "' "

            MyDs = New DataSet()
            MyGcom = gcnnMain.ExecuteAdapter(MySql, MyDs, "")
            ' Only negative codes count as failure here. Com01Err.Inv must therefore be
            ' non-negative, or the insert branch below could never be reached.
            If MyGcom < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            MyDs.Dispose()
            MyDs = Nothing

            ' The not-found code leads to INSERT. Zero, and any other non-negative code, leads to
            ' UPDATE.
            If MyGcom = Com01Def.Com01Err.Inv Then
                'データ追加
                MySql = ""
                MySql = MySql & "INSERT INTO C15_UNYO "
                MySql = MySql & "("
                MySql = MySql & " KAISYA_CD, "
                MySql = MySql & " PG_ID, "
                MySql = MySql & " TAN_CD,"
                MySql = MySql & " UNYO_KEY, "
                MySql = MySql & " UNYO_VAL, "
                MySql = MySql & " HENKO_OK, "
                MySql = MySql & " HYOJI_OK, "
                MySql = MySql & " BIKOU_1, "
                MySql = MySql & " BIKOU_2, "
                MySql = MySql & " BIKOU_3, "
                ' Both the registration and maintenance stamps come from the server clock through
                ' two separate GetSvrTime calls. CNTER is not listed, so its initial value comes
                ' from the table definition.
                MySql = MySql & " TRK_YMD, "
                MySql = MySql & " MNT_YMD, "
                MySql = MySql & " INPMAN "
                MySql = MySql & ") VALUES ( "

                MySql = MySql & "'" & gstrKaiCd & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.PGID, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.TAN_CD, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.UNYO_KEY, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.UNYO_VAL, False) & "', "
                ' The Boolean flags are stored as the integers 1 and 0, which matches the CType(…,
                ' Integer) conversion used when reading.
                If PI_Unyo.HENKO_OK = True Then
                    MySql = MySql & " 1, "
                Else
                    MySql = MySql & " 0, "
                End If
                If PI_Unyo.HYOJI_OK = True Then
                    MySql = MySql & " 1, "
                Else
                    MySql = MySql & " 0, "
                End If
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.BIKOU_1, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.BIKOU_2, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Unyo.BIKOU_3, False) & "', "
                MySql = MySql & "'" & gcnnMain.GetSvrTime(False) & "', "
                MySql = MySql & "'" & gcnnMain.GetSvrTime(False) & "', "
                MySql = MySql & "'" & gstrInpMan & "' "
                MySql = MySql & ")"

                MyGcom = gcnnMain.RunSql(MySql, locntRtn)
                If MyGcom <> 0 Then
                    PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                    Exit Try
                End If

            Else
                'データ更新
                MySql = ""
                ' The update overwrites the value, both flags and all three notes. It leaves
                ' TRK_YMD untouched, so the original registration stamp survives.
                MySql = MySql & "UPDATE C15_UNYO SET "
                MySql = MySql & " UNYO_VAL = '" & Com06_ForSql(PI_Unyo.UNYO_VAL, False) & "', "
                If PI_Unyo.HENKO_OK = True Then
                    MySql = MySql & " HENKO_OK = 1, "
                Else
                    MySql = MySql & " HENKO_OK = 0, "
                End If
                If PI_Unyo.HYOJI_OK = True Then
                    MySql = MySql & " HYOJI_OK = 1, "
                Else
                    MySql = MySql & " HYOJI_OK = 0, "
                End If

                MySql = MySql & " BIKOU_1 = '" & Com06_ForSql(PI_Unyo.BIKOU_1, False) & "', "
                MySql = MySql & " BIKOU_2 = '" & Com06_ForSql(PI_Unyo.BIKOU_2, False) & "', "
                MySql = MySql & " BIKOU_3 = '" & Com06_ForSql(PI_Unyo.BIKOU_3, False) & "', "
                MySql = MySql & " MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', "
                MySql = MySql & " INPMAN = '" & gstrInpMan & "', "
                ' CNTER grows by one on every update and is never reset by this code.
                MySql = MySql & " CNTER = CNTER+1 "
                MySql = MySql & "WHERE "
                MySql = MySql & " UNYO_KEY = '" & Com06_ForSql(PI_Unyo.UNYO_KEY, False) & "' AND "
                MySql = MySql & " TAN_CD = '" & Com06_ForSql(PI_Unyo.TAN_CD, False) & "' AND "
                MySql = MySql & " PG_ID = '" & Com06_ForSql(PI_Unyo.PGID, False) & "' AND "
                MySql = MySql & " KAISYA_CD = '" & gstrKaiCd & "' "

                MyGcom = gcnnMain.RunSql(MySql, locntRtn)
                If MyGcom <> 0 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If

            End If

            rtn = 0

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            Try
                If IsNothing(MyDs) = False Then
                    MyDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Same insert-or-update logic as the structure overload, but takes the fields one by one.
    ''' Because the optional flags default to True and the notes to "", a call that omits them
    ''' blanks existing notes and re-enables both flags on update.
    ''' </summary>
    Public Function FK01_WriteUnyoInfo(ByRef PI_Pgid As String, ByRef PI_TanCd As String, ByRef PI_UnyoKey As String, ByRef PI_UnyoVal As String, ByRef PO_ErrMsg As String _
                                       , Optional PI_HenkoOk As Boolean = True _
                                    , Optional PI_HyojiOk As Boolean = True _
                                    , Optional PI_Bikou1 As String = "" _
                                    , Optional PI_Bikou2 As String = "" _
                                    , Optional PI_Bikou3 As String = "") As Integer

        Dim MyGcom As Com01Def.Com01Err
        Dim rtn As Integer = -255

        Dim MySql As String
        Dim MyDs As DataSet = Nothing
        Dim locntRtn As Integer

        Try

            PO_ErrMsg = ""

            ' The same key-only guard as the other overload applies: an empty program ID or TAN_CD
            ' is stored and matched as an empty string.
            If PI_UnyoKey = "" Then
                PO_ErrMsg = "運用設定KEYが指定されていません"
                Exit Try
            End If

            MySql = ""
            MySql = MySql & "SELECT * FROM C15_UNYO WITH (UPDLOCK) "
            '一意のインデックスにて排他制御
            MySql = MySql & " WHERE "
            MySql = MySql & " UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            MySql = MySql & " TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            MySql = MySql & " PG_ID = '" & Com06_ForSql(PI_Pgid, False) & "' AND "
            MySql = MySql & " KAISYA_CD = '" & gstrKaiCd & "' "

            MyDs = New DataSet()
            MyGcom = gcnnMain.ExecuteAdapter(MySql, MyDs, "")
            ' As in the other overload, only a negative code stops the write. The not-found code
            ' must pass this check to reach the INSERT.
            If MyGcom < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            MyDs.Dispose()
            MyDs = Nothing

            If MyGcom = Com01Def.Com01Err.Inv Then
                'データ追加
                MySql = ""
                MySql = MySql & "INSERT INTO C15_UNYO "
                MySql = MySql & "("
                MySql = MySql & " KAISYA_CD, "
                MySql = MySql & " PG_ID, "
                MySql = MySql & " TAN_CD,"
                MySql = MySql & " UNYO_KEY, "
                MySql = MySql & " UNYO_VAL, "
                MySql = MySql & " HENKO_OK, "
                MySql = MySql & " HYOJI_OK, "
                MySql = MySql & " BIKOU_1, "
                MySql = MySql & " BIKOU_2, "
                MySql = MySql & " BIKOU_3, "
                MySql = MySql & " TRK_YMD, "
                MySql = MySql & " MNT_YMD, "
                MySql = MySql & " INPMAN "
                MySql = MySql & ") VALUES ( "

                MySql = MySql & "'" & gstrKaiCd & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Pgid, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_TanCd, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_UnyoKey, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_UnyoVal, False) & "', "
                If PI_HenkoOk = True Then
                    MySql = MySql & " 1, "
                Else
                    MySql = MySql & " 0, "
                End If
                If PI_HyojiOk = True Then
                    MySql = MySql & " 1, "
                Else
                    MySql = MySql & " 0, "
                End If
                MySql = MySql & "'" & Com06_ForSql(PI_Bikou1, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Bikou2, False) & "', "
                MySql = MySql & "'" & Com06_ForSql(PI_Bikou3, False) & "', "
                MySql = MySql & "'" & gcnnMain.GetSvrTime(False) & "', "
                MySql = MySql & "'" & gcnnMain.GetSvrTime(False) & "', "
                MySql = MySql & "'" & gstrInpMan & "' "
                MySql = MySql & ")"

                MyGcom = gcnnMain.RunSql(MySql, locntRtn)
                If MyGcom <> 0 Then
                    PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                    Exit Try
                End If

            Else
                'データ更新
                MySql = ""
                MySql = MySql & "UPDATE C15_UNYO SET "
                MySql = MySql & " UNYO_VAL = '" & Com06_ForSql(PI_UnyoVal, False) & "', "
                If PI_HenkoOk = True Then
                    MySql = MySql & " HENKO_OK = 1, "
                Else
                    MySql = MySql & " HENKO_OK = 0, "
                End If
                If PI_HyojiOk = True Then
                    MySql = MySql & " HYOJI_OK = 1, "
                Else
                    MySql = MySql & " HYOJI_OK = 0, "
                End If
                ' The omitted optional notes arrive as "", so this update clears any notes already
                ' stored.
                MySql = MySql & " BIKOU_1 = '" & Com06_ForSql(PI_Bikou1, False) & "', "
                MySql = MySql & " BIKOU_2 = '" & Com06_ForSql(PI_Bikou2, False) & "', "
                MySql = MySql & " BIKOU_3 = '" & Com06_ForSql(PI_Bikou3, False) & "', "
                MySql = MySql & " MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', "
                MySql = MySql & " INPMAN = '" & gstrInpMan & "', "
                MySql = MySql & " CNTER = CNTER+1 "
                MySql = MySql & "WHERE "
                MySql = MySql & " UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
                MySql = MySql & " TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
                MySql = MySql & " PG_ID = '" & Com06_ForSql(PI_Pgid, False) & "' AND "
                MySql = MySql & " KAISYA_CD = '" & gstrKaiCd & "' "

                MyGcom = gcnnMain.RunSql(MySql, locntRtn)
                If MyGcom <> 0 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If

            End If

            rtn = 0

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            Try
                If IsNothing(MyDs) = False Then
                    MyDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rtn
    End Function

#End Region

#Region "運用情報削除"
    ''' <summary>
    ''' Deletes the row that matches all four key columns exactly. Empty arguments are not rejected
    ''' and match only rows whose column is empty. No DataSet is used here, so no Finally cleanup is
    ''' needed.
    ''' </summary>
    Public Function FK01_DeleteUnyoInfo(PI_PgId As String, PI_TanCd As String, PI_UnyoKey As String, ByRef PO_ErrMsg As String) As Integer

        Dim MyGcom As Com01Def.Com01Err
        Dim rtn As Integer = -255

        Dim MySql As String
        Dim locntRtn As Integer

        Try

            PO_ErrMsg = ""

            MySql = ""
            MySql = MySql & "DELETE FROM C15_UNYO "
            MySql = MySql & "WHERE "
            MySql = MySql & " UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            MySql = MySql & " TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            MySql = MySql & " PG_ID = '" & Com06_ForSql(PI_PgId, False) & "' AND "
            MySql = MySql & " KAISYA_CD = '" & gstrKaiCd & "' "


            ' The affected-row count in locntRtn is not inspected; only the status code decides
            ' between 0 and -255.
            MyGcom = gcnnMain.RunSql(MySql, locntRtn)
            If MyGcom <> 0 Then
                PO_ErrMsg = "運用設定マスタの削除に失敗しました。"
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        End Try

        Return rtn
    End Function

#End Region

    '顧客毎の端数設定を考慮した端数処理関数
    Public Function FK01_RoundDecimal(PI_Num As Double, PI_Place As Integer, PI_Kbn As FKDef.genmKngHsuFl) As Object
        ' Any value other than Down, Up and the two-step kinds, including values not listed in the
        ' enum, rounds with UpDown.
        Select Case PI_Kbn
            Case FKDef.genmKngHsuFl.Down
                ' CDec throws OverflowException for doubles outside Decimal's range and for NaN,
                ' and nothing in this function catches it.
                Return COM07_RoundDecimal(CDec(PI_Num), PI_Place, Com07_RoundKbn.Down, False)
            Case FKDef.genmKngHsuFl.Up
                Return COM07_RoundDecimal(CDec(PI_Num), PI_Place, Com07_RoundKbn.Up, False)
            Case FKDef.genmKngHsuFl.Up_2dan, FKDef.genmKngHsuFl.UpDown_2dan
                ' The two two-step kinds are converted by numeric value into Com07_RoundKbn. Their
                ' numbers must therefore equal the matching Com07_RoundKbn members, and True
                ' selects the two-step mode.
                Return COM07_RoundDecimal(CDec(PI_Num), PI_Place, CType(PI_Kbn, Com07_RoundKbn), True)
            Case Else
                Return COM07_RoundDecimal(CDec(PI_Num), PI_Place, Com07_RoundKbn.UpDown, False)
        End Select
    End Function

#Region "実行ログ書き込み"

    ''' <summary>
    ''' Appends a time-stamped line to a log file in gstrMyLogDirNm. A new file starts each month
    ''' because the file name carries the year and month. Every exception is swallowed, so logging
    ''' never interrupts the caller.
    ''' </summary>
    Public Sub FK01_WriteJikkoLog(PI_Message As String)

        Dim myLogFile As String = ""
        Dim objSW As IO.StreamWriter = Nothing

        Try

            ' A blank message writes nothing. A Nothing message throws on Trim and is silently
            ' swallowed by the empty Catch.
            If PI_Message.Trim = "" Then
                Exit Try
            End If

            ' The file name is "Jikko_" followed by a six-digit year-month and ".log". If
            ' Com05_PathBuild returns non-zero, the line is dropped.
            If Com05_PathBuild(gstrMyLogDirNm, "Jikko_" & DateAndTime.Now.ToString("yyyyMM",
                               System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log", myLogFile) <> 0 Then
                Exit Try
            End If

            objSW = New IO.StreamWriter(myLogFile, True)
            ' InvariantInfo keeps "/" and ":" literal; under other cultures these format
            ' characters become the culture's own date and time separators.
            objSW.WriteLine("<" & DateAndTime.Now.ToString("yyyy/MM/dd HH:mm:ss",
                            System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & PI_Message)
            objSW.Close()
            objSW.Dispose()
            objSW = Nothing
        Catch ex As Exception
        Finally
            ' Reached with a live writer only when an exception occurred after it was opened; on
            ' success it was already closed and set to Nothing.
            If IsNothing(objSW) = False Then
                objSW.Close()
                objSW.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "プリンタの既定のプリンタ指定"
    ''' <summary>
    ''' Makes the named printer the Windows default by launching printui.dll through rundll32. It
    ''' returns 0 once the process has been started and -255 when the name is skipped or an error
    ''' occurs.
    ''' </summary>
    Public Function FK01_SetDefaultPrinter(PI_PrinterName As String) As Integer

        Dim rtn As Integer = -255
        Dim myMsg As String = ""
        Try

            If PI_PrinterName = "" Then Exit Try
            ' IndexOf returns -1 when the marker is absent and 0 when the name starts with it, and
            ' both are skipped. A name such as "PrinterA (リダイレクト 3)" has the marker at a positive
            ' index and proceeds.
            If PI_PrinterName.IndexOf("(リダイレクト") <= 0 Then Exit Try

            Dim psi As New ProcessStartInfo

            psi.FileName = "rundll32.exe"
            psi.RedirectStandardInput = False
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            ' Double quotes are stripped from the name so the whole name stays inside one quoted
            ' argument.
            psi.Arguments = "printui.dll,PrintUIEntry /y /n " & Chr(34) & PI_PrinterName.Replace(Chr(34), "") & Chr(34)
            ' The process is not awaited and its exit code is not read, so a return of 0 only
            ' means the command was launched.
            Process.Start(psi)

            rtn = 0
        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            myMsg = ex.Message & vbCrLf & vbCrLf _
                    & currentMethod.GetMethod().ReflectedType.ToString & vbCrLf & currentMethod.GetMethod().Name
        Finally
            ' A message box appears only for an exception; a skipped name returns -255 silently.
            If myMsg <> "" Then
                MessageBox.Show(myMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

#End Region

End Module
