' 代用品 (stand-in): GrapeCity InputMan (GrapeCity.Win.Editors) の代わりに、このプロジェクトが
' 呼ぶ型とメンバーだけを WinForms の上に書いたもの。ベンダーのコードではない。
Imports System.ComponentModel

Namespace GrapeCity.Win.Editors

    ''' <summary>
    ''' InputMan のコンボボックス。WinForms の ComboBox（既定は DropDownList）の上に、ListItem で
    ''' 型付けした Items と SelectedItem、InputMan の DropDown / ListHeaderPane / StatusBar を載せる。
    ''' ComboBox の DropDown イベント・Items・SelectedItem・FlatStyle は同名のメンバーで隠す。
    ''' </summary>
    Public Class GcComboBox
        Inherits ComboBox
        Implements ISupportInitialize

        Public Sub New()
            MyBase.New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Items = New ListItemCollection(MyBase.Items)
            ItemHeight = TextRenderer.MeasureText("あ", Font).Height
        End Sub

        ' 開いた一覧の行の高さを日本語の字の高さにする（Mono は英字で測り、収まらない日本語の行を描かない）
        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            ItemHeight = TextRenderer.MeasureText("あ", Font).Height
        End Sub

        Public Shadows ReadOnly Property Items As ListItemCollection
        Public Shadows ReadOnly Property DropDown As New DropDownInfo()
        ''' <summary>
        ''' ListHeaderPane, StatusBar and ContentAlignment only hold their values here and nothing
        ''' in this stub reads them, whereas InputMan's GcComboBox shows a list header and a status
        ''' bar and aligns its text by them.
        ''' </summary>
        Public ReadOnly Property ListHeaderPane As New ListHeaderPaneInfo()
        Public ReadOnly Property StatusBar As New StatusBarInfo()
        Public Property ContentAlignment As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Public Property AcceptsCrLf As CrLfMode = CrLfMode.NoControl
        Public Shadows Property FlatStyle As FlatStyleEx = FlatStyleEx.Flat

        ''' <summary>選択中の項目。未選択なら Nothing</summary>
        Public Shadows ReadOnly Property SelectedItem As ListItem
            Get
                Return TryCast(MyBase.SelectedItem, ListItem)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>コンボの項目。表示は Text、Text が Nothing なら先頭の SubItem の値</summary>
    Public Class ListItem
        Public Property Text As String
        Public Property Tag As Object
        Public ReadOnly Property SubItems As New List(Of SubItem)

        Public Overrides Function ToString() As String
            If Text IsNot Nothing Then Return Text
            If SubItems.Count > 0 AndAlso SubItems(0).Value IsNot Nothing Then Return SubItems(0).Value.ToString()
            Return ""
        End Function
    End Class

    ''' <summary>項目の列の値</summary>
    Public Class SubItem
        Public Property Value As Object
    End Class

    ''' <summary>コンボの項目一覧（中の ComboBox の項目をそのまま使う）</summary>
    Public Class ListItemCollection
        Private ReadOnly m_List As ComboBox.ObjectCollection

        Friend Sub New(ByVal list As ComboBox.ObjectCollection)
            m_List = list
        End Sub

        ''' <summary>Text だけの項目を足す（Tag は Nothing）</summary>
        Public Sub Add(ByVal text As String)
            m_List.Add(New ListItem() With {.Text = text})
        End Sub

        Public Sub AddRange(ByVal items As ListItem())
            m_List.AddRange(items)
        End Sub

        Public Sub Clear()
            m_List.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ListItem
            Get
                Return CType(m_List(index), ListItem)
            End Get
        End Property
    End Class

    ''' <summary>一覧の見出し</summary>
    Public Class ListHeaderPaneInfo
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>一覧下のステータスバー</summary>
    Public Class StatusBarInfo
        Public Property Text As String = ""
    End Class

End Namespace
