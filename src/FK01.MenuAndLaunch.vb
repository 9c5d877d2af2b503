' Builds the shared menu strip of processing screens, reports and master registration, and
' launches a chosen program only after the lookup, permission, already-shown and duplicate-launch
' checks pass. It also writes operation log rows and reads the log retention setting, and declares
' value structures used elsewhere in the module. Menu items keep their program ID in Tag, the same
' form of ID that FK01_OpenPg looks up in m_dtC12. The menu, enable, launch and FAQ routines
' gather error text in strErrMessage and show it in one message box from their Finally blocks, so
' early exits inside Try still reach the dialog. Shared values such as gstrPgID, gstrInpMan, the
' terminal fields and gcnnMain are read here but set elsewhere.
Option Strict On
Option Explicit On

Imports System.Text

Partial Public Module FK01

#Region "メンバー変数"
#End Region

#Region "会社情報"
#End Region

#Region "運用情報クラス"
    ''' <summary>運用情報クラス</summary>
    Public Structure gtypUnyoInfo
        ''' <summary>
        ''' Fields of one operation setting entry; SetItem fills every field except CAPTION, which
        ''' keeps whatever it already held (Nothing on a fresh instance).
        ''' </summary>
        Public PGID As String
        Public TAN_CD As String
        Public UNYO_KEY As String
        Public KEY_NM As String
        Public CAPTION As String
        Public UNYO_VAL As String
        ''' <summary>
        ''' Both permission flags are Booleans derived in SetItem from integer flags, not stored as
        ''' the integers passed in.
        ''' </summary>
        Public HENKO_OK As Boolean
        Public HYOJI_OK As Boolean
        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String

        ''' <summary>運用情報を設定する</summary>
        ''' <param name="PI_TanCd">端末コード(画面に設定する時:ブランク)</param>
        ''' <param name="PI_PGID">プログラムID(画面に設定する時:"YYYY"）</param>
        ''' <param name="PI_Key">運用キー</param>
        ''' <param name="PI_KeyNm">キー名</param>
        ''' <param name="PI_Val">値</param>
        ''' <param name="PI_HenkoOk">変更許可（1:可,1以外:非可）</param>
        ''' <param name="PI_HyojiOk">表示許可（1:可,1以外:非可）</param>
        ''' <param name="PI_Bikou1">備考1（省略可)</param>
        ''' <param name="PI_Bikou2">備考2（省略可)</param>
        ''' <param name="PI_Bikou3">備考3（省略可)</param>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer, Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", Optional ByVal PI_Bikou3 As String = "")
            ' Strings are stored as given, with no trimming or Nothing check, so the caller
            ' decides the blank conventions for terminal code and program ID.
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            ' Only the exact value 1 grants change permission; 0, 2 or -1 all give False.
            If PI_HenkoOk = 1 Then
                HENKO_OK = True
            Else
                HENKO_OK = False
            End If
            ' Display permission follows the same rule, so PI_HyojiOk = 2 leaves HYOJI_OK False.
            If PI_HyojiOk = 1 Then
                HYOJI_OK = True
            Else
                HYOJI_OK = False
            End If
            ' The remarks default to empty strings when omitted, so they are Nothing only if a
            ' caller passes Nothing explicitly.
            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub
    End Structure
#End Region

#Region "変数"

#End Region

