' Stand-in for the FarPoint Spread for WinForms library (vendor control). This is not the vendor's
' code: it holds only the enumerations, styles, cell types and event arguments that MiteRio calls,
' written from the callers.

Namespace FarPoint.Win
    Public Enum VisualStyles
        [Auto]
        [On]
        [Off]
    End Enum
End Namespace

Namespace FarPoint.Win.SuperEdit
    Public Enum AcceptsArrowKeys
        AllCases
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

    Public Enum SelectionPolicy
        [Single]
    End Enum

    Public Enum SelectionUnit
        Cell
    End Enum

    ''' <summary>SheetView.Models: only the selection model is used.</summary>
    Public Class SheetModels
        Public ReadOnly Property Selection As New SelectionModel
    End Class

    Public Class SelectionModel
        Public Property SelectionPolicy As SelectionPolicy
        Public Property SelectionUnit As SelectionUnit
    End Class
End Namespace

Namespace FarPoint.Win.Spread.CellType
    Public Enum CharacterSet
        AllCharacters
    End Enum

    ''' <summary>Common base of the cell types, so Cell.CellType and NamedStyle.CellType take both.</summary>
    Public MustInherit Class BaseCellType
    End Class

    Public Class CheckBoxCellType
        Inherits BaseCellType
    End Class

    Public Class TextCellType
        Inherits BaseCellType
        Public Property AcceptsArrowKeys As FarPoint.Win.SuperEdit.AcceptsArrowKeys
        Public Property CharacterCasing As CharacterCasing
        Public Property CharacterSet As CharacterSet
        Public Property DropDownButton As Boolean
        Public Property MaxLength As Integer = 255
        Public Property WordWrap As Boolean
    End Class
End Namespace

Namespace FarPoint.Win.Spread
    Public Enum TabStripPolicy
        Always
        AsNeeded
    End Enum

    Public Enum SelectionBlockOptions
        None
        Columns
        Rows
    End Enum

    Public Enum ScrollBarPolicy
        Never
    End Enum

    Public Enum OperationMode
        Normal
        RowMode
        SingleSelect
    End Enum

    Public Enum GridLines
        Both
        Horizontal
    End Enum

    Public Enum VerticalPosition
        Top
        Nearest
    End Enum

    Public Enum HorizontalPosition
        Left
        Nearest
    End Enum

    Public Enum CellHorizontalAlignment
        Left
        Center
    End Enum

    Public Enum CellVerticalAlignment
        Center
    End Enum

    ''' <summary>Style object behind DefaultStyle and the header/corner styles. Only BackColor and ForeColor are drawn.</summary>
    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Locked As Boolean
        Public Property NoteIndicatorColor As Color
        Public Property Parent As String
        Public Property VisualStyles As FarPoint.Win.VisualStyles
    End Class

    ''' <summary>A style registered with FpSpread.NamedStyles and applied to cells by Cell.StyleName.</summary>
    Public Class NamedStyle
        Friend ReadOnly Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Property CellType As Global.FarPoint.Win.Spread.CellType.BaseCellType
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property Locked As Boolean
        Public Property VerticalAlignment As CellVerticalAlignment
    End Class

    Public Class NamedStyleCollection
        Private ReadOnly m_items As New Dictionary(Of String, NamedStyle)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Registers the style; a style of the same name is replaced.</summary>
        Public Sub Add(style As NamedStyle)
            m_items(style.Name) = style
        End Sub
        Friend Function Find(name As String) As NamedStyle
            Dim s As NamedStyle = Nothing
            If name IsNot Nothing Then m_items.TryGetValue(name, s)
            Return s
        End Function
    End Class

    ''' <summary>Sheet skin: kept only so the designers' 27-argument call compiles; it changes no looks here.</summary>
    Public Class SheetSkin
        Public Sub New(name As String, backColor As Color, cellBackColor As Color, cellForeColor As Color,
                       gridLineColor As Color, gridLines As GridLines, headerBackColor As Color,
                       headerForeColor As Color, selectionBackColor As Color, selectionForeColor As Color,
                       sheetCornerBackColor As Color, sheetCornerForeColor As Color, scrollBarBackColor As Color,
                       scrollBarTrackColor As Color, showColumnHeaders As Boolean, showRowHeaders As Boolean,
                       flatColumnHeader As Boolean, flatRowHeader As Boolean, flatCorner As Boolean,
                       selectionRender As Boolean, highlightHeaders As Boolean, showGridLines As Boolean,
                       columnHeaderStyle As String, rowHeaderStyle As String, cornerStyle As String,
                       defaultStyle As String, footerStyle As String)
        End Sub
    End Class

    ''' <summary>One sort key of SheetView.SortRange: a column and the direction.</summary>
    Public Class SortInfo
        Friend ReadOnly Index As Integer
        Friend ReadOnly Ascending As Boolean
        Public Sub New(index As Integer, ascending As Boolean)
            Me.Index = index
            Me.Ascending = ascending
        End Sub
    End Class

    ''' <summary>ButtonClicked: the check box cell that was toggled.</summary>
    Public Class EditorNotifyEventArgs
        Inherits EventArgs
        Friend Sub New(row As Integer)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As Integer
    End Class

    ''' <summary>CellDoubleClick (its handlers read none of its members).</summary>
    Public Class CellClickEventArgs
        Inherits EventArgs
    End Class
End Namespace
