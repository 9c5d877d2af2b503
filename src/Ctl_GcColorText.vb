Imports GrapeCity.Win.Editors

''' <summary>
''' InputMan テキストボックスにフォーカス時・ロック時の色（CtlDef）を付けたもの
''' </summary>
Public Class Ctl_GcColorText
    Inherits GcTextBox

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New()
        ' Initial colors are applied before any Enter: locked colors if ReadOnly is already True,
        ' otherwise the unfocused pair.
        SubSetColor(False)
    End Sub

    ''' <summary>
    ''' 色の設定。読取専用ならロック色、そうでなければフォーカスの有無で切り替える
    ''' </summary>
    Private Sub SubSetColor(ByVal PI_Focus As Boolean)
        ' ReadOnly is checked first, so a read-only box keeps the locked colors even while it has
        ' focus.
        If Me.ReadOnly Then
            Me.ForeColor = CtlDef.lockedForeColor
            Me.BackColor = CtlDef.lockedBackColor
        ElseIf PI_Focus Then
            Me.ForeColor = CtlDef.fucusForeColor
            Me.BackColor = CtlDef.fucusBackColor
        Else
            Me.ForeColor = CtlDef.unfucusForeColor
            Me.BackColor = CtlDef.unfucusBackColor
        End If
    End Sub

    Private Sub Ctl_GcColorText_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        SubSetColor(True)
    End Sub

    Private Sub Ctl_GcColorText_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        SubSetColor(False)
    End Sub

    Private Sub Ctl_GcColorText_ReadOnlyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReadOnlyChanged
        ' The actual focus state is re-read here, so clearing ReadOnly while the box is focused
        ' switches straight to the focus colors.
        SubSetColor(Me.Focused)
    End Sub
End Class
