' 代用品 (stand-in): GrapeCity InputMan (GrapeCity.Win.Editors) の代わりに、このプロジェクトが
' 呼ぶ型とメンバーだけを WinForms の上に書いたもの。ベンダーのコードではない。
Imports System.ComponentModel

Namespace GrapeCity.Win.Editors

    ''' <summary>コントロールのキーに動作を割り当てるコンポーネント</summary>
    Public Class GcShortcut
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
        End Sub

        ''' <summary>control の KeyDown で、登録したキーの動作を実行する</summary>
        Public Sub SetShortcuts(ByVal control As Control, ByVal shortcuts As ShortcutCollection)
            AddHandler control.KeyDown, Sub(sender As Object, e As KeyEventArgs) shortcuts.Run(e)
        End Sub
    End Class

    ''' <summary>キー・対象・動作名の組。動作は "SwitchDropDown"（コンボのドロップダウンを開閉）のみ</summary>
    Public Class ShortcutCollection
        Private ReadOnly m_Keys As Keys()
        Private ReadOnly m_Targets As Object()
        Private ReadOnly m_Actions As String()

        Public Sub New(ByVal keys As Keys(), ByVal targets As Object(), ByVal actions As String())
            m_Keys = keys
            m_Targets = targets
            m_Actions = actions
        End Sub

        Friend Sub Run(ByVal e As KeyEventArgs)
            For i As Integer = 0 To m_Keys.Length - 1
                Dim cbo As ComboBox = TryCast(m_Targets(i), ComboBox)
                ' Only SwitchDropDown on a ComboBox target runs here; any other action name is
                ' ignored, unlike InputMan's GcShortcut, which supports many more actions.
                If e.KeyData = m_Keys(i) AndAlso m_Actions(i) = "SwitchDropDown" AndAlso cbo IsNot Nothing Then
                    cbo.DroppedDown = Not cbo.DroppedDown
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            Next
        End Sub
    End Class

End Namespace
