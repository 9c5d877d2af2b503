''' <summary>
''' 処理中を示すアニメーション。StartDsp で表示して点の列を StepInterval ミリ秒ごとに進め、
''' EndDsp で止めて隠す。先頭の点は TopDotColor、続く点は薄く、他は灰色で描く。
''' 処理はワーカースレッドで動くので、アニメーションは UI スレッドのタイマーで進める。
''' </summary>
Public Class Ani_ProgressRev
    Inherits UserControl

    ''' <summary>
    ''' The pitch sets both the spacing and the dot count: at the default width of 100 pixels, 100 \
    ''' 12 gives 8 dots.
    ''' </summary>
    Private Const C_DOT_PITCH As Integer = 12       '点の間隔
    Private WithEvents m_timer As New System.Windows.Forms.Timer()
    Private m_pos As Integer                        '先頭の点の位置
    ''' <summary>
    ''' The interval starts at 100 ms. The StepInterval setter copies every later value into the
    ''' timer, so the field and the timer interval stay equal.
    ''' </summary>
    Private m_stepInterval As Integer = 100

    Public Sub New()
        Me.DoubleBuffered = True
        Me.Size = New Size(100, 15)
        m_timer.Interval = m_stepInterval
    End Sub

    ''' <summary>アニメーションの間隔（ミリ秒）</summary>
    Public Property StepInterval As Integer
        Get
            Return m_stepInterval
        End Get
        Set(ByVal value As Integer)
            ' A zero or negative value becomes 1 ms, so the interval given to the timer is always
            ' at least 1.
            m_stepInterval = Math.Max(1, value)
            m_timer.Interval = m_stepInterval
        End Set
    End Property

    ''' <summary>先頭の点の色</summary>
    Public Property TopDotColor As Color = Color.OrangeRed

    ''' <summary>表示してアニメーションを始める</summary>
    Public Sub StartDsp()
        ' The head is reset so that each StartDsp begins at the leftmost dot.
        m_pos = 0
        Me.Visible = True
        Me.BringToFront()
        m_timer.Start()
    End Sub

    ''' <summary>アニメーションを止めて隠す</summary>
    Public Sub EndDsp()
        m_timer.Stop()
        Me.Visible = False
    End Sub

    Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        ' DotCount is recomputed on each tick, so after a resize the head wraps within the current
        ' number of dots.
        m_pos = (m_pos + 1) Mod DotCount()
        Me.Invalidate()
    End Sub

    Private Function DotCount() As Integer
        ' The result is never below 1, even for a control narrower than one pitch, so the Mod in
        ' the tick handler and in OnPaint never divides by zero.
        Return Math.Max(1, Me.Width \ C_DOT_PITCH)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The diameter is the height minus 4, kept between 2 and 8. At the default height of 15
        ' this gives 8.
        Dim d As Integer = Math.Max(2, Math.Min(8, Me.Height - 4))
        Dim n As Integer = DotCount()
        For i As Integer = 0 To n - 1
            ' 先頭から後ろへ何個目か（0 = 先頭）
            Dim back As Integer = (m_pos - i + n) Mod n
            ' Only the head uses the full color. The two dots behind it use the same color at half
            ' alpha, and every other dot is light gray.
            Dim col As Color = If(back = 0, TopDotColor, If(back <= 2, Color.FromArgb(128, TopDotColor), Color.LightGray))
            Using b As New SolidBrush(col)
                ' Each dot is centered in its 12-pixel cell. With d = 8 and a height of 15, x = i
                ' * 12 + 2 and y = 3.
                e.Graphics.FillEllipse(b, i * C_DOT_PITCH + (C_DOT_PITCH - d) \ 2, (Me.Height - d) \ 2, d, d)
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The timer is disposed only on the managed path, before the base control is disposed.
        If disposing Then m_timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
