' Shows the entries read by FK01_GetUnyoInfo for "Kinou" as check boxes in a grid, one category at
' a time, and lets the user change and update them. On load, a background worker reads every entry
' and sorts it by key prefix into nine shared module lists. Checking a category radio button
' points m_kinou at one of those lists, and ShowKinou fills the grid from it. SetCheckOnFromList
' writes the grid's check states back into that list before the category changes and before F5
' starts the background update; it uses the hidden list-index column because rows are re-sorted.
' Group parent rows lock or unlock the check boxes of rows that share their group number, and F6
' discards edits and reloads.
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win

''' <summary>
''' Derives from FRM_COM01_001, whose SyoriBtnChg and SubF5Syori to SubF11Syori overrides drive the
''' function-key buttons; only F5 (update) and F6 (reload) do work in this form.
''' </summary>
Public Class FRM_C10_001
    Inherits FRM_COM01_001

    '-----------------------------------------------------------------------
    '   定数定義
    '-----------------------------------------------------------------------
    '**** スプレッド列挙
    Public Enum enmCol
        ''' <summary>
        ''' Values are column indexes 0 through 8, and ColEnd (9) is used as the column count, so a
        ''' new column must go before ColEnd. Only UnyoVal and KeyNm stay visible; the others carry
        ''' per-row data used for locking, grouping, sorting and mapping rows back to the list.
        ''' </summary>
        UnyoVal = 0
        KeyNm
        ''' <summary>
        ''' Holds the row's index in m_kinou as text. Rows are sorted after filling, so
        ''' SetCheckOnFromList reads this column rather than the row number to find the list entry.
        ''' </summary>
        ArrIdx
        HenkoOk
        HyojiOk
        Bikou1
        ''' <summary>
        ''' First character of the trimmed BIKOU_2; "1" marks a group parent in SetGropKoCheck.
        ''' </summary>
        GrpOyako
        ''' <summary>
        ''' BIKOU_2 from its third character on; rows with equal text here form one group.
        ''' </summary>
        GrpNo
        Bikou3
        ColEnd
    End Enum
    '**** スタイル名
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"     '削除列用チェックボックス
    Private Const C_STYLENAME_TEXT As String = "styText"      'テキストボックス（文字）

    '-----------------------------------------------------------------------
    '   変数定義
    '-----------------------------------------------------------------------
    '**** 文字列配列


    Private m_bunruiNm As String
    ''' <summary>
    ''' Refers to the shared module list of the category in the grid, not to a copy, so
    ''' SetCheckOnFromList updates the MDL_C10_Main list directly.
    ''' </summary>
    Private m_kinou As List(Of MDL_C10_Main.typKinouInfo)

    '**** 処理モード
    Private Enum MyMode
        InitErr = 0
        Init
        Kakutei
    End Enum
    ''' <summary>
    ''' Set by SubChangeMode even when its argument falls to Case Else.
    ''' </summary>
    Private m_mode As MyMode                            '処理モード

    ''' <summary>
    ''' Back colour of the checked category button; the other buttons get gcolorButtonBack.
    ''' </summary>
    Private m_colorSelected As Color = Color.DarkSlateBlue
    ''' <summary>
    ''' Nine category radio buttons at indexes 0 to 8. They are filled in the constructor and
    ''' scanned by the CheckedChanged handler to recolour them.
    ''' </summary>
    Private m_bnruiRad(8) As RadioButton

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msgHdr As String
        Dim msg(7) As String
        msgHdr = ""

        Try
            Me.Text = lblFrmTitle.Text
            '****フォームの設定
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' pnl1, pnlFoot and pnlTitle were sent to the back of the z-order just above, and
            ' WinForms docking lays them out first. This panel then docks at the top below them,
            ' the category panel docks on the left, and the grid fills what remains.
            pnlSentaku.Dock = DockStyle.Top
            pnlBunrui.Dock = DockStyle.Left
            spdMain.Dock = DockStyle.Fill

            ' A failed grid setup has already shown its own message, and the constructor returns
            ' before the radio array and InitControl are set.
            If SetSpdDefine() <> 0 Then Exit Sub

            m_bnruiRad(0) = radBunruiHtu
            m_bnruiRad(1) = radBunruiSir
            m_bnruiRad(2) = radBunruiSha
            m_bnruiRad(3) = radBunruiMit
            m_bnruiRad(4) = radBunruiJyu
            m_bnruiRad(5) = radBunruiUri
            m_bnruiRad(6) = radBunruiNyk
            m_bnruiRad(7) = radBunruiNsk
            m_bnruiRad(8) = radBunruiPrd
            '----------------------------------------------
            '  コントロールを初期化
            '----------------------------------------------
            InitControl(msgHdr)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the exception was caught; every handler in this form builds its
            ' error text this way.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgHdr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Any error left in msgHdr, whether from InitControl or the Catch, is shown, and the
            ' form's DialogResult becomes Abort.
            If msgHdr <> "" Then
                MessageBox.Show(msgHdr, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '異常終了
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers the running program, restores the saved window placement, then starts the
    ''' asynchronous load. A negative FK01_UpdateActivePG result stops here, and the list is never
    ''' shown.
    ''' </summary>
    Private Sub FRM_C10_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msgHdr As String
        Dim buf As String
        msgHdr = ""
        buf = ""

        Try
            '起動中プログラム情報更新
            If FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msgHdr) < 0 Then
                Exit Sub
            End If
            '****画面位置サイズを復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", buf) = 0 And buf <> "" Then
                If buf = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf buf = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", buf) = 0 And buf <> "" Then
                        Me.Width = CInt(buf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", buf) = 0 And buf <> "" Then
                        Me.Height = CInt(buf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", buf) = 0 And buf <> "" Then
                        Me.Top = CInt(buf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", buf) = 0 And buf <> "" Then
                        Me.Left = CInt(buf)
                    End If
                End If
            End If

            ' Only starts the background read; the grid is filled when the worker completes.
            FncShowItiran()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgHdr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msgHdr <> "" Then
                MessageBox.Show(msgHdr, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the state and the current bounds under this form's name, in the same ini file and
    ''' keys that Load reads.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '****画面位置サイズを保存(最小化は除く)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)
    End Sub

    '****************************************************************************************
    '【名称】  SetSpdDefine
    '【機能】  スプレッドの初期設定
    '【引数】   
    '           in   なし
    '           out  なし
    '【戻値】   0    = 正常終了
    '          -1    = 異常終了
    '****************************************************************************************
    Private Function SetSpdDefine() As Integer

        Dim msg As String = ""
        ' Stays -255 unless every step succeeds. A style helper that fails reports through msg,
        ' which the Finally shows, and the constructor treats any non-zero value as failure.
        Dim ret As Integer = -255
        Try
            spdMain.TabStripPolicy = TabStripPolicy.AsNeeded

            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)
            ' Block selection is off and single-cell selection is set below, so the grid always
            ' works on one active cell.
            spdMain.SelectionBlockOptions = SelectionBlockOptions.None
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            With spdMain.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spdMain.ActiveSheet.OperationMode = OperationMode.Normal

            ' On a protected sheet, cells whose Locked is True cannot be edited; ShowKinou and
            ' SetGropKoCheck rely on this to freeze check boxes.
            spdMain.ActiveSheet.Protect = True

            'スタイルを追加
            If SpdComm.AddNamedStyle_CheckBox(spdMain, C_STYLENAME_DELCHK, msg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, msg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' チェックボックス表記
            With spdMain.ActiveSheet
                ' One column per enmCol value before ColEnd; rows are created in ShowKinou.
                .ColumnCount = enmCol.ColEnd
                .RowCount = 0

                .ColumnHeader.Visible = False
                ' Hidden columns still hold values that later code compares as text, such as
                ' "False" and "1".
                .Columns(enmCol.ArrIdx).Visible = False
                .Columns(enmCol.HenkoOk).Visible = False
                .Columns(enmCol.HyojiOk).Visible = False
                .Columns(enmCol.Bikou1).Visible = False
                .Columns(enmCol.GrpOyako).Visible = False
                .Columns(enmCol.GrpNo).Visible = False
                .Columns(enmCol.Bikou3).Visible = False
            End With

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function

    '****************************************************************************************
    '【名称】  SubChangeMode
    '【機能】  処理モードを切り替えます。
    '          各処理モード時に必要なフォームの使用可否を制御します。
    '【引数】 
    '          in    PI_Mode      = 処理モード 
    '                               InitErr:=0
    '                               Init:=1
    '          out   なし
    '【戻値】   なし
    '****************************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim msg As String = ""

        Try
            ' InitErr hides pnl1 and disables F5 to F11. Init shows pnl1, enables F5 and F6, and
            ' keeps F7 to F11 disabled, since their overrides in this form are empty. Kakutei has
            ' no case, so it reaches Case Else, which only reports the value.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    '**** 処理ボタン ****
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    '**** 処理ボタン ****
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    Me.ActiveControl = spdMain
                Case Else
                    msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' Assigned after the Select, so an unmatched mode is still stored.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    '****************************************************************************************
    '【名称】  InitControl
    '【機能】  コントロールを初期化します
    '【引数】  in    なし
    '          out   PO_ErrMsg    = エラー時のエラーメッセージ
    '                               正常時はブランクに設定される
    '【戻値】   なし
    '****************************************************************************************
    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            ' Clearing every radio button raises CheckedChanged, but the handler acts only on a
            ' button becoming checked, so the grid is not redrawn here. Emptying m_bunruiNm makes
            ' the next selection skip the write-back.
            PO_ErrMsg = ""
            m_bunruiNm = ""
            '***** RadioButtonの設定
            radBunruiHtu.Checked = False
            radBunruiSir.Checked = False
            radBunruiSha.Checked = False
            radBunruiMit.Checked = False
            radBunruiJyu.Checked = False
            radBunruiUri.Checked = False
            radBunruiNyk.Checked = False
            radBunruiNsk.Checked = False
            radBunruiPrd.Checked = False
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

    End Sub

    '***************************************************************************************
    '【名称】  FncShowItiran
    '【機能】  一覧を表示します
    '
    '【引数】  in   なし
    '          out  なし
    '【戻値】   0    = 正常終了
    '          -1    = 異常終了
    '***************************************************************************************
    Private Function FncShowItiran() As Integer

        Dim msgHdr As String = ""
        Dim ret As Integer = -255

        Try
            ' The form stays disabled, with a wait cursor and the progress animation, until
            ' bgWorkerHyoji_RunWorkerCompleted restores it. The Catch restores it at once only
            ' when starting the worker throws.
            Me.Enabled = False

            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            ' With the grid emptied, the SetCheckOnFromList run on the first selection after the
            ' reload has no rows to write back.
            spdMain.ActiveSheet.RowCount = 0

            bgWorkerHyoji.RunWorkerAsync()

            ' 0 means only that the worker started, not that the data was read.
            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgHdr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

            Me.Enabled = True

            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

        Finally
            If msgHdr <> "" Then
                MessageBox.Show(msgHdr, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' A failure to start the load disables the function-key buttons through InitErr
                ' mode.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return ret

    End Function

    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim msg As String = ""

        Try
            ' Preset to -255 so that an early exit or an exception leaves a negative result, which
            ' the completion handler treats as failure.
            e.Result = -255

            ' Runs on the worker thread; GetUnyoInfo fills only the module lists and touches no
            ' controls.
            If GetUnyoInfo(msg) < 0 Then
                Exit Sub
            End If
            e.Result = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '****************************************************************************************
    '【名称】  GetUnyoInfo
    '【機能】  運用情報から機能設定を取得し分類ごとに振り分けます
    '【引数】  in    なし
    '          out   PO_ErrMsg    = エラー時のエラーメッセージ
    '                               正常時はブランクに設定される
    '【戻値】   0    = 正常終了
    '          -1    = 異常終了
    '****************************************************************************************
    Private Function GetUnyoInfo(ByRef PO_ErrMsg As String) As Integer

        Dim int1 As Integer
        Dim ret As Integer = -255
        Dim unyo As New List(Of FK01.gtypUnyoInfo)
        Dim kinou As New MDL_C10_Main.typKinouInfo
        '----------------------------------------------
        '   処理開始
        '----------------------------------------------
        Try
            PO_ErrMsg = ""

            '****運用情報取得
            If FK01.FK01_GetUnyoInfo("Kinou", "", "", unyo, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            ' All nine lists are emptied before refilling, so a reload replaces entries rather
            ' than appending them. m_kinou refers to one of these lists, so it sees the new
            ' content.
            MDL_C10_Main.m_KinouHtu.Clear()
            MDL_C10_Main.m_KinouSir.Clear()
            MDL_C10_Main.m_KinouSha.Clear()
            MDL_C10_Main.m_KinouMit.Clear()
            MDL_C10_Main.m_KinouJyu.Clear()
            MDL_C10_Main.m_KinouUri.Clear()
            MDL_C10_Main.m_KinouNyukn.Clear()
            MDL_C10_Main.m_KinouNsk.Clear()
            MDL_C10_Main.m_KinouPrd.Clear()

            For int1 = 0 To unyo.Count - 1
                ' Each entry is copied into kinou and added to the list of the first UNYO_KEY
                ' prefix that matches, tested in the order below. A key with none of these
                ' prefixes is dropped. For example, a key starting NYUSYUKO goes to m_KinouNsk,
                ' while one starting NYUKN goes to m_KinouNyukn.
                kinou.CopyItem(unyo(int1))
                If unyo.Item(int1).UNYO_KEY.StartsWith("HTU") = True Then
                    MDL_C10_Main.m_KinouHtu.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("SIR") = True Then
                    MDL_C10_Main.m_KinouSir.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("SHA") = True Then
                    MDL_C10_Main.m_KinouSha.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("MIT") = True Then
                    MDL_C10_Main.m_KinouMit.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("JYU") = True Then
                    MDL_C10_Main.m_KinouJyu.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("URI") = True Then
                    MDL_C10_Main.m_KinouUri.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("NYUKN") = True Then
                    MDL_C10_Main.m_KinouNyukn.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("NYUSYUKO") = True Then
                    MDL_C10_Main.m_KinouNsk.Add(kinou)
                ElseIf unyo.Item(int1).UNYO_KEY.StartsWith("PRD") = True Then
                    MDL_C10_Main.m_KinouPrd.Add(kinou)
                End If
            Next
            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Left empty; nothing in this form calls ReportProgress.
    ''' </summary>
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' A negative result sets InitErr mode and calls FK01_FncToTopGamenEx. Otherwise, checking
    ''' radBunruiHtu raises CheckedChanged, which fills the grid, and Init mode then enables F5 and
    ''' F6 and focuses the grid. The Finally re-enables the form in both cases.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim msg As String = ""
        Try
            If CInt(e.Result) < 0 Then
                Call SubChangeMode(MyMode.InitErr)
                FK01_FncToTopGamenEx(Me.Handle, msg)
                Exit Sub
            End If
            radBunruiHtu.Checked = True
            Call SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the shown category's check states in the shared lists, then runs the update in
    ''' bgWorkerKousin while the form is disabled.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim msg As String = ""
        Dim bgRet As Boolean = False

        Try
            '****使用禁止にする
            Me.Enabled = False

            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            ' The lists are otherwise updated only when the category changes, so without this call
            ' the edits on the current grid would be missing when the update starts.
            SetCheckOnFromList()

            ' Set just before the worker starts. The Finally also runs on the Exit Sub below and
            ' then leaves the form disabled, for bgWorkerKousin_RunWorkerCompleted to restore. If
            ' an earlier step throws, bgRet is still False and the Finally restores the form.
            bgRet = True
            bgWorkerKousin.RunWorkerAsync()
            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bgRet = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF6Syori()
        Dim msg As String = ""

        Try

            '----------------------------------------------
            '   データ再読み込み
            '----------------------------------------------
            If MessageBox.Show("表示内容を破棄して再読み込みを行います。よろしいですか？", "伝票機能設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                Me.ActiveControl = spdMain
                Exit Sub
            End If

            ' Unchecking first makes the later radBunruiHtu.Checked = True a real change, so
            ' CheckedChanged fires and the grid is redrawn even when that category was already
            ' shown.
            radBunruiHtu.Checked = False
            FncShowItiran()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7 to F11 do nothing here, and SubChangeMode keeps their buttons disabled.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub
    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Runs MDL_C10_001.KousinKinou on the worker thread and passes its return value on as the
    ''' result; the preset -255 remains if it throws.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim msgHdr As String = ""
        Dim ret As Integer = -255

        Try

            e.Result = -255

            ret = MDL_C10_001.KousinKinou(msgHdr)

            e.Result = ret

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgHdr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msgHdr <> "" Then
                MessageBox.Show(msgHdr, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim msg As String = ""
        Try
            ' Only a result of exactly -255 counts as failure. Any other value reloads the lists,
            ' resets the radio buttons and m_bunruiNm through InitControl, then checks
            ' radBunruiHtu. The grid is thus redrawn from the fresh data without the old grid
            ' being written back.
            If CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, msg)
            Else
                ' If the reload fails, the Finally still re-enables the form and shows msg.
                If GetUnyoInfo(msg) < 0 Then Exit Sub
                InitControl(msg)
                radBunruiHtu.Checked = True
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter on any category button is marked handled and moves focus to the grid.
    ''' </summary>
    Private Sub radBunruiHtu_KeyDown(sender As Object, e As KeyEventArgs) Handles radBunruiHtu.KeyDown, _
                                                                                radBunruiSir.KeyDown, _
                                                                                radBunruiSha.KeyDown, _
                                                                                radBunruiMit.KeyDown, _
                                                                                radBunruiJyu.KeyDown, _
                                                                                radBunruiUri.KeyDown, _
                                                                                radBunruiNyk.KeyDown, _
                                                                                radBunruiNsk.KeyDown, _
                                                                                radBunruiPrd.KeyDown

        Dim msg As String = ""

        Try
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.ActiveControl = spdMain
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Handles all nine category buttons but acts only on the one becoming checked. That button is
    ''' recoloured first. The grid is then written back into the previous category's list while
    ''' m_kinou still points at it. Last, m_bunruiNm switches and the grid is redrawn.
    ''' </summary>
    Private Sub radBunruiHtu_CheckedChanged(sender As Object, e As EventArgs) Handles radBunruiHtu.CheckedChanged, _
                                                                                          radBunruiSir.CheckedChanged, _
                                                                                          radBunruiSha.CheckedChanged, _
                                                                                          radBunruiMit.CheckedChanged, _
                                                                                          radBunruiJyu.CheckedChanged, _
                                                                                          radBunruiUri.CheckedChanged, _
                                                                                          radBunruiNyk.CheckedChanged, _
                                                                                          radBunruiNsk.CheckedChanged, _
                                                                                          radBunruiPrd.CheckedChanged

        Dim msgHdr As String = ""
        Dim int1 As Integer

        Try
            Dim rad As RadioButton = CType(sender, RadioButton)
            If rad.Checked Then

                For int1 = 0 To 8
                    If m_bnruiRad(int1) Is rad Then
                        m_bnruiRad(int1).BackColor = Me.m_colorSelected
                    Else
                        m_bnruiRad(int1).BackColor = gcolorButtonBack
                    End If
                Next
                ' An empty m_bunruiNm means no list has been shown yet, on the first selection or
                ' after InitControl, so there is nothing to save.
                If m_bunruiNm <> "" Then
                    SetCheckOnFromList()
                End If
                ' For example, radBunruiSir gives "Sir", which ShowKinou maps to m_KinouSir. The
                ' last three characters of each button name must match a ShowKinou case.
                m_bunruiNm = Strings.Right(rad.Name, 3)
                ShowKinou()
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgHdr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msgHdr <> "" Then
                MessageBox.Show(msgHdr, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies each row's check box, hidden rows included, into UNYO_VAL_New of the list entry named
    ''' by the row's ArrIdx cell: "1" when checked, "0" otherwise. Each entry is read, changed and
    ''' put back with RemoveAt and Insert at the same index, so the list keeps its order and count.
    ''' m_kinou must be the list the grid was filled from.
    ''' </summary>
    Private Sub SetCheckOnFromList()

        Dim int2 As Integer
        Dim info As MDL_C10_Main.typKinouInfo
        Dim int1 As Integer

        With spdMain.ActiveSheet
            For int2 = 0 To .RowCount - 1
                ' ArrIdx is used instead of int2 because ShowKinou sorted the rows after filling
                ' them.
                int1 = .Cells(int2, enmCol.ArrIdx).Value
                info = Me.m_kinou.Item(int1)
                If CBool(.Cells(int2, enmCol.UnyoVal).Value) Then
                    info.UNYO_VAL_New = "1"
                Else
                    info.UNYO_VAL_New = "0"
                End If
                m_kinou.RemoveAt(int1)
                m_kinou.Insert(int1, info)
            Next
        End With


    End Sub

    ''' <summary>
    ''' Fills the grid from the list chosen by m_bunruiNm, in this order: styles, values, date-based
    ''' locks, group locks, sort by Bikou1, hidden rows and row numbers. A name that matches no case
    ''' leaves m_kinou unchanged.
    ''' </summary>
    Private Sub ShowKinou()
        Dim msg As String = ""
        Dim int1 As Integer

        Try

            Select Case m_bunruiNm
                Case "Htu"
                    m_kinou = MDL_C10_Main.m_KinouHtu
                Case "Sir"
                    m_kinou = MDL_C10_Main.m_KinouSir
                Case "Sha"
                    m_kinou = MDL_C10_Main.m_KinouSha
                Case "Mit"
                    m_kinou = MDL_C10_Main.m_KinouMit
                Case "Jyu"
                    m_kinou = MDL_C10_Main.m_KinouJyu
                Case "Uri"
                    m_kinou = MDL_C10_Main.m_KinouUri
                Case "Nyk"
                    m_kinou = MDL_C10_Main.m_KinouNyukn
                Case "Nsk"
                    m_kinou = MDL_C10_Main.m_KinouNsk
                Case "Prd"
                    m_kinou = MDL_C10_Main.m_KinouPrd
            End Select

            With spdMain.ActiveSheet
                ' An empty list leaves zero rows and skips all formatting.
                .RowCount = m_kinou.Count
                If .RowCount <> 0 Then
                    '------------------------------------
                    'スタイル設定
                    '------------------------------------
                    .Cells(0, enmCol.UnyoVal, .RowCount - 1, enmCol.UnyoVal).StyleName = C_STYLENAME_DELCHK
                    ' Every column from KeyNm to the last gets the text style, hidden ones
                    ' included.
                    .Cells(0, enmCol.KeyNm, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    '------------------------------------
                    '列項目設定
                    '------------------------------------
                    For int1 = 0 To m_kinou.Count - 1
                        .Cells(int1, enmCol.UnyoVal).Text = Trim(m_kinou(int1).UNYO_VAL_New)
                        .Cells(int1, enmCol.KeyNm).Text = Trim(m_kinou.Item(int1).KEY_NM)
                        ' The list index is stored before sorting so that each row can still be
                        ' mapped back to its entry.
                        .Cells(int1, enmCol.ArrIdx).Text = Format(int1, "#0")
                        .Cells(int1, enmCol.HenkoOk).Value = m_kinou.Item(int1).HENKO_OK
                        .Cells(int1, enmCol.HyojiOk).Value = m_kinou.Item(int1).HYOJI_OK
                        .Cells(int1, enmCol.Bikou1).Text = Trim(m_kinou.Item(int1).BIKOU_1)
                        ' For example, a trimmed BIKOU_2 of "1,A" gives GrpOyako "1" and GrpNo
                        ' "A"; the second character is skipped.
                        .Cells(int1, enmCol.GrpOyako).Text = Strings.Left(Trim(m_kinou.Item(int1).BIKOU_2), 1)
                        .Cells(int1, enmCol.GrpNo).Text = Mid(Trim(m_kinou.Item(int1).BIKOU_2), 3)
                        .Cells(int1, enmCol.Bikou3).Text = Trim(m_kinou.Item(int1).BIKOU_3)
                        ' Both sides are yyyyMMdd strings of equal length, so the string
                        ' comparison follows calendar order. Once gunyKAISI_YMD has been reached
                        ' and HENKO_OK reads "False", the check box is made unselectable and
                        ' locked.
                        If gunyKAISI_YMD <= Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) And _
                           .Cells(int1, enmCol.HenkoOk).Text = "False" Then
                            SpdComm.SetCellState(spdMain.ActiveSheet, int1, enmCol.UnyoVal, SpdComm.genmCellState.UnEditable_Skip)
                            .Cells(int1, enmCol.UnyoVal).Locked = True
                        End If
                    Next
                    '----------------------------------------------
                    '   1チェックボックスでまとめる(何度もかける)
                    '----------------------------------------------
                    For int1 = 0 To m_kinou.Count - 1
                        SetGropKoCheck(int1)
                    Next

                    ' Key names are read-only in every row.
                    SpdComm.SetCellState(spdMain.ActiveSheet, 0, enmCol.KeyNm, .RowCount - 1, enmCol.KeyNm, SpdComm.genmCellState.UnEditable_Skip)

                    Dim sort(0) As FarPoint.Win.Spread.SortInfo
                    ' Ascending by Bikou1 across all rows and columns, so each ArrIdx value moves
                    ' with its row.
                    sort(0) = New FarPoint.Win.Spread.SortInfo(enmCol.Bikou1, True)
                    '***** ソート
                    .SortRange(0, 0, .RowCount, .ColumnCount, True, sort)
                    '----------------------------------------------
                    '   非表示設定
                    '----------------------------------------------
                    For int1 = 0 To .RowCount - 1
                        ' Rows whose HYOJI_OK reads "False" stay in the grid, and are still
                        ' written back by SetCheckOnFromList, but are not shown.
                        If .Cells(int1, enmCol.HyojiOk).Text = "False" Then
                            .Rows(int1).Visible = False
                        Else
                            .Rows(int1).Visible = True
                        End If
                    Next

                    '----------------------------------------------
                    '   行ヘッダーのNo再設定
                    '----------------------------------------------
                    Dim int2 As Integer = 0
                    ' Only visible rows are numbered, consecutively; for example, with row 1
                    ' hidden, rows 0, 2 and 3 show 1, 2 and 3.
                    For int1 = 0 To .Rows.Count - 1
                        If .Rows(int1).Visible = True Then
                            int2 += 1
                            .RowHeader.Cells(int1, 0).Text = int2
                        End If
                    Next

                End If
            End With

            spdMain.ActiveSheet.SetActiveCell(0, 0)  '先頭行、先頭列にアクティブセルを移動

            '****画面を表示したときに先頭で表示する
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            Me.ActiveControl = spdMain

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A click on a check box reapplies the group rule for that row, which has an effect only when
    ''' the row is a parent.
    ''' </summary>
    Private Sub spdMain_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMain.ButtonClicked
        SetGropKoCheck(e.Row)

    End Sub

    ''' <summary>
    ''' For a parent row (GrpOyako "1"), applies its check state to every other row with the same
    ''' GrpNo text. Rows with an empty GrpNo match each other, so a parent with an empty GrpNo
    ''' affects all of them.
    ''' </summary>
    Private Sub SetGropKoCheck(ByVal PI_Row As Integer)
        Dim msg As String = ""

        Try
            With spdMain.ActiveSheet
                If .Cells(PI_Row, enmCol.GrpOyako).Text = "1" Then
                    Dim no As String = .Cells(PI_Row, enmCol.GrpNo).Text
                    ' The parent's check state decides whether the group is cleared and locked or
                    ' unlocked.
                    Dim fg As Boolean = CBool(.Cells(PI_Row, enmCol.UnyoVal).Value)

                    For int1 As Integer = 0 To .Rows.Count - 1
                        If Not int1 = PI_Row _
                            And no = .Cells(int1, enmCol.GrpNo).Text Then
                            ' An unchecked parent clears and locks its group. A checked parent
                            ' only unlocks the group, except items fixed after the start date,
                            ' and leaves the values as they are.
                            If Not fg Then
                                SpdComm.SetCellState(spdMain.ActiveSheet, int1, enmCol.UnyoVal, SpdComm.genmCellState.UnEditable_Skip)
                                .Cells(int1, enmCol.UnyoVal).Value = "0"
                                .Cells(int1, enmCol.UnyoVal).Locked = True
                            ElseIf Not (gunyKAISI_YMD <= Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) _
                                    And .Cells(int1, enmCol.HenkoOk).Text = "False") Then
                                SpdComm.SetCellState(spdMain.ActiveSheet, int1, enmCol.UnyoVal, SpdComm.genmCellState.Editable_NoSkip)
                                .Cells(int1, enmCol.UnyoVal).Locked = False
                            End If
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "伝票機能設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Checks every unlocked row, hidden ones included, and applies the group rule after each one
    ''' so that a checked parent unlocks its group.
    ''' </summary>
    Private Sub btnAllCheck_Click(sender As Object, e As EventArgs) Handles btnAllCheck.Click
        With spdMain.ActiveSheet
            For int1 As Integer = 0 To .Rows.Count - 1
                If Not .Cells(int1, enmCol.UnyoVal).Locked Then
                    .Cells(int1, enmCol.UnyoVal).Text = "1"
                    SetGropKoCheck(int1)
                End If

            Next
        End With

    End Sub

    ''' <summary>
    ''' Clears every unlocked row, hidden ones included; clearing a parent also clears and locks its
    ''' group through SetGropKoCheck.
    ''' </summary>
    Private Sub btnAllClear_Click(sender As Object, e As EventArgs) Handles btnAllClear.Click
        With spdMain.ActiveSheet
            For int1 As Integer = 0 To .Rows.Count - 1
                If Not .Cells(int1, enmCol.UnyoVal).Locked Then
                    .Cells(int1, enmCol.UnyoVal).Text = "0"
                    SetGropKoCheck(int1)
                End If

            Next
        End With

    End Sub

End Class
