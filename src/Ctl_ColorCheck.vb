''' <summary>
''' 色付きチェックボックス。背景色は画面側で Transparent や CtlDef.lockedBackColor に切り替える
''' </summary>
Public Class Ctl_ColorCheck
    Inherits CheckBox
End Class
