' This code sets up a FarPoint Spread grid that lists master records for lookup, and runs the
' keyboard handling and search launch around it. SetSpdDefine prepares the grid once. One of the
' SetCol routines then sets the column count, labels and widths for the current master, and
' reapplies the shared text style to any rows already in the sheet. Searches go through
' btnSearch_Click, which checks the product-mode checkboxes, disables the form, puts the mode, SQL
' and row limit into the shared FK02 fields, clears old results and starts bgWorker. F4 clears the
' filters first and searches with no row limit.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数定義"

    ''' <summary>
    ''' Caption for the message box in SetSpdDefine; btnSearch_Click uses C_MODULE_NAME as its
    ''' caption instead.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"     'MSGBOX用タイトル
    Private Const C_MODULE_NAME As String = "FRM_FK02_001"          'モジュール名

#End Region

    ''' <summary>
    ''' スプレッドを標準指定
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Function SetSpdDefine() As Integer
        ' The result starts at -255, so an early GoTo or an exception both report failure. Only
        ' reaching the end of the Try sets 0.
        SetSpdDefine = -255                                         '正常終了なら０を返す
        Dim ErrMsg As String = ""
        Try
            ' If AddNamedStyle_Text returns nonzero, GoTo STP_END leaves the Try. Finally still
            ' runs and shows ErrMsg if it is not empty. The sheet is left at 0 rows, so later
            ' SetCol calls have no rows to style until data arrives.
            With spdMain
                'シートタブを常に表示
                .TabStripPolicy = TabStripPolicy.Always
                'フォーカスインジケータ設定
                SpdComm.SetFocusIndicator(spdMain)
                'セルのフォーカス移動Enter, Tab, → ShiftEnter, ShiftTab, ←
                SpdComm.ChangeInputmap(spdMain)
                'ブロック選択は行単位
                .SelectionBlockOptions = SelectionBlockOptions.Rows
                '列名の参照方法
                .ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1
                'NamedStyle設定
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then GoTo STP_END
                '初期行数設定
                .ActiveSheet.RowCount = 0
            End With
            SetSpdDefine = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names SetSpdDefine and
            ' its declaring class under the exception text.
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stMethod.GetMethod().ReflectedType.ToString() & vbNewLine & _
                        stMethod.GetMethod().Name
        Finally
            ' The same Finally covers both failure paths. On success ErrMsg stays empty and no box
            ' appears.
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
' The jump target sits after the assignment of 0, so a style failure keeps the -255 result.
STP_END:
    End Function

    ''' <summary>
    ''' スプレッド列の見出し設定（得意先マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColToksk()
        ' Four text columns: code, kana, and two names. The style is applied only when rows exist,
        ' because with RowCount 0 the range end would be row -1. For example, with 10 rows the
        ' styled block runs from (0,0) to (9,3).
        With spdMain.ActiveSheet
            .ColumnCount = 4
            .Columns(0, 3).Visible = True
            If .ColumnCount > 4 Then
                .Columns(4, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "得意先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "カナ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(2)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（請求先マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColSeqsk()
        ' Same four-column layout as the customer master; only the code column heading differs.
        With spdMain.ActiveSheet
            .ColumnCount = 4
            .Columns(0, 3).Visible = True
            If .ColumnCount > 4 Then
                .Columns(4, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "請求先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "カナ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(2)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（仕入先マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColSirsk()
        ' Same four-column layout again, with the supplier code heading.
        With spdMain.ActiveSheet
            .ColumnCount = 4
            .Columns(0, 3).Visible = True
            If .ColumnCount > 4 Then
                .Columns(4, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "仕入先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "カナ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(2)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（支払先マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColSihsk()
        ' Same four-column layout, with the payee code heading.
        With spdMain.ActiveSheet
            .ColumnCount = 4
            .Columns(0, 3).Visible = True
            If .ColumnCount > 4 Then
                .Columns(4, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "支払先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "カナ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(2)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（納入先マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColNounyu()
        ' Five columns: the delivery code and two names first, then the related customer code and
        ' its short name. The short name uses C_RM_WIDTH rather than the full name width.
        With spdMain.ActiveSheet
            .ColumnCount = 5
            .Columns(0, 2).Visible = True
            If .ColumnCount > 5 Then
                .Columns(5, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "納入先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(2)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = "得意先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(4)
                .Label = "得意先略名"
                .Width = C_RM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（直送先マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColChokuso()
        ' Same five-column shape as the delivery master, with direct-ship columns followed by the
        ' linked supplier code and short name.
        With spdMain.ActiveSheet
            .ColumnCount = 5
            .Columns(0, 2).Visible = True
            If .ColumnCount > 5 Then
                .Columns(5, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "直送先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(2)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = "仕入先ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(4)
                .Label = "仕入先略名"
                .Width = C_RM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（運送会社マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColUnsou()
        ' Two columns only: carrier code and name.
        With spdMain.ActiveSheet
            .ColumnCount = 2
            .Columns(0, 1).Visible = True
            If .ColumnCount > 2 Then
                .Columns(2, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "運送会社ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "名称"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（送付元マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColSoufu()
        ' Three columns: sender code and two names.
        With spdMain.ActiveSheet
            .ColumnCount = 3
            .Columns(0, 2).Visible = True
            If .ColumnCount > 3 Then
                .Columns(3, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "送付元ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "名称１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(2)
                .Label = "名称２"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（商品マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColHin()
        ' The fourth heading comes from the global gstrKIKAKU_TITLE, so its text is set elsewhere
        ' at run time rather than fixed here.
        With spdMain.ActiveSheet
            .ColumnCount = 4
            .Columns(0, 3).Visible = True
            If .ColumnCount > 4 Then
                .Columns(4, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "商品ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "カナ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(2)
                .Label = "品名"
                .Width = C_NM_WIDTH
            End With
            With .Columns(3)
                .Label = gstrKIKAKU_TITLE
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（摘要マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColTekiyou()
        ' Three columns: description code and two description names.
        With spdMain.ActiveSheet
            .ColumnCount = 3
            .Columns(0, 2).Visible = True
            If .ColumnCount > 3 Then
                .Columns(3, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "摘要ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "摘要名１"
                .Width = C_NM_WIDTH
            End With
            With .Columns(2)
                .Label = "摘要名２"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（口座マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColKoza()
        ' The code column uses C_CD4_WIDTH and the account type column uses C_OTHER_WIDTH; the
        ' other SetCol routines use neither constant.
        With spdMain.ActiveSheet
            .ColumnCount = 4
            .Columns(0, 3).Visible = True
            If .ColumnCount > 4 Then
                .Columns(4, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "口座ｺｰﾄﾞ"
                .Width = C_CD4_WIDTH
            End With
            With .Columns(1)
                .Label = "取引口座"
                .Width = C_NM_WIDTH
            End With
            With .Columns(2)
                .Label = "口座種別"
                .Width = C_OTHER_WIDTH
            End With
            With .Columns(3)
                .Label = "カナ名義"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub

    ''' <summary>
    ''' スプレッド列の見出し設定（部署マスタ）
    ''' </summary>
    ''' <remarks>既定値、初期値の通常設定</remarks>
    Private Sub SetColBusyo()
        ' Two columns: department code and name.
        With spdMain.ActiveSheet
            .ColumnCount = 2
            .Columns(0, 1).Visible = True
            If .ColumnCount > 2 Then
                .Columns(2, .ColumnCount - 1).Visible = False
            End If
            With .Columns(0)
                .Label = "部署ｺｰﾄﾞ"
                .Width = C_CD14_WIDTH
            End With
            With .Columns(1)
                .Label = "部署名"
                .Width = C_NM_WIDTH
            End With
            '配置・書式設定
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
        End With
    End Sub
    ''' <summary>
    ''' Each branch calls a button handler directly with Nothing for sender and e, so those handlers
    ''' must not depend on either argument. F1 searches with the row cap, F4 clears filters and
    ''' searches uncapped, and Escape cancels.
    ''' </summary>
    Private Sub FRM_FK02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case (e.KeyCode)
            Case Keys.F1
                ' True means the configured top-N limit applies, matching a normal click of the
                ' search button.
                Call btnSearch_Click(Nothing, Nothing, True)
                e.Handled = True
            Case Keys.F4
                Call btnSearchF4_Click(Nothing, Nothing)
                e.Handled = True
            Case Keys.Escape
                Call btnCancel_Click(Nothing, Nothing)
                e.Handled = True
            Case Keys.Enter
                ' Enter follows a fixed focus path through the search controls rather than the tab
                ' order. Unlisted controls fall to SelectNextControl.
                Select Case ActiveControl.Name
                    Case "radHinTaisyoAll", "radHinTaisyoKousei", "radHinTaisyoIppan", "radHinTaisyoSet"
                        e.Handled = True
                        ' Focus moves to whichever extraction radio button is checked. If neither
                        ' of the first two is checked, it falls to radBassuiNm.
                        If radBassuiCd.Checked Then
                            ActiveControl = radBassuiCd
                        ElseIf radBassuiKm.Checked Then
                            ActiveControl = radBassuiKm
                        Else
                            ActiveControl = radBassuiNm
                        End If
                    Case "cboJigyou"
                        e.Handled = True
                        ' From the division combo, focus goes to the code box only when it is both
                        ' shown and enabled. Otherwise it goes to the product target panel's first
                        ' checkbox, or to the code radio.
                        If txtBassui1_Cd.Visible And txtBassui1_Cd.Enabled Then
                            ActiveControl = txtBassui1_Cd
                        ElseIf pnlHinTaisyo.Visible Then
                            ActiveControl = chkKousei_Nasi
                        Else
                            ActiveControl = radBassuiCd
                        End If
                    Case "txtBassui1_Cd"
                        e.Handled = True
                        ' When the product panel is visible, its checkboxes come next. Otherwise
                        ' focus returns to the checked extraction radio.
                        If pnlHinTaisyo.Visible Then
                            ActiveControl = chkKousei_Nasi
                        ElseIf radBassuiCd.Checked Then
                            ActiveControl = radBassuiCd
                        ElseIf radBassuiKm.Checked Then
                            ActiveControl = radBassuiKm
                        Else
                            ActiveControl = radBassuiNm
                        End If
                    Case "spdMain"
                        ' With no active row (index -1), the key is left unhandled, so the grid's
                        ' own Enter mapping applies. With a row selected, Enter confirms it
                        ' through btnOk_Click.
                        If spdMain.ActiveSheet.ActiveRowIndex < 0 Then
                        Else
                            Call btnOk_Click(Nothing, Nothing)
                            e.Handled = True
                        End If
                    Case Else
                        ' Moves forward to the next tab-stop control, including nested ones, and
                        ' wraps from the last to the first.
                        SelectNextControl(ActiveControl, True, True, True, True)
                        e.Handled = True
                End Select
            Case Else
                '処理無し
        End Select
    End Sub


    ''' <summary>
    ''' F2 sends focus to the fuzzy search box txtAimai. Returning True marks the key as handled,
    ''' and every other key goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case Keys.F2
                '曖昧検索へ
                Me.ActiveControl = txtAimai
                Return (True)
            Case Else
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function


    ''' <summary>
    ''' Resets the division combo to its first item and clears the extraction code, its label, and
    ''' all six category code boxes and name labels. Then it searches with False, so
    ''' FK02.gstrFK02_Top is 0 and no row cap applies. If cboJigyou has no items, setting index 0
    ''' throws here and the search is never reached.
    ''' </summary>
    Private Sub btnSearchF4_Click(sender As Object, e As EventArgs) Handles btnSearchF4.Click
        cboJigyou.SelectedIndex = 0
        txtBassui1_Cd.Text = ""
        lblBassui1_Rm.Text = ""
        txtHinBnrCd1.Text = ""
        txtHinBnrCd2.Text = ""
        txtHinBnrCd3.Text = ""
        txtHinBnrCd4.Text = ""
        txtHinBnrCd5.Text = ""
        txtHinBnrCd6.Text = ""
        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        lblHinBnrNm3.Text = ""
        lblHinBnrNm4.Text = ""
        lblHinBnrNm5.Text = ""
        lblHinBnrNm6.Text = ""
        btnSearch_Click(Nothing, Nothing, False)
    End Sub

    ''' <summary>
    ''' The optional third argument lets the same handler serve button clicks (default True, capped)
    ''' and the F4 path (False, uncapped).
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs, Optional PI_SesrchTop As Boolean = True) Handles btnSearch.Click
        Dim ErrMsg As String = ""
        Try
            ' Ignores the request while a previous search is still running. Exit Sub still passes
            ' through Finally, but ErrMsg is empty, so nothing is shown.
            If bgWorker.IsBusy Then Exit Sub
            ' In product mode, at least one composition checkbox and at least one overhead
            ' checkbox must be ticked. Otherwise the message is set and the method exits before
            ' the form is disabled.
            If m_iniFK02Mode = FK02.FK02Mode.Hin Then
                If Not chkKousei_Nasi.Checked And Not chkKousei_Kansei.Checked And Not chkKousei_Set.Checked Then
                    ErrMsg = "対象は１つ以上チェックをつけてください"
                    Exit Sub
                End If
                If Not chkSyokeihiOff.Checked And Not chkSyokeihiOn.Checked Then
                    ErrMsg = "諸経費には１つ以上チェックをつけてください"
                    Exit Sub
                End If
            End If
            ' The form is disabled and the wait cursor and animation start before the worker. On
            ' success none of this is undone in this method.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            ' The shared FK02 fields carry the mode, SQL and row limit, so they must be set before
            ' RunWorkerAsync.
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql
            If PI_SesrchTop Then
                ' A configured limit of 0 means no cap and blanks the label. A limit of 1500 shows
                ' 上位1,500件まで表示, because the #,##0 format adds a thousands separator.
                FK02.gstrFK02_Top = FK01.gunyMST_SEARCH_TOP
                If FK02.gstrFK02_Top = 0 Then
                    lblSrsrchTop.Text = ""
                Else
                    lblSrsrchTop.Text = "上位" & FK01.gunyMST_SEARCH_TOP.ToString("#,##0") & "件まで表示"
                End If
            Else
                ' The uncapped search from F4 always clears the cap label.
                FK02.gstrFK02_Top = 0
                lblSrsrchTop.Text = ""
            End If
            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin Then
                ' In product mode, with the narrowing checkbox both visible and checked, the m_ds
                ' tables are kept and only the grid rows are cleared. Every other case clears
                ' both.
                If chkSiborikomi.Visible And chkSiborikomi.Checked Then
                    spdMain.ActiveSheet.RowCount = 0
                Else
                    m_ds.Tables.Clear()
                    spdMain.ActiveSheet.RowCount = 0
                End If
            Else
                m_ds.Tables.Clear()
                spdMain.ActiveSheet.RowCount = 0
            End If
            ' Full-width spaces become half-width and the ends are trimmed before the worker
            ' starts, so the worker sees normalized text. For example, a leading and trailing
            ' full-width space around abc leaves abc.
            txtAimai.Text = Trim(Replace(txtAimai.Text, "　", " "))
            ' RunWorkerAsync throws if the worker is busy; the IsBusy check at the top prevents
            ' that case.
            bgWorker.RunWorkerAsync()
        Catch ex As Exception
            Dim stMethod As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stMethod.GetMethod().ReflectedType.ToString() & vbNewLine & _
                        stMethod.GetMethod().Name
            ' When something fails before the worker starts, the form, cursor and animation are
            ' restored here, since nothing else would restore them.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            ' The message box uses C_MODULE_NAME as its caption, unlike SetSpdDefine, which uses
            ' C_MSGBOX_TITLE.
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


End Class
