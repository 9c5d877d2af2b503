' 代用品 (stand-in): GrapeCity InputMan (GrapeCity.Win.Editors) の代わりに、このプロジェクトが
' 呼ぶ型とメンバーだけを WinForms の上に書いたもの。ベンダーのコードではない。
Imports System.ComponentModel

Namespace GrapeCity.Win.Editors

    ''' <summary>改行の扱い（貼り付けでは改行などの制御文字は常に除かれる）</summary>
    Public Enum CrLfMode
        NoControl = 0
        Cut = 1
    End Enum

    ''' <summary>タブ文字の扱い</summary>
    Public Enum TabCharMode
        NoControl = 0
    End Enum

    ''' <summary>MaxLength の単位。Byte は Shift-JIS のバイト数（全角 2、半角 1）</summary>
    Public Enum LengthUnit
        [Char] = 0
        [Byte] = 1
    End Enum

    ''' <summary>収まらない文字列の省略表示</summary>
    Public Enum EllipsisMode
        None = 0
        EllipsisEnd = 1
    End Enum

    ''' <summary>スペースの入力可否。None は半角・全角スペースとも入力不可</summary>
    Public Enum AllowSpace
        Both = 0
        None = 1
    End Enum

    ''' <summary>外観（デザイナーは CType(1, FlatStyleEx) を書く）</summary>
    Public Enum FlatStyleEx
        Flat = 0
        Popup = 1
    End Enum

    ''' <summary>ドロップダウン部分の設定（テキストボックスは AllowDrop、コンボは AllowResize を使う）</summary>
    Public Class DropDownInfo
        Public Property AllowDrop As Boolean = True
        Public Property AllowResize As Boolean = True
    End Class

    ''' <summary>ドロップダウンを開く直前。Cancel = True で開かない</summary>
    Public Class DropDownOpeningEventArgs
        Inherits CancelEventArgs
    End Class

    ''' <summary>テキストが変わる直前。Result は変更後のテキスト、Cancel = True で変更しない</summary>
    Public Class TextChangingEventArgs
        Inherits CancelEventArgs

        Public Sub New(ByVal result As String)
            Me.Result = result
        End Sub

        Public ReadOnly Property Result As String
    End Class

End Namespace
