Imports GrapeCity.Win.Editors

''' <summary>
''' InputMan コンボボックスにフォーカス時の色（CtlDef）と項目追加（AddList）を付けたもの
''' </summary>
Public Class Ctl_GcColorCombo
    Inherits GcComboBox

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' 項目を追加する
    ''' </summary>
    ''' <param name="PI_Text">表示文字列（ListItem.Text）</param>
    ''' <param name="PI_Tag">コード（ListItem.Tag）。Nothing の時は ""</param>
    Public Sub AddList(ByVal PI_Text As String, ByVal PI_Tag As Object)
        Dim item As New ListItem()
        item.Text = PI_Text
        ' A Tag of Nothing is stored as "", so code reading Tag can convert it to a string without
        ' a null check.
        item.Tag = If(PI_Tag, "")
        ' The single item is wrapped in a one-element array for AddRange.
        Me.Items.AddRange(New ListItem() {item})
    End Sub

    ''' <summary>
    ''' No ReadOnly check is made here. Enter always applies the focus colors, and Leave always
    ''' applies the unfocused colors.
    ''' </summary>
    Private Sub Ctl_GcColorCombo_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        Me.ForeColor = CtlDef.fucusForeColor
        Me.BackColor = CtlDef.fucusBackColor
    End Sub

    Private Sub Ctl_GcColorCombo_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        Me.ForeColor = CtlDef.unfucusForeColor
        Me.BackColor = CtlDef.unfucusBackColor
    End Sub
End Class
