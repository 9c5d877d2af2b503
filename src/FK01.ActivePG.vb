' Keeps the C14_ACTIVE_PG row for this terminal, program and company up to date, finds a
' still-open window already recorded there, brings a window to the front, and loads company names
' into globals. Every function shares the globals gstrTanmatu, gstrKaiCd and gstrInpMan and the
' connection gcnnMain. FK01_UpdateActivePG writes a window handle into HWND. FK01_FncCheckHyojiPG
' reads nonzero handles back and returns 15 with the first one that still names a window, which is
' the kind of handle the two FK01_FncToTopGamen functions take. Each function starts its result at
' -255, sets 0 on success, and puts failure text in PO_ErrMsg, including text built from caught
' exceptions.
Option Strict Off
Option Explicit On

Partial Module FK01

    '-------------------------
    'アプリケーション共通変数
    '-------------------------


    '***************************************************************************************************
    '* 機能       : ActivePgテーブルの更新
    '*
    '* 説明       : 現在処理中の端末・プログラムが使用中であることをマークする
    '*
    '* 関数名     : FK01_UpdateActivePG
    '*
    '* 戻り値     : 0   : 正常
    '* 　　　　     < 0 : エラー
    '*
    '***************************************************************************************************
    '*
    Public Function FK01_UpdateActivePG(ByVal PI_PgId As String,
                                ByRef PI_hWnd As IntPtr,
                                ByRef PO_ErrMsg As String) As Integer

        '-------------------------
        '変数定義
        '-------------------------
        Dim intStat As Integer
        Dim udtError As Com01Def.Com01Err
        Dim strSQL As String

        '-------------------------
        '変数初期化
        '-------------------------
        FK01_UpdateActivePG = -255
        Try
            PO_ErrMsg = ""
            ' PI_PgId is ByVal, so trimming changes only this local copy. An id of only spaces
            ' becomes empty and is rejected below.
            PI_PgId = Trim$(PI_PgId)

            '---------------------------------
            'ログインなし端末の場合の処理
            '---------------------------------
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                'ライセンス未取得の端末であれば以降の処理は行わない
                FK01_UpdateActivePG = 0
                ' Terminals without a licence report success without touching the table.
                Exit Function
            End If

            If (PI_PgId = "") Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                ' Leaving here keeps the result at the initial -255.
                Exit Function
            End If

            '---------------------------
            'SQL文の作成
            '---------------------------
            strSQL = ""
            ' Only a row that already exists for this terminal, program and company is changed. No
            ' row is inserted.
            strSQL = strSQL & "UPDATE C14_ACTIVE_PG "

            strSQL = strSQL & "SET"
            ' The handle is stored as integer text. FK01_FncCheckHyojiPG skips rows whose HWND is
            ' 0, so a zero handle written here marks the row as having no window.
            strSQL = strSQL & " HWND = '" & CInt(PI_hWnd) & "', "
            strSQL = strSQL & " MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', "
            ' Single quotes are doubled in every string value so an embedded quote stays inside
            ' the SQL literal. Every query in this module does the same.
            strSQL = strSQL & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            ' CNTER goes up by one on each successful call.
            strSQL = strSQL & " CNTER = CNTER + 1 "

            strSQL = strSQL & "WHERE"

            strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            udtError = gcnnMain.RunSql(strSQL, intStat)
            If (udtError <> Com01Def.Com01Err.Ok) Then
                ' A lock error only gets its own message here. Both branches return -255.
                If (udtError = Com01Def.Com01Err.LockErr) Then
                    PO_ErrMsg = "ロックエラー"
                Else
                    PO_ErrMsg = "起動PGテーブルの更新に失敗しました。"
                End If
                Exit Function

            End If

            FK01_UpdateActivePG = 0

        Catch ex As Exception

            ' A StackTrace created inside the Catch has this function at frame 0. The message is
            ' therefore the exception text, a blank line, the declaring type and this function's
            ' name.
            Dim stFFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbNewLine & vbNewLine & stFFrame.GetMethod.ReflectedType.ToString() & vbNewLine _
                & stFFrame.GetMethod.Name

        End Try
    End Function

    '***************************************************************************************************
    '* 機能       : 使用中のプログラムをチェック
    '*
    '* 説明       : 現在処理中の端末・プログラムが使用中である場合、ハンドルを返す
    '*
    '* 関数名     : FK01_FncCheckHyojiPG
    '*
    '* 戻り値     : 15 : 処理中のプログラムが表示中
    '* 　　　　     0 : 使用中ではない
    '* 　　　　     < 0 : エラー
    '*
    '* 機能説明   : 処理中の端末・プログラムが使用中でないことをチェックする
    '*
    '***************************************************************************************************
    '*
    Public Function FK01_FncCheckHyojiPG(ByVal PI_PgId As String,
                                 ByRef PO_hwnd As IntPtr,
                                 ByRef PO_ErrMsg As String) As Integer

        '-------------------------
        '変数定義
        '-------------------------
        Dim uapRecSet As DataSet = Nothing
        Dim hwndTmp As IntPtr
        Dim i As Integer
        Dim wp As WINDOWPLACEMENT
        Dim udtError As Com01Def.Com01Err
        Dim strSQL As String

        '-------------------------
        '変数初期化
        '-------------------------
        FK01_FncCheckHyojiPG = -255
        Try
            PO_ErrMsg = ""

            ' The handle is cleared first, so any result other than 15 comes back with
            ' IntPtr.Zero.
            PO_hwnd = IntPtr.Zero

            '---------------------------
            'SQL文の作成
            '---------------------------
            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " HWND "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE"
            ' Rows with HWND 0 are excluded. When PI_PgId is blank, the PG_ID condition is left
            ' out, so any program on this terminal and company can match.
            strSQL = strSQL & " HWND <> 0 AND "
            If Trim(PI_PgId) <> "" Then
                strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            End If
            strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            uapRecSet = New DataSet
            udtError = gcnnMain.ExecuteAdapter(strSQL, uapRecSet, "")
            ' Inv is accepted together with Ok, and the row count below decides the outcome. A
            ' lock error returns -25, while other read failures keep -255.
            If udtError <> Com01Def.Com01Err.Ok And udtError <> Com01Def.Com01Err.Inv Then
                If (udtError = Com01Def.Com01Err.LockErr) Then
                    PO_ErrMsg = "起動PGテーブルがロックエラーです。"
                    FK01_FncCheckHyojiPG = -25
                    Exit Function
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            '---------------------------'
            'レコードが存在する場合の処理
            '---------------------------'
            If uapRecSet.Tables(0).Rows.Count <> 0 Then
                i = 0
                ' Rows are tried in order, and the first handle that GetWindowPlacement accepts
                ' wins. For example, if the window in row 0 has closed, the call fails for it and
                ' row 1 is tried.
                Do While i <= uapRecSet.Tables(0).Rows.Count - 1
                    '存在するレコードが正しい場合は処理を終了する。
                    hwndTmp = New IntPtr(CInt(uapRecSet.Tables(0).Rows(i).Item("HWND")))
                    ' Win32 requires WINDOWPLACEMENT.length to hold the structure size before
                    ' GetWindowPlacement is called.
                    wp.Length = System.Runtime.InteropServices.Marshal.SizeOf(wp)
                    If GetWindowPlacement(hwndTmp, wp) Then
                        PO_hwnd = hwndTmp
                        ' 15 tells the caller that a live window exists, and PO_hwnd carries its
                        ' handle. Leaving here skips the Dispose below, but Finally still disposes
                        ' the DataSet.
                        FK01_FncCheckHyojiPG = 15       'さらに、この場合は起動エラーを返す
                        Exit Function
                    End If
                    '存在するレコードは無効。
                    i = i + 1
                Loop
            End If

            ' Setting the reference to Nothing after Dispose makes the Finally block skip a second
            ' Dispose.
            uapRecSet.Dispose()
            uapRecSet = Nothing

            ' Reached when there are no rows or when none of the stored handles names a window.
            FK01_FncCheckHyojiPG = 0

            Exit Function

        Catch ex As Exception

            Dim stFFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbNewLine & vbNewLine & stFFrame.GetMethod.ReflectedType.ToString() & vbNewLine _
                & stFFrame.GetMethod.Name
            Exit Function
        Finally
            Try
                ' Errors during cleanup are swallowed so they cannot replace the result or the
                ' message already set.
                If uapRecSet IsNot Nothing Then uapRecSet.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function

    '***************************************************************************************************
    '* 機能       : 引数のハンドルの画面に移動する
    '*
    '* 説明       : カレント画面をクリックしても、まれに最前面に表示されない場合がある
    '*
    '* 関数名     : FK01_FncToTopGamen
    '*
    '* 引数       :      I /      O
    '*             I /        ハンドル
    '*
    '* 戻り値     : 0   : 正常
    '* 　　　　     < 0 : エラー
    '*
    '* 機能説明   : カレント画面をクリックしても、まれに最前面に表示されない場合がある
    '*
    '***************************************************************************************************
    '*
    Public Function FK01_FncToTopGamen(ByRef PI_hwnd As IntPtr,
                               ByRef PO_ErrMsg As String) As Integer

        '-------------------------
        '変数定義
        '-------------------------
        Dim wp As WINDOWPLACEMENT

        FK01_FncToTopGamen = -255

        Try
            PO_ErrMsg = ""

            ' A zero handle is rejected with -255 before any Win32 call.
            If PI_hwnd = IntPtr.Zero Then
                PO_ErrMsg = "画面のハンドルが指定されていません"
                Exit Function
            End If

            wp.Length = System.Runtime.InteropServices.Marshal.SizeOf(wp)
            GetWindowPlacement(PI_hwnd, wp)

            ' A showCmd of 3 is SW_SHOWMAXIMIZED. Every other state becomes 9 (SW_RESTORE), so a
            ' minimized window (showCmd 2) is restored to its normal position and a maximized one
            ' stays maximized.
            If wp.showCmd <> 3 Then '最大化されていない場合
                wp.showCmd = 9
            End If

            ' The restored placement is applied before the window is raised.
            SetWindowPlacement(PI_hwnd, wp)
            ' BringWindowToTop changes only the window's Z-order. FK01_FncToTopGamenEx uses
            ' SetForegroundWindow at this step instead.
            BringWindowToTop(PI_hwnd)

            FK01_FncToTopGamen = 0
        Catch ex As Exception

            Dim stFFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbNewLine & vbNewLine & stFFrame.GetMethod.ReflectedType.ToString() & vbNewLine _
                & stFFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Does the same restore step as FK01_FncToTopGamen, then asks Windows through
    ''' SetForegroundWindow to make the window the active foreground window instead of only raising
    ''' it.
    ''' </summary>
    Public Function FK01_FncToTopGamenEx(ByRef PI_hwnd As IntPtr,
                      ByRef PO_ErrMsg As String) As Integer

        '-------------------------
        '変数定義
        '-------------------------
        Dim wp As WINDOWPLACEMENT

        FK01_FncToTopGamenEx = -255
        Try
            PO_ErrMsg = ""

            If PI_hwnd = IntPtr.Zero Then
                PO_ErrMsg = "画面のハンドルが指定されていません"
                Exit Function
            End If

            wp.Length = System.Runtime.InteropServices.Marshal.SizeOf(wp)
            GetWindowPlacement(PI_hwnd, wp)
            If wp.showCmd <> 3 Then '最大化されていない場合
                wp.showCmd = 9
            End If
            SetWindowPlacement(PI_hwnd, wp)

            ' The result of SetForegroundWindow is not read, so this function returns 0 whether or
            ' not the window became the foreground.
            SetForegroundWindow(PI_hwnd)

            FK01_FncToTopGamenEx = 0

        Catch ex As Exception

            Dim stFFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbNewLine & vbNewLine & stFFrame.GetMethod.ReflectedType.ToString() & vbNewLine _
                & stFFrame.GetMethod.Name
        End Try
    End Function

    '***************************************************************************************************
    '* 機能       : 会社名など、会社関連の情報を取得してグローバル変数にセットする
    '*
    '* 関数名     : FK01_SetKaisyaNm
    '*
    '* 戻り値     : 0   : 正常
    '* 　　　　     < 0 : エラー
    '*
    '***************************************************************************************************
    '*
    Private Function FK01_SetKaisyaNm(ByRef PO_ErrMsg As String) As Integer

        '-------------------------
        '変数定義
        '-------------------------
        Dim udtError As Com01Def.Com01Err
        Dim strSQL As String
        ' This function is Private, so only members of the FK01 module can call it.
        Dim uapRecSet As DataSet = Nothing

        '-------------------------
        '変数初期化
        '-------------------------
        FK01_SetKaisyaNm = -255

        Try

            PO_ErrMsg = ""

            '---------------------------
            'SQL文の作成
            '---------------------------
            strSQL = ""
            strSQL = strSQL & "SELECT * FROM M02_KAISYA "
            strSQL = strSQL & " WHERE "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            uapRecSet = New DataSet
            udtError = gcnnMain.ExecuteAdapter(strSQL, uapRecSet, "")
            ' Status codes below Ok count as read failures. Inv is handled separately below as the
            ' case where no company row exists.
            If udtError < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Function
            End If

            If udtError = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "会社データがありません。"
                Exit Function
            End If

            '会社名称の取得
            gstrKaiMei = uapRecSet.Tables(0).Rows(0).Item("KAISYA_NM")
            gstrKaiRyk = uapRecSet.Tables(0).Rows(0).Item("KAISYA_RM")

            uapRecSet.Dispose()
            uapRecSet = Nothing

            FK01_SetKaisyaNm = 0

        Catch ex As Exception

            Dim stFFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message _
                & vbNewLine & vbNewLine & stFFrame.GetMethod.ReflectedType.ToString() & vbNewLine _
                & stFFrame.GetMethod.Name
            ' The Finally block below still disposes the DataSet after this early exit.
            Exit Function

        Finally
            Try
                If uapRecSet IsNot Nothing Then uapRecSet.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function

End Module
