' Stand-in for the FarPoint Spread for WinForms library (vendor control). This is not the vendor's
' code: a plain WinForms control that draws the active sheet as a grid and handles the clicks and
' keys MiteRio relies on, with only the members MiteRio calls.

Namespace FarPoint.Win.Spread

    Public Class FpSpread
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event ButtonClicked As EventHandler(Of EditorNotifyEventArgs)
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.StandardClick Or
                     ControlStyles.StandardDoubleClick, True)
            Sheets = New SheetViewCollection(Me)
        End Sub

        Private Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Public ReadOnly Property Sheets As SheetViewCollection
        Public ReadOnly Property NamedStyles As New NamedStyleCollection

        ''' <summary>The first sheet (the stand-in shows one sheet).</summary>
        Public ReadOnly Property ActiveSheet As SheetView
            Get
                ' This stub always returns the first sheet, or Nothing when there is none, while
                ' Spread returns the sheet at ActiveSheetIndex.
                Return Sheets.List.FirstOrDefault()
            End Get
        End Property

        ''' <summary>Key map: True makes Enter/Tab/Right go to the next cell and Shift+Enter/Shift+Tab/Left to the
        ''' previous one (row by row). False: Enter and the arrows move in their direction, Tab to the next cell.</summary>
        Public Property EnterMovesNextCell As Boolean

        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property RetainSelectionBlock As Boolean
        Public Property SelectionBlockOptions As SelectionBlockOptions
        ''' <summary>
        ''' This stub stores the tab strip policy but never reads it and never draws a sheet tab
        ''' strip, unlike Spread, which shows one according to this policy.
        ''' </summary>
        Public Property TabStripPolicy As TabStripPolicy

        ''' <summary>
        ''' Empty body in this stub, so the active viewport never changes, unlike Spread, which
        ''' makes the given viewport the active one.
        ''' </summary>
        Public Sub SetActiveViewport(sheetIndex As Integer, rowViewport As Integer, columnViewport As Integer)
        End Sub
        ''' <summary>
        ''' Empty body in this stub, so nothing scrolls sideways and columns are always laid out
        ''' from the first one, unlike Spread, which scrolls the viewport so that the given column
        ''' is leftmost.
        ''' </summary>
        Public Sub SetViewportLeftColumn(sheetIndex As Integer, viewport As Integer, column As Integer)
        End Sub

        ''' <summary>Scrolls so that the active row shows: at the top, or as little as needed (Nearest).</summary>
        Public Sub ShowActiveCell(verticalPosition As VerticalPosition, horizontalPosition As HorizontalPosition)
            Dim sh = ActiveSheet
            If sh Is Nothing OrElse sh.ActiveRowIndex < 0 Then Return
            If verticalPosition = VerticalPosition.Top Then sh.TopRow = sh.ActiveRowIndex Else EnsureVisible(sh)
            Invalidate()
        End Sub

#Region "Layout"
        Private Shared Function HeaderHeight(sh As SheetView) As Integer
            Return If(sh.ColumnHeader.Visible, sh.ColumnHeader.Height, 0)
        End Function

        Private Shared Function RowHeaderWidth(sh As SheetView) As Integer
            Return CInt(sh.RowHeader.Columns.Default.Width)
        End Function

        ' Visible columns that fit: index, left, width.
        Private Function ColSpans(sh As SheetView) As List(Of (Index As Integer, Pos As Integer, Size As Integer))
            Dim l As New List(Of (Index As Integer, Pos As Integer, Size As Integer))
            Dim x = RowHeaderWidth(sh)
            For c = 0 To sh.ColumnCount - 1
                If x >= ClientSize.Width Then Exit For
                If Not sh.ColList(c).Visible Then Continue For
                Dim w = CInt(sh.ColList(c).Width)
                l.Add((c, x, w))
                x += w
            Next
            Return l
        End Function

        ' Visible rows from the scroll position that fit: index, top, height.
        Private Function RowSpans(sh As SheetView) As List(Of (Index As Integer, Pos As Integer, Size As Integer))
            Dim l As New List(Of (Index As Integer, Pos As Integer, Size As Integer))
            Dim y = HeaderHeight(sh)
            For r = Math.Max(0, sh.TopRow) To sh.RowCount - 1
                If y >= ClientSize.Height Then Exit For
                If Not sh.RowList(r).Visible Then Continue For
                Dim h = CInt(sh.RowList(r).Height)
                l.Add((r, y, h))
                y += h
            Next
            Return l
        End Function

        Private Function HitCell(pt As Point, ByRef row As Integer, ByRef column As Integer) As Boolean
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return False
            Dim rs = RowSpans(sh).Where(Function(s) pt.Y >= s.Pos AndAlso pt.Y < s.Pos + s.Size).ToList()
            Dim cs = ColSpans(sh).Where(Function(s) pt.X >= s.Pos AndAlso pt.X < s.Pos + s.Size).ToList()
            If rs.Count = 0 OrElse cs.Count = 0 Then Return False
            row = rs(0).Index
            column = cs(0).Index
            Return True
        End Function

        Private Sub EnsureVisible(sh As SheetView)
            Dim a = sh.ActiveRowIndex
            If a < 0 OrElse a >= sh.RowCount Then Return
            If a < sh.TopRow Then sh.TopRow = a
            Dim avail = ClientSize.Height - HeaderHeight(sh)
            Do While sh.TopRow < a AndAlso
                     Enumerable.Range(sh.TopRow, a - sh.TopRow + 1).Where(Function(r) sh.RowList(r).Visible).Sum(Function(r) CInt(sh.RowList(r).Height)) > avail
                sh.TopRow += 1
            Loop
        End Sub
#End Region

#Region "Paint"
        Private Shared Function Pick(c As Color, fallback As Color) As Color
            Return If(c.IsEmpty, fallback, c)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(BackColor)
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            Dim cols = ColSpans(sh), rows = RowSpans(sh)
            Dim hdrH = HeaderHeight(sh), rhW = RowHeaderWidth(sh)
            Dim center = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak

            ' corner and column header
            If hdrH > 0 Then
                Dim back = Pick(sh.ColumnHeader.DefaultStyle.BackColor, SystemColors.Control)
                Dim fore = Pick(sh.ColumnHeader.DefaultStyle.ForeColor, SystemColors.ControlText)
                Dim rc As New Rectangle(0, 0, rhW, hdrH)
                Using b As New SolidBrush(Pick(sh.SheetCornerStyle.BackColor, SystemColors.Control))
                    g.FillRectangle(b, rc)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, rc)
                For Each c In cols
                    rc = New Rectangle(c.Pos, 0, c.Size, hdrH)
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, rc)
                    End Using
                    Dim label = sh.ColList(c.Index).Label
                    TextRenderer.DrawText(g, If(label = "", CStr(c.Index + 1), label), Font, rc, fore, center)
                    g.DrawRectangle(SystemPens.ControlDark, rc)
                Next
            End If

            ' rows: header, cells
            Dim rowMode = sh.OperationMode <> OperationMode.Normal
            For Each r In rows
                Dim rc As New Rectangle(0, r.Pos, rhW, r.Size)
                Using b As New SolidBrush(Pick(sh.RowHeader.DefaultStyle.BackColor, SystemColors.Control))
                    g.FillRectangle(b, rc)
                End Using
                Dim hdr = sh.RowList(r.Index).HeaderCell.Text
                TextRenderer.DrawText(g, If(hdr = "", CStr(r.Index + 1), hdr), Font, rc,
                                      Pick(sh.RowHeader.DefaultStyle.ForeColor, SystemColors.ControlText), center)
                g.DrawRectangle(SystemPens.ControlDark, rc)
                For Each c In cols
                    rc = New Rectangle(c.Pos, r.Pos, c.Size, r.Size)
                    Dim cel As Cell = Nothing
                    sh.RowList(r.Index).CellMap.TryGetValue(c.Index, cel)
                    Dim back = Pick(sh.DefaultStyle.BackColor, SystemColors.Window)
                    Dim fore = Pick(sh.DefaultStyle.ForeColor, SystemColors.WindowText)
                    If cel IsNot Nothing Then back = Pick(cel.BackColor, back)
                    If rowMode AndAlso r.Index = sh.ActiveRowIndex Then back = SystemColors.Highlight : fore = SystemColors.HighlightText
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, rc)
                    End Using
                    If cel IsNot Nothing AndAlso cel.IsCheckBox Then
                        Dim box As New Rectangle(rc.X + (rc.Width - 13) \ 2, rc.Y + (rc.Height - 13) \ 2, 13, 13)
                        ControlPaint.DrawCheckBox(g, box, If(Cell.ToBool(cel.Value), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                    ElseIf cel IsNot Nothing AndAlso cel.Text <> "" Then
                        Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or
                                    If(cel.HAlign = CellHorizontalAlignment.Center, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left)
                        Dim tt = TryCast(cel.CellType, Global.FarPoint.Win.Spread.CellType.TextCellType)
                        If tt IsNot Nothing AndAlso tt.WordWrap Then flags = flags Or TextFormatFlags.WordBreak
                        TextRenderer.DrawText(g, cel.Text, Font, Rectangle.Inflate(rc, -2, 0), fore, flags)
                    End If
                    g.DrawRectangle(Pens.Silver, rc)
                Next
            Next

            ' focus frame on the active cell
            Dim ar = rows.Where(Function(s) s.Index = sh.ActiveRowIndex).ToList()
            Dim ac = cols.Where(Function(s) s.Index = sh.ActiveColumnIndex).ToList()
            If ar.Count > 0 AndAlso ac.Count > 0 Then
                Using p As New Pen(Color.Black, 2)
                    g.DrawRectangle(p, ac(0).Pos + 1, ar(0).Pos + 1, ac(0).Size - 2, ar(0).Size - 2)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub
#End Region

#Region "Mouse and keys"
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If CanFocus Then Focus()
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>A click makes the cell active (unless it is skipped) and toggles an unlocked check box.</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim r, c As Integer
            If e.Button <> MouseButtons.Left OrElse Not HitCell(e.Location, r, c) Then Return
            If ActiveSheet.CanStop(r, c) Then ActiveSheet.SetActiveCell(r, c)
            Toggle(r, c)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim r, c As Integer
            If e.Button = MouseButtons.Left AndAlso HitCell(e.Location, r, c) Then
                ' The event arguments carry no row or column in this stub, unlike Spread, whose
                ' CellClickEventArgs report the clicked row and column.
                RaiseEvent CellDoubleClick(Me, New CellClickEventArgs())
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            sh.TopRow = Math.Max(0, Math.Min(sh.RowCount - 1, sh.TopRow - Math.Sign(e.Delta) * 3))
            Invalidate()
        End Sub

        ' A check box cell changes unless the sheet is protected and the cell locked.
        Private Sub Toggle(row As Integer, column As Integer)
            Dim sh = ActiveSheet
            Dim cel = sh.GetCell(row, column)
            If Not cel.IsCheckBox OrElse (sh.Protect AndAlso cel.Locked) Then Return
            cel.Value = Not Cell.ToBool(cel.Value)
            ' Only the row is passed in this stub, unlike Spread, whose EditorNotifyEventArgs also
            ' give the column of the clicked cell.
            RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(row))
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Tab, Keys.Space
                    If (keyData And (Keys.Control Or Keys.Alt)) = Keys.None Then Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim sh = ActiveSheet
            If e.Handled OrElse sh Is Nothing OrElse e.Control OrElse e.Alt Then Return
            Dim dir = If(e.Shift, -1, 1)
            Select Case e.KeyCode
                Case Keys.Up : MoveBy(sh, -1, 0)
                Case Keys.Down : MoveBy(sh, 1, 0)
                Case Keys.Left : If EnterMovesNextCell Then MoveNext(sh, -1) Else MoveBy(sh, 0, -1)
                Case Keys.Right : If EnterMovesNextCell Then MoveNext(sh, 1) Else MoveBy(sh, 0, 1)
                Case Keys.Tab : MoveNext(sh, dir)
                Case Keys.Enter : If EnterMovesNextCell Then MoveNext(sh, dir) Else MoveBy(sh, dir, 0)
                Case Keys.Space : Toggle(sh.ActiveRowIndex, sh.ActiveColumnIndex)
                Case Else : Return
            End Select
            e.Handled = True
        End Sub

        ' Steps in one direction to the first cell the cursor may stop on; none: stays.
        Private Sub MoveBy(sh As SheetView, dr As Integer, dc As Integer)
            Dim r = sh.ActiveRowIndex + dr, c = sh.ActiveColumnIndex + dc
            Do While r >= 0 AndAlso r < sh.RowCount AndAlso c >= 0 AndAlso c < sh.ColumnCount
                If sh.CanStop(r, c) Then
                    SetActive(sh, r, c)
                    Return
                End If
                r += dr : c += dc
            Loop
        End Sub

        ' Next (1) or previous (-1) cell in reading order, wrapping to the next/previous row.
        Private Sub MoveNext(sh As SheetView, dir As Integer)
            If sh.ActiveRowIndex < 0 OrElse sh.ColumnCount = 0 Then Return
            Dim i = sh.ActiveRowIndex * sh.ColumnCount + sh.ActiveColumnIndex + dir
            Do While i >= 0 AndAlso i < sh.RowCount * sh.ColumnCount
                If sh.CanStop(i \ sh.ColumnCount, i Mod sh.ColumnCount) Then
                    SetActive(sh, i \ sh.ColumnCount, i Mod sh.ColumnCount)
                    Return
                End If
                i += dir
            Loop
        End Sub

        Private Sub SetActive(sh As SheetView, r As Integer, c As Integer)
            sh.SetActiveCell(r, c)
            EnsureVisible(sh)
            Invalidate()
        End Sub
#End Region
    End Class
End Namespace
