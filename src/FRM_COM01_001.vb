''' <summary>
''' 共通の基本画面。上部にタイトル（pnlTitle / lblFrmTitle）、中央に内容（pnl1）、
''' 下部に処理ボタン（pnlFoot / btnF1～btnF12）を持つ。
''' F1～F12 キーは使用可のボタンを押し、ボタンは SubF1Syori～SubF12Syori を呼ぶ（派生画面で上書きする）。
''' F12 は既定で画面を閉じる。
''' </summary>
Public Class FRM_COM01_001

    ''' <summary>処理ボタンの番号</summary>
    Public Enum SyoriBtnIdxCom
        ''' <summary>
        ''' Each value is also a position in the SyoriBtns array, so the enum and that array must
        ''' list the buttons in the same order.
        ''' </summary>
        F1 = 0
        F2
        F3
        F4
        F5
        F6
        F7
        F8
        F9
        F10
        F11
        F12
    End Enum

    ''' <summary>処理ボタンの状態</summary>
    Public Enum SyoriBtnState
        ''' <summary>
        ''' SyoriBtnChg enables a button only for CanUse, and any other value disables it.
        ''' </summary>
        CanUse = 0      '使用可
        OutOfUse        '使用不可
    End Enum

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' FK01_Initialize が決めた色とキャプションを使う（未設定なら既定のまま）
        If Not FK01.gcolorFormBack.IsEmpty Then Me.BackColor = FK01.gcolorFormBack
        If Not FK01.gcolorTitleBack.IsEmpty Then pnlTitle.BackColor = FK01.gcolorTitleBack
        If Not FK01.gcolorTitleFore.IsEmpty Then lblFrmTitle.ForeColor = FK01.gcolorTitleFore
        For Each btn As Button In SyoriBtns()
            ' Turning off UseVisualStyleBackColor lets the custom BackColor show, because with
            ' visual styles on the themed background would be drawn instead.
            If Not FK01.gcolorButtonBack.IsEmpty Then
                btn.BackColor = FK01.gcolorButtonBack
                btn.UseVisualStyleBackColor = False
            End If
            If Not FK01.gcolorButtonFore.IsEmpty Then btn.ForeColor = FK01.gcolorButtonFore
        Next
        If FK01.gstrFormCaption <> "" Then Me.Text = FK01.gstrFormCaption

    End Sub

    ''' <summary>処理ボタン（SyoriBtnIdxCom の順）</summary>
    Private Function SyoriBtns() As Button()
        ' A new array is built on each call. KeyDown's index arithmetic and btnF_Click's IndexOf
        ' both rely on this order.
        Return {btnF1, btnF2, btnF3, btnF4, btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11, btnF12}
    End Function

    ''' <summary>
    ''' 処理ボタンの使用可否を切り替える
    ''' </summary>
    ''' <param name="PI_Idx">ボタン</param>
    ''' <param name="PI_State">CanUse = 使用可、OutOfUse = 使用不可</param>
    Protected Sub SyoriBtnChg(ByVal PI_Idx As SyoriBtnIdxCom, ByVal PI_State As SyoriBtnState)
        ' An index outside 0–11, such as an integer cast to the enum, throws
        ' IndexOutOfRangeException here.
        SyoriBtns()(PI_Idx).Enabled = (PI_State = SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' 使用可否をウィンドウにも伝える。Mono は Application.Run で動く画面の Enabled の変更をウィンドウに伝えず、
    ''' Load 中に使用不可にした状態（C10 は読み込み中そうする）のままマウスとキーを受け付けなくなるため。
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        Dim xplat As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")     'Mono のみ
        ' The handle check avoids reading Handle before the window exists, since reading it would
        ' create the window early.
        If xplat IsNot Nothing AndAlso IsHandleCreated Then
            xplat.GetMethod("EnableWindow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Handle, Enabled})
        End If
    End Sub

    ''' <summary>
    ''' F1～F12 キーで、使用可のボタンを押す（修飾キー付きは対象外。Alt+F4 などはそのまま）
    ''' </summary>
    Private Sub FRM_COM01_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyData includes modifier bits, so Shift+F5 or Alt+F4 compares above F12 and falls
        ' through to normal handling. Only bare F1–F12 pass.
        If e.KeyData < Keys.F1 OrElse e.KeyData > Keys.F12 Then Exit Sub
        ' Example: F5 minus F1 gives index 4, which is btnF5.
        Dim btn As Button = SyoriBtns()(e.KeyData - Keys.F1)
        If btn.Enabled Then btn.PerformClick()
        ' The key is marked handled even when the button is disabled, so a disabled function key
        ' still stops there.
        e.Handled = True
    End Sub

    Private Sub btnF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnF1.Click, btnF2.Click, btnF3.Click, btnF4.Click,
        btnF5.Click, btnF6.Click, btnF7.Click, btnF8.Click, btnF9.Click, btnF10.Click, btnF11.Click, btnF12.Click
        ' A sender that is not one of the twelve buttons gives -1, which matches no case, so
        ' nothing runs.
        Select Case CType(Array.IndexOf(SyoriBtns(), sender), SyoriBtnIdxCom)
            Case SyoriBtnIdxCom.F1 : SubF1Syori()
            Case SyoriBtnIdxCom.F2 : SubF2Syori()
            Case SyoriBtnIdxCom.F3 : SubF3Syori()
            Case SyoriBtnIdxCom.F4 : SubF4Syori()
            Case SyoriBtnIdxCom.F5 : SubF5Syori()
            Case SyoriBtnIdxCom.F6 : SubF6Syori()
            Case SyoriBtnIdxCom.F7 : SubF7Syori()
            Case SyoriBtnIdxCom.F8 : SubF8Syori()
            Case SyoriBtnIdxCom.F9 : SubF9Syori()
            Case SyoriBtnIdxCom.F10 : SubF10Syori()
            Case SyoriBtnIdxCom.F11 : SubF11Syori()
            Case SyoriBtnIdxCom.F12 : SubF12Syori()
        End Select
    End Sub

    '各処理ボタンの処理（派生画面で上書きする）
    Protected Overridable Sub SubF1Syori()
    End Sub
    Protected Overridable Sub SubF2Syori()
    End Sub
    Protected Overridable Sub SubF3Syori()
    End Sub
    Protected Overridable Sub SubF4Syori()
    End Sub
    Protected Overridable Sub SubF5Syori()
    End Sub
    Protected Overridable Sub SubF6Syori()
    End Sub
    Protected Overridable Sub SubF7Syori()
    End Sub
    Protected Overridable Sub SubF8Syori()
    End Sub
    Protected Overridable Sub SubF9Syori()
    End Sub
    Protected Overridable Sub SubF10Syori()
    End Sub
    Protected Overridable Sub SubF11Syori()
    End Sub
    ''' <summary>終了：画面を閉じる</summary>
    Protected Overridable Sub SubF12Syori()
        ' A derived screen that overrides this without calling MyBase no longer closes on F12.
        Me.Close()
    End Sub

End Class
