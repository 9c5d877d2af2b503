Option Explicit On

Imports FarPoint.Win.Spread

''' <summary>
''' Spread 共通処理。フォーカス枠、キー操作、名前付きスタイル、セル状態（ロック色とカーソルのスキップ）を扱う。
''' </summary>
Public Module SpdComm
    ''' <summary>
    ''' Module name kept for messages. The helpers here build error text from the stack trace
    ''' instead.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_SpdComm"

    ''' <summary>
    ''' セル状態
    ''' </summary>
    Public Enum genmCellState
        Editable_NoSkip = 0     '編集可、カーソル移動で止まる
        UnEditable_Skip = 1     '編集不可、カーソル移動で飛ばす
    End Enum

    '-------------------------------------------------------------------------------
    ' 機能      : フォーカスインジケータ設定
    '
    ' 機能説明  : アクティブセルに枠線を表示する
    '
    ' 備考      : 枠線はSpreadが常に描画するため、再描画のみ行う
    '-------------------------------------------------------------------------------
    Public Sub SetFocusIndicator(ByVal PI_Spd As FpSpread)
        ' Only forces a repaint of the whole control. No border or indicator settings are changed.
        PI_Spd.Invalidate()
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : キー操作の変更
    '
    ' 機能説明  : Enter, Tab, → で次のセル、Shift+Enter, Shift+Tab, ← で前のセルへ移動する
    '             （行の終わりで次の行へ折り返し、非表示とスキップのセルは飛ばす）
    '-------------------------------------------------------------------------------
    Public Sub ChangeInputmap(ByVal PI_Spd As FpSpread)
        ' Sets Enter to move to the next cell. Tab, arrow keys, wrapping and skipping are left to
        ' Spread's own handling and to each cell's CanFocus.
        PI_Spd.EnterMovesNextCell = True
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : チェックボックスの名前付きスタイル追加
    '
    ' 戻り値    : 0=正常、-255=異常（PO_ErrMsgにメッセージ）
    ' 機能説明  : チェックボックス型、配置、ロックのスタイルをSpreadに登録する
    '-------------------------------------------------------------------------------
    Public Function AddNamedStyle_CheckBox(ByVal PI_Spd As FpSpread, _
                                           ByVal PI_StyleName As String, _
                                           ByRef PO_ErrMsg As String, _
                                           ByVal PI_Locked As Boolean, _
                                           ByVal PI_HAlign As CellHorizontalAlignment, _
                                           ByVal PI_VAlign As CellVerticalAlignment) As Integer
        ' A new CheckBoxCellType is created on every call, so each registered style gets its own
        ' cell-type instance.
        Return AddNamedStyle(PI_Spd, PI_StyleName, PO_ErrMsg, New FarPoint.Win.Spread.CellType.CheckBoxCellType, PI_Locked, PI_HAlign, PI_VAlign)
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : テキストの名前付きスタイル追加
    '
    ' 戻り値    : 0=正常、-255=異常（PO_ErrMsgにメッセージ）
    ' 機能説明  : テキスト型（最大桁数指定）、配置、ロックのスタイルをSpreadに登録する
    '-------------------------------------------------------------------------------
    Public Function AddNamedStyle_Text(ByVal PI_Spd As FpSpread, _
                                       ByVal PI_StyleName As String, _
                                       ByRef PO_ErrMsg As String, _
                                       ByVal PI_MaxLength As Integer, _
                                       ByVal PI_Locked As Boolean, _
                                       ByVal PI_HAlign As CellHorizontalAlignment, _
                                       ByVal PI_VAlign As CellVerticalAlignment) As Integer
        ' Arrow keys always go to the editor rather than moving between cells. Casing is kept as
        ' typed, any character is allowed, and input is capped at PI_MaxLength.
        Dim cellTypeText As New FarPoint.Win.Spread.CellType.TextCellType
        With cellTypeText
            .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.AllCases
            .CharacterCasing = CharacterCasing.Normal
            .CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.AllCharacters
            .MaxLength = PI_MaxLength
        End With
        Return AddNamedStyle(PI_Spd, PI_StyleName, PO_ErrMsg, cellTypeText, PI_Locked, PI_HAlign, PI_VAlign)
    End Function

    ' セル型・配置・ロックの名前付きスタイルをSpreadに登録する（0=正常、-255=異常）
    Private Function AddNamedStyle(ByVal PI_Spd As FpSpread, ByVal PI_StyleName As String, ByRef PO_ErrMsg As String, _
                                   ByVal PI_CellType As FarPoint.Win.Spread.CellType.BaseCellType, ByVal PI_Locked As Boolean, _
                                   ByVal PI_HAlign As CellHorizontalAlignment, ByVal PI_VAlign As CellVerticalAlignment) As Integer
        ' Starts at -255 so that any exception leaves the failure value to be returned. Only a
        ' completed Add changes it to 0.
        Dim intRet As Integer = -255

        Try
            ' The message is cleared first, so on success the caller receives an empty string
            ' rather than an earlier message.
            PO_ErrMsg = ""

            Dim styName As New NamedStyle(PI_StyleName)
            With styName
                .CellType = PI_CellType
                .HorizontalAlignment = PI_HAlign
                .VerticalAlignment = PI_VAlign
                .Locked = PI_Locked
            End With
            ' The style is registered under PI_StyleName, which cells can later refer to by name.
            PI_Spd.NamedStyles.Add(styName)

            intRet = 0
        Catch ex As Exception
            ' Frame 0 is AddNamedStyle itself, so the message names this private function, not the
            ' public wrapper that called it.
            Dim objStackTrace As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                  & objStackTrace.GetFrame(0).GetMethod.Name
        End Try
        Return intRet
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : セル状態の設定（1セル）
    '
    ' 機能説明  : 編集不可・スキップはロック色、編集可・非スキップは非ロック色で表示する
    '
    ' 備考      : セルのLockedは呼び出し側で設定する
    '-------------------------------------------------------------------------------
    Public Sub SetCellState(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                            ByVal PI_State As genmCellState)
        ' The single-cell form passes the same row and column as both ends of the range.
        SetCellState(PI_Sheet, PI_Row, PI_Col, PI_Row, PI_Col, PI_State)
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : セル状態の設定（範囲）
    '
    ' 機能説明  : 行1～行2、列1～列2の各セルに状態を設定する
    '-------------------------------------------------------------------------------
    Public Sub SetCellState(ByVal PI_Sheet As SheetView, ByVal PI_Row1 As Integer, ByVal PI_Col1 As Integer, _
                            ByVal PI_Row2 As Integer, ByVal PI_Col2 As Integer, ByVal PI_State As genmCellState)
        ' Only UnEditable_Skip counts as skipping. Any other value gives the unlocked colour and
        ' focus.
        Dim skip As Boolean = (PI_State = genmCellState.UnEditable_Skip)

        ' Both loops include their end points, so row 2..4 and column 1..1 set three cells. If an
        ' end is below its start, nothing happens.
        For intR As Integer = PI_Row1 To PI_Row2
            For intC As Integer = PI_Col1 To PI_Col2
                With PI_Sheet.Cells(intR, intC)
                    ' The colour comes from FK01 according to the state, and CanFocus off lets
                    ' cursor movement pass over the cell. Locked itself is not changed here.
                    .BackColor = If(skip, FK01.glngColorLock, FK01.glngColorUnLock)
                    .CanFocus = Not skip
                End With
            Next
        Next
    End Sub

End Module
