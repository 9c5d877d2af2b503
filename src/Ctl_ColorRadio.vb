''' <summary>
''' 色付きラジオボタン。使い方は通常の RadioButton と同じ
''' </summary>
Public Class Ctl_ColorRadio
    Inherits RadioButton
End Class
