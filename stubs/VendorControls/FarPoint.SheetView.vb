' Stand-in for the FarPoint Spread for WinForms library (vendor control). This is not the vendor's
' code: the sheet model (cells, rows, columns, headers, sort, data binding) holds only the members
' MiteRio calls, written from the callers.
Imports FarPoint.Win.Spread.CellType

Namespace FarPoint.Win.Spread

    ''' <summary>A sheet: rows (each holding its cells and row header cell) and columns.</summary>
    Public Class SheetView
        Implements System.ComponentModel.ISupportInitialize

        Friend Owner As FpSpread
        Friend ReadOnly RowList As New List(Of Row)
        Friend ReadOnly ColList As New List(Of Column)
        Friend TopRow As Integer                        ' first row drawn (vertical scroll)
        Private m_activeRow As Integer = -1
        Private m_activeCol As Integer = -1
        Private m_data As Object
        Private ReadOnly m_bind As New Dictionary(Of Integer, String)

        Public Sub New()
            Rows = New Rows(RowList, Me)
            Columns = New Columns(ColList, Me, 60)
            Cells = New Cells(Function(r, c) GetCell(r, c), Me)
        End Sub

        Private Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Changed()
        End Sub

        Public ReadOnly Property Rows As Rows
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property ColumnHeader As New ColumnHeader(Me)
        Public ReadOnly Property RowHeader As New RowHeader(Me)
        Public ReadOnly Property ColumnFooter As New ColumnFooter
        Public ReadOnly Property FilterBar As New FilterBar
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public ReadOnly Property SheetCornerStyle As New StyleInfo
        Public ReadOnly Property ColumnFooterSheetCornerStyle As New StyleInfo
        Public ReadOnly Property FilterBarHeaderStyle As New StyleInfo
        Public ReadOnly Property Models As New Model.SheetModels
        Public Property ActiveSkin As SheetSkin
        Public Property FrozenColumnCount As Integer
        Public Property OperationMode As OperationMode
        Public Property Protect As Boolean
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public Property SheetName As String
        Public Property VisualStyles As FarPoint.Win.VisualStyles

        Public Property RowCount As Integer
            Get
                Return RowList.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value < RowList.Count Then RowList.RemoveRange(value, RowList.Count - value)
                Do While RowList.Count < value
                    RowList.Add(New Row(Rows))
                Loop
                ClampActive()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return ColList.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value < ColList.Count Then
                    ColList.RemoveRange(value, ColList.Count - value)
                    For Each r In RowList
                        For Each k In r.CellMap.Keys.Where(Function(c) c >= value).ToList()
                            r.CellMap.Remove(k)
                        Next
                    Next
                End If
                Do While ColList.Count < value
                    ColList.Add(New Column(Columns))
                Loop
                ClampActive()
            End Set
        End Property

        ''' <summary>Back to an empty sheet (the designers call it first).</summary>
        Public Sub Reset()
            ' Only rows, columns, bindings and the data source are dropped; FrozenColumnCount,
            ' Protect, OperationMode, the styles and the other settings keep their values, whereas
            ' FarPoint Spread's Reset returns the sheet to its default settings.
            RowCount = 0
            ColumnCount = 0
            m_bind.Clear()
            m_data = Nothing
        End Sub

        Public Property ActiveRowIndex As Integer
            Get
                Return m_activeRow
            End Get
            Set(value As Integer)
                m_activeRow = value
                Changed()
            End Set
        End Property

        Friend Property ActiveColumnIndex As Integer
            Get
                Return m_activeCol
            End Get
            Set(value As Integer)
                m_activeCol = value
                Changed()
            End Set
        End Property

        Public Sub SetActiveCell(row As Integer, column As Integer)
            m_activeRow = row
            m_activeCol = column
            Changed()
        End Sub

        ' No rows (or columns) leaves no active cell; new rows after none make the first one active.
        Private Sub ClampActive()
            m_activeRow = If(RowCount = 0, -1, Math.Min(Math.Max(m_activeRow, 0), RowCount - 1))
            m_activeCol = If(ColumnCount = 0, -1, Math.Min(Math.Max(m_activeCol, 0), ColumnCount - 1))
            TopRow = Math.Max(0, Math.Min(TopRow, RowCount - 1))
            Changed()
        End Sub

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ''' <summary>The stored cell, or a detached one outside the sheet.</summary>
        Friend Function GetCell(row As Integer, column As Integer) As Cell
            If row < 0 OrElse row >= RowCount OrElse column < 0 OrElse column >= ColumnCount Then Return New Cell(Me)
            Dim map = RowList(row).CellMap
            Dim c As Cell = Nothing
            If Not map.TryGetValue(column, c) Then
                c = New Cell(Me)
                map(column) = c
            End If
            Return c
        End Function

        ''' <summary>The cursor may stop on the cell: row and column shown and the cell not marked to skip.</summary>
        Friend Function CanStop(row As Integer, column As Integer) As Boolean
            If row < 0 OrElse row >= RowCount OrElse column < 0 OrElse column >= ColumnCount Then Return False
            Dim c As Cell = Nothing
            RowList(row).CellMap.TryGetValue(column, c)
            Return RowList(row).Visible AndAlso ColList(column).Visible AndAlso (c Is Nothing OrElse c.CanFocus)
        End Function

        ''' <summary>Sorts whole rows of the range (cells, visibility, height, row header) by the keys' cell text.</summary>
        Public Sub SortRange(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer,
                             byRows As Boolean, sortInfo As SortInfo())
            rowCount = Math.Min(rowCount, RowList.Count - row)
            If sortInfo Is Nothing OrElse sortInfo.Length = 0 OrElse rowCount < 2 Then Return
            Dim part = RowList.GetRange(row, rowCount)
            Dim sorted As IOrderedEnumerable(Of Row) = Nothing
            For Each k In sortInfo
                Dim col As Integer = k.Index
                Dim key As Func(Of Row, String) = Function(r) If(r.CellMap.ContainsKey(col), r.CellMap(col).Text, "")
                If sorted Is Nothing Then
                    sorted = If(k.Ascending, part.OrderBy(key, StringComparer.Ordinal), part.OrderByDescending(key, StringComparer.Ordinal))
                Else
                    sorted = If(k.Ascending, sorted.ThenBy(key, StringComparer.Ordinal), sorted.ThenByDescending(key, StringComparer.Ordinal))
                End If
            Next
            Dim result = sorted.ToList()
            For i = 0 To rowCount - 1
                RowList(row + i) = result(i)
            Next
            Changed()
        End Sub

        ''' <summary>A DataTable; its rows fill the sheet (see BindDataColumn).</summary>
        Public Property DataSource As Object
            Get
                Return m_data
            End Get
            Set(value As Object)
                m_data = value
                Rebind()
            End Set
        End Property

        ''' <summary>Shows the table column of that name (any case) in the sheet column.</summary>
        Public Sub BindDataColumn(column As Integer, dataField As String)
            m_bind(column) = dataField
            Rebind()
        End Sub

        ' Sheet column c shows its bound field, else the table column at the same position.
        Private Sub Rebind()
            Dim t = TryCast(m_data, DataTable)
            ' A DataSet, DataView or list leaves the sheet unchanged here, while FarPoint Spread
            ' binds those sources too.
            If t Is Nothing Then Return
            Dim n As Integer = t.Columns.Count
            If m_bind.Count > 0 Then n = Math.Max(n, m_bind.Keys.Max() + 1)
            RowCount = 0
            ColumnCount = n
            RowCount = t.Rows.Count
            For c = 0 To n - 1
                Dim dc As DataColumn = Nothing
                If m_bind.ContainsKey(c) Then
                    dc = If(t.Columns.Contains(m_bind(c)), t.Columns(m_bind(c)), Nothing)
                ElseIf c < t.Columns.Count Then
                    dc = t.Columns(c)
                End If
                If dc Is Nothing Then Continue For
                For r = 0 To t.Rows.Count - 1
                    Dim v = t.Rows(r)(dc)
                    ' Values are copied once, so later changes to the table and edits in the cells
                    ' are not passed between them, and no column header labels are set; FarPoint
                    ' Spread's binding is live and by default takes headings from the field names.
                    GetCell(r, c).Value = If(IsDBNull(v), Nothing, v)
                Next
            Next
        End Sub
    End Class

    ''' <summary>Cell access: Cells(r, c), Cells.Get(r, c) and the range Cells(r1, c1, r2, c2).</summary>
    Public Class Cells
        Private ReadOnly m_get As Func(Of Integer, Integer, Cell)
        Private ReadOnly m_sheet As SheetView

        Friend Sub New(getter As Func(Of Integer, Integer, Cell), sheet As SheetView)
            m_get = getter
            m_sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return m_get(row, column)
            End Get
        End Property

        ''' <summary>A range: its StyleName and Locked setters apply to every cell in it.</summary>
        Default Public ReadOnly Property Item(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Dim span As New List(Of Cell)
                For r = row To row2
                    For c = column To column2
                        span.Add(m_get(r, c))
                    Next
                Next
                ' Only StyleName and Locked forward to the span; Value, BackColor, CellType and
                ' the rest set on this object stay on a detached cell, whereas a FarPoint Spread
                ' range applies any property to every cell in it.
                Return New Cell(m_sheet) With {.Span = span}
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Return m_get(row, column)
        End Function
    End Class

    Public Class Cell
        Private ReadOnly m_sheet As SheetView
        Private m_value As Object
        Private m_type As BaseCellType
        Private m_locked As Boolean?
        Private m_styleName As String
        Private m_back As Color = Color.Empty
        Private m_canFocus As Boolean = True
        Friend Span As List(Of Cell)
        Friend HAlign As CellHorizontalAlignment
        Friend VAlign As CellVerticalAlignment

        Friend Sub New(sheet As SheetView)
            m_sheet = sheet
        End Sub

        Friend ReadOnly Property IsCheckBox As Boolean
            Get
                Return TypeOf m_type Is CheckBoxCellType
            End Get
        End Property

        Public Property CellType As BaseCellType
            Get
                Return m_type
            End Get
            Set(value As BaseCellType)
                m_type = value
                If IsCheckBox AndAlso m_value IsNot Nothing Then m_value = ToBool(m_value)
                Changed()
            End Set
        End Property

        ''' <summary>Check box cells hold a Boolean; "1"/"0", "True"/"False" and numbers are taken.</summary>
        Public Property Value As Object
            Get
                Return m_value
            End Get
            Set(value As Object)
                m_value = If(IsCheckBox AndAlso value IsNot Nothing, ToBool(value), value)
                Changed()
            End Set
        End Property

        Public Property Text As String
            Get
                ' This is the raw value converted with Convert.ToString, not the text that
                ' FarPoint Spread formats through the cell type.
                Return Convert.ToString(m_value)
            End Get
            Set(value As String)
                ' The string is stored as is, except that a check box cell turns it into a
                ' Boolean; FarPoint Spread parses text through the cell type, so a number cell
                ' would hold a number.
                Me.Value = value
            End Set
        End Property

        ''' <summary>Without an own setting the sheet's DefaultStyle.Locked applies.</summary>
        Public Property Locked As Boolean
            Get
                Return If(m_locked, m_sheet.DefaultStyle.Locked)
            End Get
            Set(value As Boolean)
                If Span IsNot Nothing Then
                    Span.ForEach(Sub(c) c.Locked = value)
                Else
                    m_locked = value
                    Changed()
                End If
            End Set
        End Property

        ''' <summary>Applies the named style: its cell type, alignment and Locked are copied onto the cell.</summary>
        Public Property StyleName As String
            Get
                Return m_styleName
            End Get
            Set(value As String)
                If Span IsNot Nothing Then
                    Span.ForEach(Sub(c) c.StyleName = value)
                    Return
                End If
                m_styleName = value
                ' The style is looked up once, at assignment, and only when the sheet already has
                ' an Owner; later changes to that NamedStyle never reach the cell, whereas
                ' FarPoint Spread keeps the cell linked to the named style.
                Dim st As NamedStyle = If(m_sheet.Owner Is Nothing, Nothing, m_sheet.Owner.NamedStyles.Find(value))
                If st IsNot Nothing Then
                    HAlign = st.HorizontalAlignment
                    VAlign = st.VerticalAlignment
                    m_locked = st.Locked
                    CellType = st.CellType
                End If
            End Set
        End Property

        ''' <summary>Background of the cell; Color.Empty uses the sheet's DefaultStyle.</summary>
        Public Property BackColor As Color
            Get
                Return m_back
            End Get
            Set(value As Color)
                m_back = value
                Changed()
            End Set
        End Property

        ''' <summary>False: cursor moves (arrows, Enter, Tab) and clicks pass over the cell.</summary>
        Public Property CanFocus As Boolean
            Get
                Return m_canFocus
            End Get
            Set(value As Boolean)
                m_canFocus = value
            End Set
        End Property

        Public Property ParseFormatInfo As System.Globalization.NumberFormatInfo = New System.Globalization.NumberFormatInfo()
        Public Property ParseFormatString As String

        Private Sub Changed()
            m_sheet.Changed()
        End Sub

        Friend Shared Function ToBool(o As Object) As Boolean
            If o Is Nothing OrElse IsDBNull(o) Then Return False
            Dim s As String = Trim(Convert.ToString(o))
            Dim b As Boolean, d As Double
            If Boolean.TryParse(s, b) Then Return b
            If Double.TryParse(s, d) Then Return d <> 0
            Return False
        End Function
    End Class

    Public Class Rows
        Private ReadOnly m_list As List(Of Row)
        Friend ReadOnly Sheet As SheetView

        Friend Sub New(list As List(Of Row), sheet As SheetView)
            m_list = list
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property [Default] As New Row(Nothing) With {.Height = 19}

        Public ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>The row, or a detached one outside the list.</summary>
        Default Public ReadOnly Property Item(row As Integer) As Row
            Get
                Return If(row >= 0 AndAlso row < m_list.Count, m_list(row), New Row(Me))
            End Get
        End Property

        Public Function [Get](row As Integer) As Row
            Return Item(row)
        End Function
    End Class

    ''' <summary>A sheet row; it carries its cells and its row header cell, so sorting moves them together.</summary>
    Public Class Row
        Private ReadOnly m_owner As Rows
        Private m_height As Single = -1
        Private m_visible As Boolean = True
        Friend ReadOnly CellMap As New Dictionary(Of Integer, Cell)
        Friend HeaderCell As Cell

        Friend Sub New(owner As Rows)
            m_owner = owner
            If owner IsNot Nothing AndAlso owner.Sheet IsNot Nothing Then HeaderCell = New Cell(owner.Sheet)
        End Sub

        ''' <summary>Without an own height the collection's Default.Height applies.</summary>
        Public Property Height As Single
            Get
                If m_height >= 0 OrElse m_owner Is Nothing Then Return m_height
                Return m_owner.Default.Height
            End Get
            Set(value As Single)
                m_height = value
                If m_owner IsNot Nothing AndAlso m_owner.Sheet IsNot Nothing Then m_owner.Sheet.Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                If m_owner IsNot Nothing AndAlso m_owner.Sheet IsNot Nothing Then m_owner.Sheet.Changed()
            End Set
        End Property

        Public Property VisualStyles As FarPoint.Win.VisualStyles

        ''' <summary>Height that shows the row's text: the tallest visible cell, wrapped to its column width.</summary>
        Public Function GetPreferredHeight() As Single
            Dim sh = If(m_owner Is Nothing, Nothing, m_owner.Sheet)
            If sh Is Nothing Then Return Height
            Dim font = If(sh.Owner Is Nothing, Control.DefaultFont, sh.Owner.Font)
            Dim h As Integer = TextRenderer.MeasureText("Ag", font).Height
            For Each kv In CellMap
                If kv.Key >= sh.ColumnCount OrElse Not sh.ColList(kv.Key).Visible OrElse kv.Value.Text = "" Then Continue For
                Dim tt = TryCast(kv.Value.CellType, TextCellType)
                Dim sz = If(tt IsNot Nothing AndAlso tt.WordWrap,
                            TextRenderer.MeasureText(kv.Value.Text, font, New Size(Math.Max(1, CInt(sh.ColList(kv.Key).Width) - 4), 0), TextFormatFlags.WordBreak),
                            TextRenderer.MeasureText(kv.Value.Text, font))
                h = Math.Max(h, sz.Height)
            Next
            Return h + 4
        End Function
    End Class

    Public Class Columns
        Private ReadOnly m_list As List(Of Column)
        Friend ReadOnly Sheet As SheetView

        Friend Sub New(list As List(Of Column), sheet As SheetView, defaultWidth As Single)
            m_list = list
            Me.Sheet = sheet
            [Default] = New Column(Nothing) With {.Width = defaultWidth}
        End Sub

        Public ReadOnly Property [Default] As Column

        ''' <summary>The column, or a detached one outside the list.</summary>
        Default Public ReadOnly Property Item(column As Integer) As Column
            Get
                Return If(column >= 0 AndAlso column < m_list.Count, m_list(column), New Column(Me))
            End Get
        End Property

        ''' <summary>A range: its Visible setter applies to every column in it.</summary>
        Default Public ReadOnly Property Item(column As Integer, column2 As Integer) As Column
            Get
                Dim span As New List(Of Column)
                For c = column To column2
                    span.Add(Item(c))
                Next
                ' Only Visible forwards to the span; Width or Label set on this range object is
                ' lost, unlike FarPoint Spread, where a column range applies every property.
                Return New Column(Me) With {.Span = span}
            End Get
        End Property

        Public Function [Get](column As Integer) As Column
            Return Item(column)
        End Function
    End Class

    Public Class Column
        Private ReadOnly m_owner As Columns
        Private m_width As Single = -1
        Private m_visible As Boolean = True
        Friend Span As List(Of Column)
        Friend ReadOnly HeaderCell As Cell

        Friend Sub New(owner As Columns)
            m_owner = owner
            If owner IsNot Nothing AndAlso owner.Sheet IsNot Nothing Then HeaderCell = New Cell(owner.Sheet)
        End Sub

        ''' <summary>The column header text (the same as ColumnHeader.Cells(0, c)).</summary>
        Public Property Label As String
            Get
                Return If(HeaderCell Is Nothing, "", HeaderCell.Text)
            End Get
            Set(value As String)
                If HeaderCell IsNot Nothing Then HeaderCell.Text = value
            End Set
        End Property

        Public Property Width As Single
            Get
                If m_width >= 0 OrElse m_owner Is Nothing Then Return m_width
                Return m_owner.Default.Width
            End Get
            Set(value As Single)
                m_width = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                If Span IsNot Nothing Then
                    Span.ForEach(Sub(c) c.Visible = value)
                Else
                    m_visible = value
                    Changed()
                End If
            End Set
        End Property

        Public Property Resizable As Boolean = True
        Public Property VisualStyles As FarPoint.Win.VisualStyles

        Private Sub Changed()
            If m_owner IsNot Nothing AndAlso m_owner.Sheet IsNot Nothing Then m_owner.Sheet.Changed()
        End Sub
    End Class

    ''' <summary>Column header: one row of labels, shared with Column.Label.</summary>
    Public Class ColumnHeader
        Friend Sub New(sheet As SheetView)
            Dim l As New List(Of Row)
            Rows = New Rows(l, Nothing)
            l.Add(New Row(Rows))
            Columns = New Columns(New List(Of Column), Nothing, 60)
            ' Only header row 0 is stored; any other header row gives a detached cell whose value
            ' is lost, while FarPoint Spread's column header can hold several rows.
            Cells = New Cells(Function(r, c) If(r = 0 AndAlso c >= 0 AndAlso c < sheet.ColumnCount,
                                                sheet.ColList(c).HeaderCell, New Cell(sheet)), sheet)
        End Sub
        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Rows As Rows
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public Property Visible As Boolean = True

        ' The header row itself: Rows.Get(0) is the stored row whose Height is drawn.
        Friend ReadOnly Property Height As Integer
            Get
                Return CInt(Rows.Get(0).Height)
            End Get
        End Property
    End Class

    ''' <summary>Row header: one column; Cells(r, 0) is the text shown for row r (its number when empty).</summary>
    Public Class RowHeader
        Friend Sub New(sheet As SheetView)
            Rows = New Rows(New List(Of Row), Nothing)
            Columns = New Columns(New List(Of Column), Nothing, 35)
            ' Only header column 0 is stored, unlike FarPoint Spread, whose row header can have
            ' several columns.
            Cells = New Cells(Function(r, c) If(c = 0 AndAlso r >= 0 AndAlso r < sheet.RowCount,
                                                sheet.RowList(r).HeaderCell, New Cell(sheet)), sheet)
        End Sub
        Public ReadOnly Property Cells As Cells
        Public ReadOnly Property Columns As Columns
        Public ReadOnly Property Rows As Rows
        Public ReadOnly Property DefaultStyle As New StyleInfo
    End Class

    Public Class ColumnFooter
        Public ReadOnly Property Columns As New Columns(New List(Of Column), Nothing, 60)
        Public ReadOnly Property Rows As New Rows(New List(Of Row), Nothing)
        Public ReadOnly Property DefaultStyle As New StyleInfo
    End Class

    Public Class FilterBar
        Public ReadOnly Property DefaultStyle As New StyleInfo
    End Class

    Public Class SheetViewCollection
        Friend ReadOnly List As New List(Of SheetView)
        Private ReadOnly m_owner As FpSpread
        Friend Sub New(owner As FpSpread)
            m_owner = owner
        End Sub
        Public Sub AddRange(sheets As SheetView())
            For Each s In sheets
                s.Owner = m_owner
                List.Add(s)
            Next
            m_owner.Invalidate()
        End Sub
    End Class
End Namespace
