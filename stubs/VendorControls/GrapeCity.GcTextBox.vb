' 代用品 (stand-in): GrapeCity InputMan (GrapeCity.Win.Editors) の代わりに、このプロジェクトが
' 呼ぶ型とメンバーだけを WinForms の上に書いたもの。ベンダーのコードではない。
Imports System.ComponentModel

Namespace GrapeCity.Win.Editors

    ''' <summary>
    ''' InputMan のテキストボックス。入力・貼り付けの文字を Format で制限し、MaxLengthUnit が Byte なら
    ''' MaxLength を Shift-JIS のバイト数で数える。変更の直前に TextChanging を起こす。
    ''' SideButtons の DropDownButton は右端の小さなボタンで、押すか F4 で DropDownOpening を起こす。
    ''' </summary>
    Public Class GcTextBox
        Inherits TextBox
        Implements ISupportInitialize

        Private Const WM_PASTE As Integer = &H302

        Public Event TextChanging(ByVal sender As Object, ByVal e As TextChangingEventArgs)
        Public Event DropDownOpening(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs)

        Public Sub New()
            MyBase.New()
            SideButtons = New SideButtonCollection(Me)
        End Sub

        ''' <summary>入力できる文字。A=英大文字 a=英小文字 9=数字 #=半角記号 K=半角カナ の組合せ。空なら制限なし</summary>
        Public Property Format As String = ""
        Public Property MaxLengthUnit As LengthUnit = LengthUnit.Char
        Public Property AllowSpace As AllowSpace = AllowSpace.Both
        Public Property AcceptsCrLf As CrLfMode = CrLfMode.NoControl
        Public Property AcceptsTabChar As TabCharMode = TabCharMode.NoControl
        Public Property ContentAlignment As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        ''' <summary>
        ''' Ellipsis, ContentAlignment, AcceptsTabChar and FlatStyle only hold their values in this
        ''' stub and nothing reads them, whereas InputMan's GcTextBox uses them to draw and handle
        ''' its text.
        ''' </summary>
        Public Property Ellipsis As EllipsisMode = EllipsisMode.None
        Public Property FlatStyle As FlatStyleEx = FlatStyleEx.Flat
        ''' <summary>True ならフォーカスを得たとき全体を選択する</summary>
        Public Property HighlightText As Boolean
        Public ReadOnly Property SideButtons As SideButtonCollection
        Public ReadOnly Property DropDown As New DropDownInfo()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' 1 文字が Format と AllowSpace で許されるか
        Private Function IsCharAllowed(ByVal c As Char) As Boolean
            If c = " "c OrElse c = "　"c Then Return AllowSpace <> AllowSpace.None
            If Char.IsControl(c) Then Return False
            If String.IsNullOrEmpty(Format) Then Return True
            Dim n As Integer = Convert.ToInt32(c)
            Return (Format.Contains("A") AndAlso c >= "A"c AndAlso c <= "Z"c) OrElse
                   (Format.Contains("a") AndAlso c >= "a"c AndAlso c <= "z"c) OrElse
                   (Format.Contains("9") AndAlso c >= "0"c AndAlso c <= "9"c) OrElse
                   (Format.Contains("#") AndAlso n >= &H21 AndAlso n <= &H7E AndAlso Not Char.IsLetterOrDigit(c)) OrElse
                   (Format.Contains("K") AndAlso n >= &HFF61 AndAlso n <= &HFF9F)
        End Function

        ' MaxLengthUnit の単位で数えた長さが MaxLength 以内か
        Private Function Fits(ByVal s As String) As Boolean
            If MaxLengthUnit <> LengthUnit.Byte Then Return s.Length <= MaxLength
            Dim bytes As Integer
            Try
                bytes = System.Text.Encoding.GetEncoding(932).GetByteCount(s)
            Catch ex As Exception
                ' Shift-JIS が無い環境: U+00FF 以下と半角カナは 1 バイト、他は 2 バイト
                bytes = s.Sum(Function(c) If(Convert.ToInt32(c) <= &HFF OrElse (Convert.ToInt32(c) >= &HFF61 AndAlso Convert.ToInt32(c) <= &HFF9F), 1, 2))
            End Try
            Return bytes <= MaxLength
        End Function

        ' TextChanging を起こし、取り消されなければ True
        Private Function RaiseTextChanging(ByVal result As String) As Boolean
            Dim e As New TextChangingEventArgs(result)
            RaiseEvent TextChanging(Me, e)
            Return Not e.Cancel
        End Function

        ' 選択範囲を s で置き換えた後のテキスト
        Private Function TextAfter(ByVal s As String) As String
            Return Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, s)
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Me.ReadOnly OrElse Char.IsControl(e.KeyChar) Then Return
            Dim after As String = TextAfter(e.KeyChar)
            If Not IsCharAllowed(e.KeyChar) OrElse Not Fits(after) OrElse Not RaiseTextChanging(after) Then
                e.Handled = True
            End If
        End Sub

        ' 貼り付け: 許されない文字を除き、最大長に収まる分だけを入れる
        Private Sub PasteFiltered()
            If Me.ReadOnly Then Return
            Dim ins As New System.Text.StringBuilder()
            For Each c As Char In Clipboard.GetText()
                If IsCharAllowed(c) AndAlso Fits(TextAfter(ins.ToString() & c)) Then ins.Append(c)
            Next
            If ins.Length > 0 AndAlso RaiseTextChanging(TextAfter(ins.ToString())) Then
                SelectedText = ins.ToString()
            End If
        End Sub

        ' Ctrl+V / Shift+Insert（Mono はここを通る）
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = (Keys.Control Or Keys.V) OrElse keyData = (Keys.Shift Or Keys.Insert) Then
                PasteFiltered()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ' Windows のコンテキストメニューからの貼り付け
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = WM_PASTE Then
                PasteFiltered()
                Return
            End If
            MyBase.WndProc(m)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If HighlightText Then SelectAll()
        End Sub

        ' F4 は使えるサイドボタンのあるボックスで、ボタンを押したのと同じく DropDownOpening を起こす
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If Not e.Handled AndAlso e.KeyData = Keys.F4 AndAlso SideButtons.Any(Function(b) b.Enabled) Then
                OnSideButtonClick()
                e.Handled = True
            End If
        End Sub

        ' サイドボタンが押された。ドロップダウンの中身は持たないので、取り消されなくても何も開かない
        Friend Sub OnSideButtonClick()
            RaiseEvent DropDownOpening(Me, New DropDownOpeningEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' ドロップダウンボタン。GcTextBox の右端に置かれる選択できない小ボタンで、押すと持ち主の
    ''' DropDownOpening を起こす。
    ''' </summary>
    Public Class DropDownButton
        Inherits Button

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
            Dock = DockStyle.Right
            Width = 17
            Cursor = Cursors.Default
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim cx As Integer = Width \ 2, cy As Integer = Height \ 2
            Using b As New SolidBrush(If(Enabled, Color.Black, Color.Gray))
                e.Graphics.FillPolygon(b, {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
            End Using
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Dim box As GcTextBox = TryCast(Parent, GcTextBox)
            If box IsNot Nothing Then box.OnSideButtonClick()
        End Sub
    End Class

    ''' <summary>サイドボタンの一覧。追加・クリアで持ち主の子コントロールも増減する</summary>
    Public Class SideButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of DropDownButton)

        Private ReadOnly m_Owner As GcTextBox

        Friend Sub New(ByVal owner As GcTextBox)
            m_Owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DropDownButton)
            MyBase.InsertItem(index, item)
            m_Owner.Controls.Add(item)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each b As DropDownButton In Me
                m_Owner.Controls.Remove(b)
                b.Dispose()
            Next
            MyBase.ClearItems()
        End Sub
    End Class

End Namespace