#Region "処理画面、帳票類」メニューアイテムの作成"
    ''' <summary>処理画面、帳票類」メニューアイテムの作成</summary>
    ''' <param name="PI_MenuStrip">MENUSTRIPオブジェクト</param>
    ''' <remarks></remarks>
    Public Sub FK01_SetTitleMenu(ByRef PI_MenuStrip As MenuStrip)
        ' Error text collected here is shown once by the Finally block, after all three top-level
        ' menus have been built.
        Dim strErrMessage As String = ""
        Try
            ' A Nothing strip returns quietly; Finally still runs but finds no message to show.
            If PI_MenuStrip Is Nothing Then
                Exit Sub
            End If

            '処理画面メニューアイテムの作成
            Dim MItem_Syori As New ToolStripMenuItem
            ' The ampersand marks the access key; the top-level entry is added even if none of its
            ' children pass the filter below.
            MItem_Syori.Text = "処理画面(&N)"
            PI_MenuStrip.Items.Add(MItem_Syori)

            ' Index 0 to 8 gives nine candidate entries, each pairing a caption with a program ID.
            For intLoop As Integer = 0 To 8
                Dim strItemName As String
                Dim strPGID As String
                'オブジェクトの名前とPGIDの取得
                strItemName = ""
                strPGID = ""
                Select Case intLoop
                    Case 0
                        strItemName = "見積入力(&J)"
                        strPGID = "D01"
                    Case 1
                        strItemName = "受注入力(&J)"
                        strPGID = "D06"
                    Case 2
                        strItemName = "売上入力(&U)"
                        strPGID = "D11"
                    Case 3
                        strItemName = "発注入力(&H)"
                        strPGID = "D21"
                    Case 4
                        strItemName = "仕入入力(&S)"
                        strPGID = "D31"
                    Case 5
                        strItemName = "入出庫入力(&K)"
                        strPGID = "D41"
                    Case 6
                        strItemName = "生産入力(&K)"
                        strPGID = "D61"
                    Case 7
                        strItemName = "請求締切処理(&M)"
                        strPGID = "LU10"
                    Case 8
                        strItemName = "支払締切処理(&N)"
                        strPGID = "LS10"
                    Case Else
                        strErrMessage = "システムエラーです。（メニューの項目不一致）"
                End Select

                ' An entry is skipped when its caption is blank or its ID equals gstrPgID, so a
                ' screen never lists its own ID; with gstrPgID = "D11" the sales entry is left out
                ' and eight items remain.
                If strItemName <> "" AndAlso Not gstrPgID = strPGID Then
                    Dim item As New ToolStripMenuItem
                    item.Text = strItemName
                    ' Tag carries the program ID, the form of value FK01_OpenPg trims and finds in
                    ' m_dtC12.
                    item.Tag = strPGID
                    MItem_Syori.DropDownItems.Add(item)
                End If
            Next

            '帳票類メニューアイテムの作成
            MItem_Syori = New ToolStripMenuItem
            MItem_Syori.Text = "帳票類(&P)"
            PI_MenuStrip.Items.Add(MItem_Syori)

            ' Eighteen slots cover document prints, optional overseas documents, separators and
            ' detail lists.
            For intLoop As Integer = 0 To 17
                Dim strItemName As String
                Dim strPGID As String
                'オブジェクトの名前とPGIDの取得
                strItemName = ""
                strPGID = ""
                Select Case intLoop
                    Case 0
                        strItemName = "見積書(&M)"
                        strPGID = "DL01"
                    Case 1
                        strItemName = "出荷指示書(&Y)"
                        strPGID = "DL02"
                    Case 2
                        strItemName = "納品書(&N)"
                        strPGID = "DL11"
                    Case 3
                        strItemName = "注文書(&C)"
                        strPGID = "DL21"
                    Case 4
                        strItemName = "請求書(&S)"
                        strPGID = "DL18"
                    Case 5
                        ' Slots 5 to 9 contribute only when gunyGAIKOKU_RIYO equals Ari; otherwise
                        ' their names stay blank and nothing is added, so the report menu drops
                        ' from sixteen items and two separators to twelve items and one separator.
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            '海外用仕様の書類
                            '区切り線
                            MItem_Syori.DropDownItems.Add(New ToolStripSeparator)
                        End If
                    Case 6
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            '海外用仕様の書類
                            strItemName = "海外文書(見積)(&I)"
                            strPGID = "DL41"
                        End If
                    Case 7
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            '海外用仕様の書類
                            strItemName = "海外文書(受注)(&K)"
                            strPGID = "DL42"
                        End If
                    Case 8
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            '海外用仕様の書類
                            strItemName = "海外文書(売上)(&O)"
                            strPGID = "DL43"
                        End If
                    Case 9
                        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari Then
                            '海外用仕様の書類
                            strItemName = "海外文書(発注)(&L)"
                            strPGID = "DL46"
                        End If
                    Case 10
                        '区切り線
                        MItem_Syori.DropDownItems.Add(New ToolStripSeparator)
                    Case 11
                        strItemName = "見積明細表"
                        strPGID = "LU03"
                    Case 12
                        strItemName = "受注明細表"
                        strPGID = "LU06"
                    Case 13
                        strItemName = "売上明細表"
                        strPGID = "LU01"
                    Case 14
                        strItemName = "発注明細表"
                        strPGID = "LS01"
                    Case 15
                        strItemName = "仕入明細表"
                        strPGID = "LS03"
                    Case 16
                        strItemName = "入出庫明細表"
                        strPGID = "LZ01"
                    Case 17
                        strItemName = "生産明細表"
                        strPGID = "LZ62"
                    Case Else
                        strErrMessage = "システムエラーです。（メニューの項目不一致）"
                End Select

                ' Same filter as the processing menu; separators added above are not subject to
                ' it.
                If strItemName <> "" AndAlso Not gstrPgID = strPGID Then
                    Dim item As New ToolStripMenuItem
                    item.Text = strItemName
                    item.Tag = strPGID
                    MItem_Syori.DropDownItems.Add(item)
                End If
            Next

            '（マスタ登録の機能呼び出し）画面メニューアイテムの作成 
            MItem_Syori = New ToolStripMenuItem
            MItem_Syori.Text = "マスタ登録(&M)"
            PI_MenuStrip.Items.Add(MItem_Syori)

            ' Three master registration entries, with the same self-exclusion by gstrPgID.
            For intLoop As Integer = 0 To 2
                Dim strItemName As String
                Dim strPGID As String
                'オブジェクトの名前とPGIDの取得
                strItemName = ""
                strPGID = ""
                Select Case intLoop
                    Case 0
                        strItemName = "得意先登録(&T)"
                        strPGID = "M32"
                    Case 1
                        strItemName = "仕入先登録(&S)"
                        strPGID = "M42"
                    Case 2
                        strItemName = "商品登録(&H)"
                        strPGID = "M52"
                    Case Else
                        strErrMessage = "システムエラーです。（メニューの項目不一致）"
                End Select

                If strItemName <> "" AndAlso Not gstrPgID = strPGID Then
                    Dim item As New ToolStripMenuItem
                    item.Text = strItemName
                    item.Tag = strPGID
                    MItem_Syori.DropDownItems.Add(item)
                End If
            Next

        Catch ex As Exception
            ' GetFrame(0) of a trace taken here is this method's own frame, so the message names
            ' this module and method rather than where the exception arose.
            Dim stkT As New StackTrace
            Dim stfT As StackFrame = stkT.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & _
                stfT.GetMethod.ReflectedType.ToString & vbCrLf & _
                stfT.GetMethod.Name
        Finally
            ' Finally runs after normal completion, after the early Exit Sub and after the Catch,
            ' so a single dialog covers every outcome.
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "「処理画面、帳票類」その他の機能を持つメニューアイテムの使用/非使用設定"
    ''' <summary>
    ''' Enables or disables the first entry whose Text exactly matches PI_ItemText. Each top-level
    ''' item is checked, then, if it is a ToolStripMenuItem, its direct dropdown children, before
    ''' moving to the next top-level item; deeper levels are not searched. The match uses the stored
    ''' Text including the ampersand, e.g. "帳票類(&amp;P)".
    ''' </summary>
    Public Sub FK01_SetMenuItemEnable(ByRef PI_MenuStrip As MenuStrip, ByVal PI_ItemText As String, ByVal PI_Enable As Boolean)
        Dim strErrMessage As String = ""
        Try
            '最上位の項目とその下の項目から指定された項目を探して、使用可否を変更します。
            For i As Integer = 0 To (PI_MenuStrip.Items.Count - 1)
                If PI_MenuStrip.Items(i).Text = PI_ItemText Then
                    PI_MenuStrip.Items(i).Enabled = PI_Enable
                    Exit For
                ElseIf TypeOf PI_MenuStrip.Items(i) Is ToolStripMenuItem Then
                    Dim menuItem As ToolStripMenuItem = CType(PI_MenuStrip.Items(i), ToolStripMenuItem)
                    For j As Integer = 0 To (menuItem.DropDownItems.Count - 1)
                        If menuItem.DropDownItems(j).Text = PI_ItemText Then
                            menuItem.DropDownItems(j).Enabled = PI_Enable
                            ' GoTo leaves both loops at once; Exit For here would end only the
                            ' inner loop and the search would go on through later top-level items.
                            GoTo STEP_EXIT
                        End If
                    Next
                End If
            Next
' Reached by the jump or when the loops finish with no match; a caption that is not found changes
' nothing and shows no message.
STEP_EXIT:

        Catch ex As Exception
            Dim stkT As New StackTrace
            Dim stfT As StackFrame = stkT.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & _
                stfT.GetMethod.ReflectedType.ToString & vbCrLf & _
                stfT.GetMethod.Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "処理プログラム起動"
    ''' <summary>処理プログラム起動（起動可否をチェックして起動）</summary>
    ''' <param name="PI_PgId">起動するプログラムのID</param>
    ''' <remarks></remarks>
    Public Sub FK01_OpenPg(ByVal PI_PgId As String)

        Dim strPath As String
        Dim strKey As String
        Dim strKinsiPgId As String     '重複チェック時の起動禁止プログラムID
        Dim strGamenNm As String    '重複チェック時の表示画面名
        Dim strErrMessage As String = "" '処理結果のエラーメッセージ

        Try

            '権限チェック
            Dim intSelNo As Integer
            ' Cleared again inside Try so each launch attempt starts with no leftover text.
            strErrMessage = ""
            strKinsiPgId = ""
            strGamenNm = ""

            ' The ID is trimmed before lookup, so " D11 " and "D11" find the same row; a blank ID
            ' returns with no message.
            PI_PgId = PI_PgId.Trim()
            If PI_PgId = "" Then Exit Sub

            ' Rows.Find searches the table's primary key, so m_dtC12 must have one; without it
            ' Find throws and the Catch reports the error.
            Dim Row As DataRow = m_dtC12.Rows.Find(PI_PgId)
            If Row Is Nothing Then
                strErrMessage = "指定されたプログラム（ID：" & PI_PgId & "）のプログラム情報が見つかりません"
                ' Exit Sub still passes through Finally, which shows this not-found message.
                Exit Sub
            End If
            Dim strPgNm As String = Trim(CStr(Row("PG_NM")))
            ' The executable name comes from the row's PG_ID, e.g. D11 gives FkHb_D11.exe, and is
            ' joined with gstrExeDirNm below.
            Dim strExeNm As String = "FkHb_" & CStr(Row("PG_ID")) & ".exe"

            '権限チェック
            If FK01_GetKengen(PI_PgId, gstrInpMan, intSelNo, strErrMessage) <> 0 Then GoTo STEP_EXIT

            ' The number passed through FK01_GetKengen is what FK01_Kengen_CanUse judges; a
            ' refusal sets a fixed message and stops.
            If Not FK01_Kengen_CanUse(intSelNo) Then
                strErrMessage = "指定された画面は権限により使用できません"
                GoTo STEP_EXIT
            End If

            '起動可能性チェック
            Dim intPrevHwnd As IntPtr
            Dim intMode As Integer
            intMode = FK01_FncCheckHyojiPG(PI_PgId, intPrevHwnd, strErrMessage)
            ' Only a result of 15 takes the bring-to-front path with the returned window handle
            ' and ends there; every other result continues toward starting the program.
            If intMode = 15 Then
                '前面表示
                FK01_FncToTopGamen(intPrevHwnd, strErrMessage)
                GoTo STEP_EXIT
            End If

            '起動するアプリケーションのパス
            strPath = ""
            ' Com05_PathBuild combines the executable directory and name into strPath; the
            ' argument string that follows joins company code, input user, terminal code, terminal
            ' name and gstrTsutiDenpyo with single spaces in that fixed order.
            Com05.Com05_PathBuild(gstrExeDirNm, strExeNm, strPath)

            '起動するアプリケーションへのパラメータ
            strKey = gstrKaiCd _
                   & " " & gstrInpMan _
                   & " " & gstrTanmatu _
                   & " " & gstrTanmatuName _
                   & " " & gstrTsutiDenpyo

            '重複確認用レコード挿入
            Dim bolHyoujiNow As Boolean '表示中の場合TRUE
            ' The entry for duplicate checking is made before the process starts: 0 continues, a
            ' positive result means a blocking screen named in strGamenNm, and any negative result
            ' ends without adding text here.
            Select Case FK01_FncEntry_PGID(PI_PgId, strKinsiPgId, strGamenNm, strErrMessage, bolHyoujiNow)
                Case 0
                    'OK
                Case Is > 0
                    '確定不可
                    If bolHyoujiNow Then
                        strErrMessage = "『" & strGamenNm & "』 が表示中のため、" & vbCrLf & _
                                        "『" & strPgNm & "』 " & "を起動することはできません。"
                    Else
                        strErrMessage = "他の端末で 『" & strGamenNm & "』 が起動されているため、" & vbCrLf & _
                                        "この端末で 『" & strPgNm & "』 " & "を起動することはできません。"
                    End If
                    GoTo STEP_EXIT
                Case Else
                    GoTo STEP_EXIT
            End Select

            '処理プロセス生成
            Dim prcChild As Process
            ' Process.Start with a path and argument string can return Nothing when no new process
            ' resource is started; that case adds a failure line in front of any existing text.
            prcChild = Process.Start(strPath, strKey)

            If prcChild Is Nothing Then
                strErrMessage = "プログラムの起動に失敗しました。" & vbCrLf & strErrMessage
            Else
                ' The Process object is released right away; the child keeps running and is not
                ' tracked here.
                prcChild.Dispose()
            End If

