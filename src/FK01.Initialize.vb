Option Strict Off
Option Explicit On

Imports CASTCommon
Imports CASTCommon.Com06
Imports CASTCommon.Com05

Imports Microsoft
Imports System

Partial Public Module FK01
    '定数定義-------------------------------------------------------------------

    '  フォルダ位置１-----------------------------------------------------


    '  運用情報-----------------------------------------------------

    '  色-----------------------------------------------------

    '-------------------------------------------------------------------------------
    ' 機能      : 初期処理
    '
    ' 戻り値    : 0=正常、0以外=異常
    ' 機能説明  : メインメニューから呼び出される時の、共通処理です
    '
    ' 備考      : 引数は、すべてメインメニューが指定する値です。直接の設定はできません。
    '-------------------------------------------------------------------------------
    Public Function FK01_Initialize(ByVal PI_ParamCheck As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lngRtn As Integer

        Dim strParams() As String
        Dim lngParamCount As Integer
        Dim i As Integer

        ' Stays -255 on every early exit from the Try; only reaching the end of the chain sets 0,
        ' so any nonzero result means initialization stopped part way.
        Dim intRet As Integer = -255

        Dim strTmp As String = ""

        Try
            PO_ErrMsg = ""

            ' gstrAddParam always keeps at least one slot, index 0, which the fill loop below
            ' never writes, so callers can read it even after an early exit.
            ReDim gstrAddParam(0)                         'デフォルトのサイズ１にする

            ' A new connection object replaces any earlier one on each call; the Finally block
            ' closes it again, whatever the outcome.
            gcnnMain = New Com01()


            ' True means the program was started from the main menu with command-line arguments;
            ' False only clears dates, staff and department globals and skips every argument and
            ' master-data step.
            If PI_ParamCheck = True Then  '実行形式の時

                gstrKaiCd = ""
                gstrSetlYmd = ""
                gstrSyoriYmd = ""
                gstrSyoriYear = ""
                gstrSyoriMonth = ""
                gstrSyoriDay = ""
                gstrInpMan = ""
                gstrTanmatu = ""
                gstrTanmatuName = ""
                gstrTsutiDenpyo = ""
                glngMainMenu_hWnd = 0
                gstrInpBuka = ""
                gstrInpJigyou = ""
                gstrInpManNm = ""
                gstrComputerName = ""

                'パラメータの存在チェック
                'インデックス０には（０がセットされます）、自分自身のコマンド行が代入されます。
                strParams = System.Environment.GetCommandLineArgs()
                ' GetCommandLineArgs puts the program's own path at index 0, so this count covers
                ' real arguments only; for example, four arguments after the path give 4.
                lngParamCount = strParams.Length - 1

                ' Company code, staff code, terminal and computer name are all required
                ' positionally, so fewer than four arguments is treated as a launch from outside
                ' the main menu.
                If lngParamCount < 4 Then
                    PO_ErrMsg = "メインメニューから起動して下さい。"
                    Exit Try
                End If

                gstrKaiCd = strParams(1)
                gstrInpMan = strParams(2)      '担当者コード
                gstrTanmatu = strParams(3)     '端末
                gstrTanmatuName = strParams(4) 'コンピュータ名

                ' The fifth argument is kept twice: here as the notice slip number and again as
                ' gstrAddParam(1) by the loop below.
                If lngParamCount >= 5 Then
                    '通知伝票番号
                    gstrTsutiDenpyo = strParams(5)
                End If

                ReDim gstrAddParam(0)
                ' Every argument past the fourth is copied with a shift of four; for example, six
                ' arguments size the array to upper bound 2, with (1) taken from argument 5 and
                ' (2) from argument 6.
                If lngParamCount > 4 Then
                    ReDim gstrAddParam(lngParamCount - 4)
                    For i = 1 To (lngParamCount - 4)
                        gstrAddParam(i) = strParams(i + 4)
                    Next
                End If

                ' An empty name means the environment, system information and the user prompt all
                ' gave nothing, or the lookup failed, and initialization stops here.
                gstrComputerName = FK01_FncGetRemortCompName()
                If gstrComputerName = "" Then
                    PO_ErrMsg = "リモート先コンピュータ名（環境変数COMPUTERNAME）を取得できません。"
                    Exit Try
                End If
            Else

                ' gstrTanmatu, gstrTanmatuName, gstrInpManNm and gstrComputerName are not cleared
                ' on this branch, so they keep any value set by an earlier call.
                gstrKaiCd = ""
                gstrSetlYmd = ""
                gstrSyoriYmd = ""
                gstrSyoriYear = ""
                gstrSyoriMonth = ""
                gstrSyoriDay = ""
                gstrInpMan = ""
                glngMainMenu_hWnd = 0

                gstrTsutiDenpyo = ""

                gstrInpBuka = ""
                gstrInpJigyou = ""
            End If

            ' The administrator code starts with every permission bit and anyone else with none;
            ' FK01_GetKengen further down may replace this value.
            If gstrInpMan = GC_ADMIN_TAN_CD Then         '開発者なら
                glngKyokaKbn = GC_KENGEN_MASK_ALL  'すべての権限
            Else
                glngKyokaKbn = 0                                'すべての権限を外す
            End If

            '基本フォルダのパス確保
            lngRtn = Com05_PathSeparate(System.Windows.Forms.Application.StartupPath, gstrDirNm, strTmp)
            ' gstrDirNm from the startup-path split is the root for every folder built below;
            ' strTmp is not read again.
            If lngRtn <> 0 Then
                PO_ErrMsg = "基本フォルダの設定に失敗しました。"
                Exit Try
            End If

            '動画ファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_AVI_FOLDERNM, gstrAviDirNm)
            ' Each folder step stops the whole routine on a nonzero result, and the order matters
            ' because later steps build on gstrLogDirNm, gstrRegDirNm and gstrTmpDirNm.
            If lngRtn <> 0 Then
                PO_ErrMsg = "動画ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            '実行形式ファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_VBEXE_FOLDERNM, gstrExeDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "実行形式ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            'ログファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_ERRLOG_FOLDERNM, gstrLogDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "ログファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            ' The shared log folder must exist before the per-terminal folder inside it is built
            ' and checked.
            lngRtn = Com05_CheckFolderExist(gstrLogDirNm, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrLogDirNm & "）の作成に失敗しました。"
                Exit Try
            End If

            ' Log files are kept apart per terminal by a subfolder named after gstrTanmatuName,
            ' which in non-argument mode is whatever value that global still holds.
            lngRtn = Com05_PathBuild(gstrLogDirNm, gstrTanmatuName, gstrMyLogDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "ログファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            lngRtn = Com05_CheckFolderExist(gstrMyLogDirNm, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrMyLogDirNm & "）の作成に失敗しました。"
                Exit Try
            End If

            '画像ファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_IMAGE_FOLDERNM, gstrImgDirNm)
            ' Image, Excel, report and skin folders are only built as paths here, with no
            ' existence check.
            If lngRtn <> 0 Then
                PO_ErrMsg = "画像ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            '設定情報ファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_REGIST_FOLDERNM, gstrRegDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "設定情報ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            '入れ換えフォルダがあるなら、それに入れ替える
            Dim pathStr As String = ""
            ' ExtraConfig.ini in the default settings folder can redirect gstrRegDirNm; only a
            ' successful read of a non-empty value replaces it, and all later settings paths and
            ' MainDB.udl then use the new folder.
            lngRtn = Com05_IniGet(gstrRegDirNm & "\ExtraConfig.ini", "Path", "CommonRegDir", pathStr)
            If lngRtn = 0 And pathStr <> "" Then
                gstrRegDirNm = pathStr
            End If

            ' The per-terminal settings folder sits under the possibly redirected gstrRegDirNm, so
            ' terminals sharing a redirect still get separate ini files.
            lngRtn = Com05_PathBuild(gstrRegDirNm, gstrTanmatuName, gstrMyRegDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "設定情報ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            lngRtn = Com05_CheckFolderExist(gstrMyRegDirNm, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrMyRegDirNm & "）の作成に失敗しました。"
                Exit Try
            End If

            '一時ファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_TEMP_FOLDERNM, gstrTmpDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "一時ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            ' The shared temp folder is checked before the per-terminal temp folder is built under
            ' it.
            lngRtn = Com05_CheckFolderExist(gstrTmpDirNm, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrTmpDirNm & "）の作成に失敗しました。"
                Exit Try
            End If

            'マニュアルファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_MANUAL_FOLDERNM, gstrManualDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "マニュアルファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            lngRtn = Com05_CheckFolderExist(gstrManualDirNm, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrManualDirNm & "）の作成に失敗しました。"
                Exit Try
            End If

            ' Per-terminal temp folder under gstrTmpDirNm, named like the log and settings
            ' subfolders.
            lngRtn = Com05_PathBuild(gstrTmpDirNm, gstrTanmatuName, gstrMyTmpDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "一時ファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            lngRtn = Com05_CheckFolderExist(gstrMyTmpDirNm, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrMyTmpDirNm & "）の作成に失敗しました。"
                Exit Try
            End If

            'Excelファイルのパス確保
            lngRtn = Com05_PathBuild(gstrDirNm, GC_XLS_FOLDERNM, gstrXlsDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "Excelファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            'Excel印刷テンプレートファイルのパス
            lngRtn = Com05_PathBuild(gstrDirNm, GC_REP_FOLDERNM, gstrRepDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "Excelファイルのフォルダ設定に失敗しました。"
                Exit Try
            End If

            lngRtn = Com05_PathBuild(gstrDirNm, GC_SKIN_FOLDERNM, gstrSkinDirNm)
            If lngRtn <> 0 Then
                PO_ErrMsg = "スプレッドのカスタムシートスキンのフォルダ設定に失敗しました。"
                Exit Try
            End If

            'iniファイルのフルパス設定、もし存在しないなら１発目の作成
            '基本iniファイル
            lngRtn = Com05_PathBuild(gstrMyRegDirNm, GC_MAIN_INI_FILENM, gstrMyIniFullPath)
            If lngRtn <> 0 Then
                PO_ErrMsg = "基本iniファイルのフルパス設定に失敗しました。"
                Exit Try
            End If

            ' The ini file paths are fixed here so every later settings read and write goes to
            ' this terminal's folder.
            lngRtn = Com05_CheckFileExist(gstrMyIniFullPath, True) 'かならずtrue
            If lngRtn <> 0 Then
                PO_ErrMsg = "ファイル（" & gstrMyIniFullPath & "）の作成に失敗しました。"
                Exit Try
            End If

            'プログラムiniファイル
            lngRtn = Com05_PathBuild(gstrMyRegDirNm, GC_PG_INI_FILENM, gstrMyPgIniFullPath)
            If lngRtn <> 0 Then
                PO_ErrMsg = "プログラムiniファイルのフルパス設定に失敗しました。"
                Exit Try
            End If

            lngRtn = Com05_CheckFileExist(gstrMyPgIniFullPath, True)
            If lngRtn <> 0 Then
                PO_ErrMsg = "ファイル（" & gstrMyPgIniFullPath & "）の作成に失敗しました。"
                Exit Try
            End If

            'PGIDが空（起動してないか、開発者）の場合
            If gstrPgID Is Nothing Then
                ' Only a gstrPgID of Nothing gets the placeholder label; the log write comes after
                ' the log folders exist.
                FK01_WriteJikkoLog("(PG_IDなし)を起動しました。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
            Else
                FK01_WriteJikkoLog(gstrPgID & "を起動しました。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
            End If

            '明示的な初期化
            gcolorFormBack = Color.FromArgb(240, 245, 240)                                                                           'フォーム背景色
            ' Colours are reset on every call, so screens always start from these values even if a
            ' form changed the globals.
            gcolorFormFore = Color.Black                                                                 'フォーム文字色

            gcolorTitleBack = Color.FromArgb(51, 153, 153)                                                                           '処理種類背景色
            gcolorTitleFore = Color.White                                                                'タイトル文字色

            gcolorLabelBack = Color.FromArgb(153, 221, 187)                                                                'ラベル背景色
            gcolorLabelFore = Color.Black                                                                 'ラベル文字色

            gcolorButtonBack = Color.FromArgb(51, 153, 153)                                                                          'ボタン背景色
            gcolorButtonFore = Color.White                                                                 'ボタンの文字色

            gcolorGokeiBack = Color.FromArgb(232, 249, 78)                                                                           '合計金額の背景色(黄色)
            gcolorGokeiFore = Color.Black                                                                 '合計金額の文字色

            gcolorChangeRow = Color.AliceBlue                                                                            'スプレッド 変更行の背景色

            gcolorLightBlue = Color.FromArgb(188, 248, 233)                                                              'マスタ選択時（空欄以外）の背景色

            gcolorModeNew = Color.MediumSeaGreen                                                                         'モード・新規追加背景色
            gcolorModeEdt = Color.DeepSkyBlue                                                                            'モード・訂正背景色
            gcolorModeDel = Color.IndianRed                                                                              'モード・削除背景色

            ' Background colours for editable and locked cells.
            glngColorUnLock = Color.White
            glngColorLock = Color.PaleGreen


            'DB関連 -----------------------------------------------------------------
            lngRtn = gcnnMain.SetConnectionString("", gstrRegDirNm & "\MainDB.udl")
            ' Only a negative result counts as failure here; the connection string is read from
            ' MainDB.udl in the possibly redirected settings folder.
            If lngRtn < 0 Then
                PO_ErrMsg = gcnnMain.ErrorMessage
                Exit Try
            End If

            ' Database errors from this connection are logged into the per-terminal log folder.
            gcnnMain.m_logDir = gstrMyLogDirNm

            ' FK01_GetKengen starts by zeroing glngKyokaKbn and overwrites the value set above;
            ' its return value is not tested, so initialization continues whatever it reports.
            If gstrPgID <> "" And gstrInpMan <> "" Then
                '許可コードの取得
                lngRtn = FK01_GetKengen(gstrPgID, gstrInpMan, glngKyokaKbn, PO_ErrMsg)
            End If

            ' The master-data steps below need command-line values such as the company and staff
            ' codes, so they run only in argument mode.
            If PI_ParamCheck = True Then

                '担当者名の取得
                lngRtn = FK01_SetInpmanNm(PO_ErrMsg)
                ' The helpers fill PO_ErrMsg themselves, so the routine only stops here without
                ' writing its own message.
                If lngRtn <> 0 Then
                    Exit Try
                End If

                'ユーザーから会社名
                lngRtn = FK01_SetKaisyaNm(PO_ErrMsg)
                If lngRtn <> 0 Then
                    Exit Try
                End If

                'マスタ読込情報の取得
                lngRtn = FK01_GetUnyoInfoComm(PO_ErrMsg)
                If lngRtn <> 0 Then
                    Exit Try
                End If

                ' The year-end month and day must be present before the processing date is
                ' calculated, because FK01_CalcSyoriYmd returns -100 when it is empty.
                If gunyKESSAN_MD = "" Then
                    PO_ErrMsg = "運用設定マスタに決算月日が設定されていません"
                    Exit Try
                End If

                '***************************
                '* システム情報の取得
                '***************************

                '今期決算年月を計算
                lngRtn = FK01_CalcKessanYmd(Today.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), gstrSetlYmd)
                ' gstrSetlYmd receives SETL_YMD of the sales year containing today, or a year-end
                ' projected forward from the newest year in the master.
                If lngRtn <> 0 Then
                    PO_ErrMsg = "決算年月日の設定に失敗しました。"
                    Exit Try
                End If

                '処理年月を計算
                FK01_CalcSyoriYmd(Today.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo), gstrSyoriYmd)

                ' The processing date is split as YYYYMMDD; if FK01_CalcSyoriYmd failed it holds
                ' eight spaces, so the parts are spaces too.
                gstrSyoriYear = Left(gstrSyoriYmd, 4)
                gstrSyoriMonth = Mid(gstrSyoriYmd, 5, 2)
                gstrSyoriDay = Right(gstrSyoriYmd, 2)

                '担当者マスタ取得
                lngRtn = FK02.FK02_Search_Tanto(gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                If lngRtn <> 0 Then
                    ' 15 is taken as the missing-row result and gets its own message; other
                    ' nonzero results stop without setting one here.
                    If lngRtn = 15 Then
                        PO_ErrMsg = "システムエラーです。" & vbNewLine & "ログオン担当者のマスタデータが削除されています。"
                    End If
                    Exit Try
                End If

                ' The department and business codes come from the staff record that
                ' FK02_Search_Tanto just loaded.
                gstrInpBuka = FK02.gusrFK02_Tanto.BUKA_CD
                gstrInpJigyou = FK02.gusrFK02_Tanto.JIGYOU_CD


                'デフォルトプリンタの取得
                If gstrDefaultPrinterNm = "" Then
                    ' The default printer is looked up only while the global is empty, so it is
                    ' read at most once per process.
                    Dim pd As New System.Drawing.Printing.PrintDocument
                    gstrDefaultPrinterNm = pd.PrinterSettings.PrinterName
                End If

                'プログラム関連のユーザー情報の読み込み
                lngRtn = FK01_GetC12ProgramTable(PO_ErrMsg)
                ' Only negative results stop initialization, and FK01_GetC12ProgramTable reports
                ' failure as -255.
                If lngRtn < 0 Then
                    Exit Try
                End If

            End If


            'バージョン番号をセット
            FK01_GetUnyoInfoOne("", "", "FAQ_VerNo", gstrFAQ_VerNo, PO_ErrMsg, "", "", "")
            ' These lookups run in both modes and their results are not tested; the FAQ URL is
            ' built from whatever they returned.
            FK01_GetUnyoInfoOne("", "", "FAQ_UserId", gstrFAQ_UserId, PO_ErrMsg, "", "", "")

            gstrFAQ_Url = GetFAQ_Url(gstrFAQ_VerNo, gstrFAQ_UserId)

            'フォームキャプションの設定
            gstrFormCaption = gstrKaiCd & " " & Trim(gstrKaiMei) & " / 決算期 : " & gstrSetlYmd & " / 処理年度 : " & gstrSyoriYear & "年" & gstrSyoriMonth & "月度 / 端末ID : " & Trim(gstrTanmatu)

            ' The caption is built in both modes; in non-argument mode the company, year-end and
            ' date parts are the blanks cleared above.
            intRet = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names FK01_Initialize and not the method that
            ' threw.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The connection is closed on every path, success included, so it is not left open
            ' between initialization and later queries.
            gcnnMain.Close()
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' リモート先のコンピュータ名を返す
    ''' </summary>
    Private Function FK01_FncGetRemortCompName() As String
        On Error GoTo ErrorHandle

        FK01_FncGetRemortCompName = ""

        Dim ret As String = ""

        ret = UCase$(Trim$(Environ$("COMPUTERNAME")))
        ' "CONSOLE" is treated like a missing name, and the system's own computer name is used
        ' instead.
        If ret = "" OrElse ret = "CONSOLE" Then
            ret = SystemInformation.ComputerName
        End If

        If ret = "" Then
            ' Asked for only when both automatic sources give nothing; a cancelled or empty input
            ' returns "" and makes initialization fail.
            ret = InputBox("このPCが含まれているLAN内で重複しないｺﾝﾋﾟｭｰﾀ名を入力してください", "ｺﾝﾋﾟｭｰﾀ名の入力")
        End If

        'ユーザーIDが長いと先頭しか出ないから、ツールチップヘルプにユーザーIDに変えた時にみえないから
        'ユーザーIDの文字数制限(15文字)にしてみた。フォームの大きさが変わると、文字長も設定する所があるので
        'そこも合わせて修正する事---2012.5.1
        Dim strResult As String = Com06_StrCut(ret, 15, "L", False)
        ' When cutting to 15 characters changes the name, it is rebuilt from a 7-character left
        ' part, an underscore and a 7-character right part, so both ends stay visible.
        If strResult <> ret Then
            ret = Com06_StrCut(ret, 7, "L", False) & "_" & Com06_StrCut(ret, 7, "R", False)
        End If

        FK01_FncGetRemortCompName = ret

Label_End:
        ' Resets error handling before leaving, so the handler does not stay active after this
        ' function.
        On Error Resume Next
        On Error GoTo 0
        Exit Function

ErrorHandle:
        Err.Clear()
        GoTo Label_End
    End Function

    ''' <summary>
    ''' 担当者名のセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0=OK 0以外=NG</returns>
    Private Function FK01_SetInpmanNm(ByRef PO_ErrMsg As String) As Integer
        'データの読み込み
        Dim strSQL As String
        ' ExecuteAdapter reports failure as a negative value and an empty result as Com01Err.Inv.
        Dim lngRet As Com01Def.Com01Err
        Dim rd As System.Data.DataSet = Nothing
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            ' SQL作成
            '****************************
            '* M29_TANTO
            '****************************
            strSQL = ""
            strSQL = strSQL & "SELECT TAN_NM FROM M29_TANTO "
            ' Single quotes in the codes are doubled so each value stays inside its SQL string
            ' literal.
            strSQL = strSQL & " WHERE "
            'ログオンを開発者として特別処理しないために変更します
            strSQL = strSQL & " KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "' " & " AND " & _
           "TAN_CD = " & "'" & Replace(gstrInpMan, "'", "''") & "' "
            ' SQLの実行
            rd = New System.Data.DataSet
            lngRet = gcnnMain.ExecuteAdapter(strSQL, rd, "")
            If lngRet < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is checked after the negative test, so only the no-rows case gets this message.
            If lngRet = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "担当者データがありません。"
                Exit Try
            End If

            ' Only the first row is read; a DBNull name throws and is returned as -255 from the
            ' Catch.
            gstrInpManNm = CType(rd.Tables(0).Rows(0)("TAN_NM"), String)

            ' システム終了処理
            rd.Dispose()
            rd = Nothing
            ' rd was set to Nothing above, so the Finally block does not dispose it a second time
            ' on success.
            intRet = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not (rd Is Nothing) Then
                    rd.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRet
    End Function
    '-------------------------------------------------------------------------------
    ' 機能      : 終了処理
    '
    ' 機能説明  : メインメニューが終了する前に呼び出す関数
    '-------------------------------------------------------------------------------
    Public Sub FK01_Finalize()
        Dim strErrMsg As String

        strErrMsg = ""

        If (gcnnMain Is Nothing) Then       'インスタンスなし
            'Nothing：参照先なし
        Else
            ' The PG_ID is cleared only if the connection was ever opened successfully, so no
            ' query is tried on a connection that never opened.
            If gcnnMain.m_OpenSuccessed Then
                FK01_FncClear_PGID(gstrPgID, strErrMsg)
            End If

            ' Close and Dispose failures are swallowed, so shutdown always goes on to write the
            ' exit log and prune old logs.
            Try
                'データベース接続の解除
                gcnnMain.Close()
            Catch ex As Exception

            End Try

            Try
                gcnnMain.Dispose()     'オブジェクト破棄
            Catch ex As Exception

            End Try
        End If

        'PGIDが空（起動してないか、開発者）の場合
        If gstrPgID Is Nothing Then
            FK01_WriteJikkoLog("(PG_IDなし)を終了します。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
        Else
            FK01_WriteJikkoLog(gstrPgID & "を終了します。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
        End If

        '6カ月以前の古いログをすべて削除
        FK01_KillOldLog(GC_PREFIX_ERR_LOG)
        ' Both the error log and the execution log are pruned with the same month cutoff.
        FK01_KillOldLog(GC_PREFIX_JIKKO_LOG)
    End Sub
    ''' <summary>
    ''' 6カ月以前の古いログを削除する
    ''' </summary>
    ''' <param name="PI_LogPrefix">ログファイル名の先頭名</param>
    Public Sub FK01_KillOldLog(ByVal PI_LogPrefix As String)

        Dim strOldYM As String
        Dim strFname As String
        Dim dtmOldYM As Date

        Try
            dtmOldYM = Now
            ' The cutoff is the yyyyMM of today minus C_ERRLOG_KILL_MONTH months, and it is
            ' compared as text against each file's name.
            dtmOldYM = dtmOldYM.AddMonths(-C_ERRLOG_KILL_MONTH)
            strOldYM = dtmOldYM.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' The six question marks match only names with exactly six characters between the
            ' underscore and ".log".
            strFname = Dir(gstrMyLogDirNm & "\" & PI_LogPrefix & "_??????.log") 'strPrefix_YYYYMM.Log の形式
            Do Until strFname = ""
                ' Skipping the prefix and underscore leaves the yyyyMM part; for example, prefix
                ' "ERR" with cutoff "202403" deletes ERR_202402.log but keeps ERR_202403.log.
                If Mid(strFname, PI_LogPrefix.Length + 2, 6) < strOldYM Then
                    Kill(gstrMyLogDirNm & "\" & strFname)
                End If

                ' Dir with no argument continues the same search, and an empty string ends the
                ' loop.
                strFname = Dir()
            Loop
        Catch ex As Exception

        End Try
    End Sub
    '-------------------------------------------------------------------------------
    ' 機能      : 指定決算期の販売年度情報を取得する
    '
    ' 戻り値    : 0=正常、0以外=異常
    '-------------------------------------------------------------------------------
    Public Function FK01_GetHanbInfo(ByVal PI_SetlYmd As String, _
                                    ByRef PO_HanbInfo As gtypHanbInfo, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim lngRet As Com01Def.Com01Err
        Dim rd As System.Data.DataSet = Nothing
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            ' SETL_YMD is set to the requested year before the query, so a caller still sees which
            ' year was asked for if the read fails.
            PO_HanbInfo.Initialize()
            PO_HanbInfo.SETL_YMD = PI_SetlYmd

            ' SQL作成
            '****************************
            '* C02_HANB_NDO
            '****************************
            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " * "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C02_HANB_NDO AS HND "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " SETL_YMD = " & "'" & Replace(PI_SetlYmd, "'", "''") & "' AND"
            strSQL = strSQL & " KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "'"

            ' SQLの実行
            rd = New System.Data.DataSet
            lngRet = gcnnMain.ExecuteAdapter(strSQL, rd, "")
            ' Com01Err.Inv returns 15 for a missing year; any other nonzero result keeps -255.
            If lngRet <> 0 Then
                If lngRet = Com01Def.Com01Err.Inv Then
                    intRet = 15
                    PO_ErrMsg = "販売年度マスタに指定年度のデータがありません。"
                Else
                    PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' 読み込んだデータをセット
            PO_HanbInfo.SETL_YMD = CType(rd.Tables(0).Rows(0)("SETL_YMD"), String)
            PO_HanbInfo.KISU = CType(rd.Tables(0).Rows(0)("KISU"), Integer)
            PO_HanbInfo.FROM_YMD = CType(rd.Tables(0).Rows(0)("FROM_YMD"), String)
            PO_HanbInfo.TO_YMD = CType(rd.Tables(0).Rows(0)("TO_YMD"), String)
            PO_HanbInfo.MON_SIMYMD_1 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_1"), String)
            PO_HanbInfo.MON_SIMYMD_2 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_2"), String)
            PO_HanbInfo.MON_SIMYMD_3 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_3"), String)
            PO_HanbInfo.MON_SIMYMD_4 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_4"), String)
            PO_HanbInfo.MON_SIMYMD_5 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_5"), String)
            PO_HanbInfo.MON_SIMYMD_6 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_6"), String)
            PO_HanbInfo.MON_SIMYMD_7 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_7"), String)
            PO_HanbInfo.MON_SIMYMD_8 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_8"), String)
            PO_HanbInfo.MON_SIMYMD_9 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_9"), String)
            PO_HanbInfo.MON_SIMYMD_10 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_10"), String)
            PO_HanbInfo.MON_SIMYMD_11 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_11"), String)
            PO_HanbInfo.MON_SIMYMD_12 = CType(rd.Tables(0).Rows(0)("MON_SIMYMD_12"), String)

            'データセットの開放
            rd.Dispose()
            rd = Nothing
            intRet = 0
        Catch ex As Exception

            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                If Not (rd Is Nothing) Then
                    rd.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet
    End Function


    '-------------------------------------------------------------------------------
    ' 　全ての販売年度情報を取得する
    '
    ' 戻り値    : 0=正常、0以外=異常
    '-------------------------------------------------------------------------------
    Public Function FK01_GetHanbInfoAll(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim lngRet As Com01Def.Com01Err
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""

            ' PO_ds is filled in place through the caller's reference, so it must be an existing
            ' DataSet.
            If PO_ds Is Nothing Then
                PO_ErrMsg = "販売年度情報格納先がNothingです"
                Exit Try
            End If

            ' SQL作成
            '****************************
            '* C02_HANB_NDO
            '****************************
            strSQL = ""
            strSQL = strSQL & "SELECT * FROM C02_HANB_NDO "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " KAISYA_CD = " & "'" & Replace(gstrKaiCd, "'", "''") & "'"
            ' Newest year first: FK01_CalcKessanYmd treats row 0 as the latest year and the last
            ' row as the earliest.
            strSQL = strSQL & "ORDER BY SETL_YMD DESC"

            ' SQLの実行
            lngRet = gcnnMain.ExecuteAdapter(strSQL, PO_ds, "")
            ' An empty master returns -255 like any read failure, so FK01_CalcKessanYmd stops
            ' before indexing any rows.
            If lngRet <> 0 Then

                If lngRet = Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "販売年度マスタにデータがありません。"
                Else
                    PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                End If

                Exit Try
            End If


            ' On success PO_ds holds every sales year of gstrKaiCd, and nothing else is set.
            intRet = 0
        Catch ex As Exception

            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        Return intRet
    End Function

End Module
