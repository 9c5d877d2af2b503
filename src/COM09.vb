''' <summary>
''' Positions WinForms forms on screen and moves keyboard focus through a form's tab order.
''' COM09_LocateForm puts a form at an edge or the middle of the first screen's working area.
''' LocateForm_CenterParent centres a form over another and then pulls it back inside the working
''' area of its display. SetFocusToNextControl walks the tab order until it finds a control that may
''' take focus. Each routine catches its own exceptions and reports them in a message box rather
''' than rethrowing.
''' </summary>
Public Module Com09
    Private Const C_MODULE_NAME As String = "MDL_COM09"

    ''' <summary>
    ''' 位置指定　左右
    ''' </summary>
    Public Enum Com09_PosH
        Center = 0 '中央
        Left = 1 '左
        Right = 2 '右
    End Enum
    ''' <summary>
    ''' 位置指定　上下
    ''' </summary>
    Public Enum Com09_PosV
        Center = 0 '中央
        Top = 1 '上
        Bottom = 2 '下
    End Enum


    ''' <summary>
    ''' 画面サイズを取得し、指定された位置に表示する。
    ''' </summary>
    ''' <param name="PI_Form">対象画面</param>
    ''' <param name="PI_PosH">Left = 1, Right = 2, 省略 = 0(画面中央)</param>
    ''' <param name="PI_PosV">Top = 1, Bottom = 2, 省略 = 0(画面中央)</param>
    Public Sub COM09_LocateForm(ByRef PI_Form As Form, PI_PosH As Com09_PosH, PI_PosV As Com09_PosV)
        Dim WW_Msg As String = ""

        Try
            ' Only the first entry of Screen.AllScreens is used. Only its working-area width and
            ' height enter the sums, not its offset, so Left 0 and Top 0 are the coordinate
            ' origin.
            Dim hScreen() As Screen = Screen.AllScreens
            Select Case PI_PosH
                Case Com09_PosH.Left
                    ' 左
                    PI_Form.Left = 0
                Case Com09_PosH.Right
                    ' 右
                    PI_Form.Left = hScreen(0).WorkingArea.Width - PI_Form.Width
                ' The division gives a Double that is rounded when stored in the Integer property.
                ' For a working width of 1920 and a form width of 800, Left becomes 560.
                Case Else
                    ' 中央
                    PI_Form.Left = (hScreen(0).WorkingArea.Width / 2) - (PI_Form.Width / 2)
            End Select

            Select Case PI_PosV
                Case Com09_PosV.Top
                    ' 上
                    PI_Form.Top = 0
                Case Com09_PosV.Bottom
                    ' 下
                    PI_Form.Top = hScreen(0).WorkingArea.Height - PI_Form.Height
                Case Else
                    ' 中央
                    PI_Form.Top = (hScreen(0).WorkingArea.Height / 2) - (PI_Form.Height / 2)
            End Select

        Catch ex As Exception
            ' The message names the declaring type and the method. Finally still shows it after
            ' the Return.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_Msg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name
            Return
        Finally
            If WW_Msg <> "" Then
                MessageBox.Show(WW_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 中央表示
    ''' </summary>
    Public Sub LocateForm_CenterParent(ByRef PI_Form As System.Windows.Forms.Form, ByVal PI_ParentForm As System.Windows.Forms.Form)
        Dim WW_Msg As String = ""

        Try
            'Multi-Monitor を考慮したディスプレイの作業領域を取得
            Dim r As Rectangle = Screen.GetWorkingArea(PI_Form)
            Dim Left As Integer
            Dim Top As Integer

            '親ウィンドウの中央に移動する座標を計算 
            Left = PI_ParentForm.Left + (PI_ParentForm.Width - PI_Form.Width) / 2
            Top = PI_ParentForm.Top + (PI_ParentForm.Height - PI_Form.Height) / 2

            'フォームがディスプレイの外に出る場合は、
            '補正する 
            If Left < r.Left OrElse r.Width < PI_Form.Width Then
                Left = r.Left
            ElseIf r.Right < Left + PI_Form.Width Then
                Left = r.Left + (r.Width - PI_Form.Width)
            End If
            ' The vertical clamp follows the same rules, using the area's top, height and bottom.
            If Top < r.Top OrElse r.Height < PI_Form.Height Then
                Top = r.Top
            ElseIf r.Bottom < Top + PI_Form.Height Then
                Top = r.Top + (r.Height - PI_Form.Height)
            End If


            With PI_Form
                .Left = Left
                .Top = Top
            End With

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_Msg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name
            Return
        Finally
            If WW_Msg <> "" Then
                MessageBox.Show(WW_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 次のコントロールにフォーカスを移動
    ''' </summary>
    ''' <param name="PI_Form">画面（コントロールを含む）</param>
    ''' <param name="PI_Ctl">フォーカスを移動する起点となるコントロール</param>
    ''' <param name="PI_Forward">移動方向 (True:Forward/False:Backward)</param>
    ''' <param name="PI_TabStopOnly">BooleanタブストップのみをVerifyするか</param>
    ''' <param name="PI_Wrap">ラップアラウンドするか</param>
    ''' <remarks>フォーカス移動を実施する</remarks>
    Public Sub SetFocusToNextControl(ByVal PI_Form As Form, ByVal PI_Ctl As Control, ByVal PI_Forward As Boolean, ByVal PI_TabStopOnly As Boolean, ByVal PI_Wrap As Boolean)
        Dim wCrtCtrl As Control = PI_Ctl '対象コントロール
        Dim wNxtCtrl As Control = Nothing 'フォーカス移動先
        Dim wGrpNxtCtrl As Control = Nothing 'フォーカス移動先(グループコントロール)
        Try
            ' When focus starts on a radio button, its parent is remembered. Candidates with that
            ' same parent are skipped, so focus leaves the whole group.
            Select Case TypeName(PI_Ctl)
                Case "RadioButton", "Ctl_ColorRadio"
                    wGrpNxtCtrl = PI_Ctl.Parent
            End Select

            ' Calling GetNextControl on the form itself restarts at the first control in tab
            ' order, or the last one when moving backward, which gives the wrap-around.
            wNxtCtrl = PI_Form.GetNextControl(wCrtCtrl, PI_Forward)
            If PI_Wrap AndAlso wNxtCtrl Is Nothing Then
                wNxtCtrl = PI_Form.GetNextControl(PI_Form, PI_Forward)
            End If
            ' The walk stops when no control is left or it has come back to the start. In either
            ' case focus does not move.
            Do Until wNxtCtrl Is Nothing OrElse wNxtCtrl.Equals(PI_Ctl)
                If wNxtCtrl.CanSelect AndAlso wNxtCtrl.CanFocus Then
                    ' With PI_TabStopOnly False, controls that have TabStop off can also receive
                    ' focus.
                    If Not PI_TabStopOnly OrElse wNxtCtrl.TabStop Then
                        If wGrpNxtCtrl Is Nothing _
                                OrElse wNxtCtrl.Parent Is Nothing _
                                OrElse Not wNxtCtrl.Parent.Equals(wGrpNxtCtrl) Then
                            Select Case TypeName(wNxtCtrl)
                                Case "RadioButton", "Ctl_ColorRadio"
                                    ' A radio button is chosen only if it is checked. Focus
                                    ' therefore lands on the checked button of a group, and a
                                    ' group with none checked is passed over. Either radio type
                                    ' name is cast to RadioButton here.
                                    If CType(wNxtCtrl, RadioButton).Checked = True Then
                                        wNxtCtrl.Select()
                                        wNxtCtrl.Focus()
                                        Exit Do
                                    End If
                                Case Else
                                    wNxtCtrl.Select()
                                    wNxtCtrl.Focus()
                                    Exit Do
                            End Select
                        End If
                    End If
                End If

                ' The search continues from the rejected control, so each step moves one place
                ' further in tab order.
                wCrtCtrl = wNxtCtrl
                wNxtCtrl = PI_Form.GetNextControl(wCrtCtrl, PI_Forward)
                If PI_Wrap AndAlso wNxtCtrl Is Nothing Then
                    wNxtCtrl = PI_Form.GetNextControl(PI_Form, PI_Forward)
                End If
            Loop
        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ' This dialog has no caption, unlike the other handlers in this module.
            MessageBox.Show(ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name)
        End Try
    End Sub
End Module