' Every early GoTo lands here, still inside Try, so Finally reports whatever message was
' collected.
STEP_EXIT:
        Catch ex As Exception
            Dim stkT As New StackTrace
            Dim stfT As StackFrame = stkT.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & _
                stfT.GetMethod.ReflectedType.ToString & vbCrLf & _
                stfT.GetMethod.Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "FAQのURL取得"
    ''' <summary>FAQのURL取得</summary>
    ''' <param name="PI_Faq_VerNo">FAQUrlに渡すバージョン情報</param>
    ''' <param name="PI_Faq_UserId">FAQUrlに渡すユーザー情報 '会社コード＋ログインID</param>
    ''' <returns>FAQのURL</returns>
    ''' <remarks></remarks>
    Public Function GetFAQ_Url(ByVal PI_Faq_VerNo As String, ByVal PI_Faq_UserId As String) As String
        ' The address is built from fixed constants: with both a version and a user ID it appends
        ' the two level numbers, the version and the user ID joined by hyphens, and if either is
        ' blank, e.g. a version of " ", it uses a pkcd query with the second level number alone.
        Dim strErrMessage As String = ""
        Dim strFaq_Url As String = ""

        Try
            ' The shared gstrFAQ_Url is reset to empty on every call; the built address is
            ' returned rather than stored there.
            gstrFAQ_Url = ""
            ' Calling Trim on a Nothing argument throws; the Catch then shows the error and the
            ' function returns an empty string.
            If PI_Faq_VerNo.Trim() <> "" AndAlso PI_Faq_UserId.Trim() <> "" Then
                strFaq_Url = GC_FAQ_URL_COMMON & GC_FAQ_URL_ADD & GC_FAQ_NO_LEVEL_1 & "-" & GC_FAQ_NO_LEVEL_2 & "-" & PI_Faq_VerNo & "-" & PI_Faq_UserId
            Else
                strFaq_Url = GC_FAQ_URL_COMMON & GC_FAQ_URL_ADD & "?pkcd=" & GC_FAQ_NO_LEVEL_2
            End If
        Catch ex As Exception
            Dim stkT As New StackTrace
            Dim stfT As StackFrame = stkT.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & _
                stfT.GetMethod.ReflectedType.ToString & vbCrLf & _
                stfT.GetMethod.Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returned after Finally, so any exception leaves the result as the empty string set at
        ' the start.
        Return strFaq_Url
    End Function

#End Region

#Region "操作LOG書き込み"
    ''' <summary>
    ''' Inserts one row into C16_OPERATION_LOG stamped with gcnnMain.GetSvrTime and the current
    ''' user, program, terminal, computer and company values; PI_OpeKbn and PI_Message fill OPE_KBN
    ''' and OPE_DETAIL.
    ''' </summary>
    Public Sub FK01_WriteOpeLog(ByVal PI_OpeKbn As String, ByVal PI_Message As String)
        Dim strSQL As New StringBuilder

        Try
            '   変数初期化
            strSQL.Length = 0

            ' Each text value is wrapped in single quotes with embedded quotes doubled, e.g. it's
            ' becomes 'it''s', so a quote in a name or message does not end the literal early.
            strSQL.AppendLine("INSERT INTO C16_OPERATION_LOG (")
            strSQL.AppendLine(" OPE_DATE, ")
            strSQL.AppendLine(" TAN_CD, ")
            strSQL.AppendLine(" TAN_RM, ")
            strSQL.AppendLine(" MENU_NM, ")
            strSQL.AppendLine(" OPE_KBN, ")
            strSQL.AppendLine(" OPE_DETAIL, ")
            strSQL.AppendLine(" CLIENT_NAME, ")
            strSQL.AppendLine(" COMPUTER_NAME, ")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" PG_ID, ")
            strSQL.AppendLine(" TANID ")
            strSQL.AppendLine(") VALUES (")
            strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            strSQL.AppendLine("'" & Replace(gstrInpMan, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(gstrInpManNm, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(gstrPgNm, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(PI_OpeKbn, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(PI_Message, "'", "''") & "', ")
            ' Value order must match the column list: CLIENT_NAME takes the terminal name,
            ' COMPUTER_NAME the computer name and TANID the terminal code.
            strSQL.AppendLine("'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(gstrComputerName, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(gstrKaiCd, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(gstrPgID, "'", "''") & "', ")
            strSQL.AppendLine("'" & Replace(gstrTanmatu, "'", "''") & "'")
            strSQL.AppendLine(") ")

            ' Any exception, from building the text or from RunSql, is swallowed by the empty
            ' Catch, so logging neither interrupts the caller nor reports a failure.
            gcnnMain.RunSql(strSQL.ToString, 0)

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "UNYOへのアクセス"

    ''' <summary> 保存月数</summary>
    Public Sub FK01_ReadUnyo_SaveLogMonth(ByRef PI_SaveLogM As String)
        ' PI_SaveLogM is overwritten only on success; after an error message or an exception it
        ' keeps the caller's value, so a caller can preset a default.
        Dim strErrMessage As String = ""
        Try
            Dim strValue As String = ""
            ' A blank terminal code and blank PGID select the LOGSAVE_MONTH entry that is not tied
            ' to a terminal or program. strErrMessage is checked before the value is used.
            FK01_GetUnyoInfoOne("", "", "LOGSAVE_MONTH", strValue, strErrMessage, "", "", "")
            If strErrMessage = "" Then
                PI_SaveLogM = strValue.Trim()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "範囲指定用スペックパラメータ"
    ''' <summary>範囲指定用スペックパラメータ</summary>
    Public Structure gtypHanbInfo
        'パラメータ一覧
        '0-0 締め日
        Public SETL_YMD As String
        '0-1 期
        Public KISU As Integer
        '0-2.3 期間
        Public FROM_YMD As String
        ''' <summary>
        ''' Dates are held as strings; Initialize resets all of them to empty and KISU to 0, so a
        ''' reused instance keeps nothing from an earlier range.
        ''' </summary>
        Public TO_YMD As String
        '0-4～6 （前月)
        Public MON_SIMYMD_1 As String
        ''' <summary>
        ''' The twelve MON_SIMYMD fields hold three dates for each of four months, previous through
        ''' the month after next, matching slots 4 to 15 in the notes beside them.
        ''' </summary>
        Public MON_SIMYMD_2 As String
        Public MON_SIMYMD_3 As String
        '0-7～9 （当月）
        Public MON_SIMYMD_4 As String
        Public MON_SIMYMD_5 As String
        Public MON_SIMYMD_6 As String
        '0－10～12 （翌月）
        Public MON_SIMYMD_7 As String
        Public MON_SIMYMD_8 As String
        Public MON_SIMYMD_9 As String
        '0-13～15 （翌翌月)
        Public MON_SIMYMD_10 As String
        Public MON_SIMYMD_11 As String
        Public MON_SIMYMD_12 As String

        ''' <summary>パラメータ初期化</summary>
        ''' <remarks>使用する箇所に書くとコードが見づらくなるのでここに記載</remarks>
        Public Sub Initialize()
            '0-0 締め日
            SETL_YMD = ""
            '0-1 期
            KISU = 0
            '0-2.3 期間
            FROM_YMD = ""
            TO_YMD = ""
            '0-4～6 （前月)
            MON_SIMYMD_1 = ""
            MON_SIMYMD_2 = ""
            MON_SIMYMD_3 = ""
            '0-7～9 （当月）
            MON_SIMYMD_4 = ""
            MON_SIMYMD_5 = ""
            MON_SIMYMD_6 = ""
            '0－10～12 （翌月）
            MON_SIMYMD_7 = ""
            MON_SIMYMD_8 = ""
            MON_SIMYMD_9 = ""
            '0-13～15 （翌翌月)
            MON_SIMYMD_10 = ""
            MON_SIMYMD_11 = ""
            MON_SIMYMD_12 = ""
        End Sub
    End Structure
#End Region

#Region "CdTextBoxEditore用フォーマット設定構造体"
    ''' <summary>CdTextBoxEditore用フォーマット設定構造体</summary>
    Public Structure gtypCdTxtEditorCharSetting
        ''' <summary>
        ''' The constructor sets both fields together; a default instance made without it has Format
        ''' as Nothing and ImeMode as NoControl.
        ''' </summary>
        Public Format As String
        Public ImeMode As System.Windows.Forms.ImeMode
        ''' <summary>形成</summary>
        Public Sub New(ByVal PI_PermitKanaHalf As Boolean, ByVal PI_PermitKigo As Boolean)
            ' The four flag pairs map onto the base "Aa9", adding "#" when the symbol flag is set
            ' and "K" when the half-width kana flag is set; the kana flag also switches the IME to
            ' half-width katakana, otherwise it is disabled. E.g. (False, True) gives "Aa9#" with
            ' the IME off.
            If PI_PermitKanaHalf = True And PI_PermitKigo = True Then
                Format = "Aa9#K"
                ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
                Exit Sub
            End If
            If PI_PermitKanaHalf = False And PI_PermitKigo = True Then
                Format = "Aa9#"
                ImeMode = System.Windows.Forms.ImeMode.Disable
                Exit Sub
            End If
            If PI_PermitKanaHalf = True And PI_PermitKigo = False Then
                Format = "Aa9K"
                ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
                Exit Sub
            End If
            ' Reached only when neither flag is set.
            Format = "Aa9"
            ImeMode = System.Windows.Forms.ImeMode.Disable
        End Sub
    End Structure
#End Region

#Region "締め日チェック用引数"
    ''' <summary>締め日チェック用引数</summary>
    Public Structure gtypSimeYmdChkArgs
        ''' <summary>
        ''' The arrays stay Nothing until Initialize runs, which resets SIME_TYPE to Tuki and sizes
        ''' the arrays: four slots (0 to 3) for closing dates with their codes and names, two slots
        ''' (0 to 1) for the KET arrays.
        ''' </summary>
        Public SIME_TYPE As FKDef.genmSimeType
        Public SIME_YMD() As String
        Public KAISYU_CD() As String
        Public KAISYU_NM() As String
        '月末.15締め用
        Public KET_MD() As String
        Public KET_KAISYU_CD() As String
        Public KET_KAISYU_NM() As String
        ''' <summary>初期化</summary>
        Public Sub Initialize()
            SIME_TYPE = FKDef.genmSimeType.Tuki
            ' ReDim without Preserve discards previous contents, so calling Initialize again
            ' empties every array.
            ReDim SIME_YMD(3)
            ReDim KAISYU_CD(3)
            ReDim KAISYU_NM(3)
            ReDim KET_MD(1)
            ReDim KET_KAISYU_CD(1)
            ReDim KET_KAISYU_NM(1)
        End Sub
    End Structure
#End Region

#Region "ウィンドウサイズ記録用"
    '最大最小が発生してもちゃんとサイズを元に戻せるようにするには下記が必要です。
    Public Structure POINTAPI
        ''' <summary>
        ''' Field order and Integer widths follow the Win32 POINT, RECT and WINDOWPLACEMENT layouts
        ''' so these structures can be passed to the window placement functions; reordering or
        ''' resizing a field would break that mapping.
        ''' </summary>
        Public x As Integer
        Public y As Integer
    End Structure
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    Public Structure WINDOWPLACEMENT
        ''' <summary>
        ''' Win32 expects Length to hold the structure's byte size before the structure is passed
        ''' in.
        ''' </summary>
        Public Length As Integer
        Public flags As Integer
        Public showCmd As Integer
        Public ptMinPosition As POINTAPI
        Public ptMaxPosition As POINTAPI
        Public rcNormalPosition As RECT
    End Structure


#End Region

#Region "課税区分設定"
    ''' <summary>課税区分テーブル用構造体</summary>
    ''' <remarks>課税区分は仮想コードで登録されているが、計算のときは実消費税率+地方消費税率で計算する</remarks>
    Public Structure gtypKazei
        '内部で利用する課税区分（仮想コード)
        Public KAZEI As String
        '内部で利用する課税区分（仮想コード)
        Public ZEIBUN As Integer
        '課税区分名称
        Public ZEIMEI As String
        '正式名称
        Public ZEIRYK As String
        '略称
        Public ZEIKRYK As String
        '比例按分の有無
        Public HUKBN As Integer
        '仕入不課税の有無
        Public SIKBN As Integer
        '請求書等リストの必要来歴区分 
        Public SEKOU As String
        '実課税額
        Public ZEIRIT As Decimal
        '地方課税額
        Public TIHOURT As Decimal
    End Structure
#End Region

#Region "数字エディタ用フェーマット構造体"
    ''' <summary>数字エディタ用フェーマット構造体</summary>
    Public Structure gtypNumEditorFormatDigit
        ''' <summary>単価用（請求単価下4位不明にクリアのため限度まで入力できるようにした)</summary>
        Public Tanka As String
        ''' <summary>入数用</summary>
        Public IriSur As String
        ''' <summary>ケース数用</summary>
        Public CaseSur As String
        ''' <summary>数量用 </summary>
        Public Sur As String
        ''' <summary>重量用</summary>
        Public Jur As String
        ''' <summary>長さ用</summary>
        Public Nagasa As String
        ''' <summary>金額用</summary>
        Public Kin As String
    End Structure


#End Region

#Region "操作LOG記録用"
    ''' <summary>
    ''' The fields follow the columns named in the FK01_WriteOpeLog insert, with COM_NAME in place
    ''' of COMPUTER_NAME; that routine reads the shared values directly rather than this structure.
    ''' </summary>
    Public Structure gtypOpelog
        Public OPE_DATE As String
        Public TAN_CD As String
        Public TAN_RM As String
        Public MENU_NM As String
        Public OPE_KBN As String
        Public OPE_DETAIL As String
        Public CLIENT_NAME As String
        Public COM_NAME As String
        Public KAISYA_CD As String
        Public PG_ID As String
        Public TANID As String
    End Structure

#End Region

#Region "採番構造体"
    ''' <summary>
    ''' Groups one numbering step: a method value from FKDef.genmSaibanHou plus data, document, line
    ''' and upper numbers, all Integers.
    ''' </summary>
    Public Structure typSaiban
        ''' <summary>データNO</summary>
        Public DATA_NO As Integer
        ''' <summary>採番方法</summary>
        Public SAIBANHOU As FKDef.genmSaibanHou
        ''' <summary>伝票番号/出荷№/入金№/支払№</summary>
        Public DEN_NO As Integer
        ''' <summary>明細№</summary>
        Public MIN_NO As Integer
        ''' <summary>最終№(MAX-1)</summary>
        Public MAX_NO As Integer
    End Structure
#End Region

End Module
