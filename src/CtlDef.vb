''' <summary>
''' 独自コントロール（Ctl_GcCdBox、Ctl_GcColorText、Ctl_GcColorCombo など）の色の定義
''' </summary>
Public Module CtlDef
    'フォーカスがある時の色
    Public ReadOnly fucusBackColor As Color = Color.LightYellow
    Public ReadOnly fucusForeColor As Color = Color.Black
    'フォーカスが無い時の色
    Public ReadOnly unfucusBackColor As Color = Color.White
    Public ReadOnly unfucusForeColor As Color = Color.Black
    '変更できない（ロック）時の色。スプレッドのロックセル（glngColorLock）と同じ緑
    Public ReadOnly lockedBackColor As Color = Color.PaleGreen
    ''' <summary>
    ''' Ctl_GcColorText applies this pair whenever ReadOnly is True, and it takes priority over the
    ''' focus colors.
    ''' </summary>
    Public ReadOnly lockedForeColor As Color = Color.Black
End Module
