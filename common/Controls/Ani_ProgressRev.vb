' Animates a row of round dots while work is in progress. StartDsp resets the head index, sets
' m_Running and starts the timer, and each tick moves the head one step and repaints. OnPaint
' draws the head dot, a fading tail behind it and grey dots for the rest. EndDsp clears m_Running,
' so the next paint draws nothing. DotCount and OnPaint share one size formula, so both must
' change together.
Option Strict On

''' <summary>
''' 処理中マーク（画面右上に置く、点が流れるアニメーション）。
''' StartDsp で動き始め、EndDsp で止まって消える。点の数は幅から決まり、
''' StepInterval (ms) ごとに先頭の点 (TopDotColor) が右へ一つ進む。
''' </summary>
Public Class Ani_ProgressRev
    Inherits System.Windows.Forms.UserControl

    Private Const C_TAIL_LEN As Integer = 3         '先頭の後ろに薄く残す点の数

    ''' <summary>
    ''' WithEvents lets m_Timer_Tick handle Tick; this control owns the timer and stops and disposes
    ''' it in Dispose.
    ''' </summary>
    Private WithEvents m_Timer As New System.Windows.Forms.Timer
    Private m_TopIdx As Integer = 0
    Private m_Running As Boolean = False
    Private m_TopDotColor As Color = Color.OrangeRed

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.Size = New Size(100, 15)
        m_Timer.Interval = 100
    End Sub

    ''' <summary>先頭の点が一つ進む間隔(ms)</summary>
    Public Property StepInterval As Integer
        Get
            Return m_Timer.Interval
        End Get
        Set(value As Integer)
            m_Timer.Interval = Math.Max(1, value)
        End Set
    End Property

    ''' <summary>先頭の点の色</summary>
    Public Property TopDotColor As Color
        Get
            Return m_TopDotColor
        End Get
        Set(value As Color)
            m_TopDotColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>処理中マークの表示を始める</summary>
    Public Sub StartDsp()
        m_TopIdx = 0
        m_Running = True
        m_Timer.Start()
        Me.Invalidate()
        ' Update paints at once rather than waiting for the invalidation to be processed.
        Me.Update()
    End Sub

    ''' <summary>処理中マークの表示を終える（何度呼んでもよい）</summary>
    Public Sub EndDsp()
        m_Timer.Stop()
        m_Running = False
        Me.Invalidate()
    End Sub

    Private Function DotCount() As Integer
        ' The diameter is the height less 4 (at least 2), and each dot takes 1.5 diameters plus 1
        ' pixel. At the default 100x15 size, d=11 and the pitch is 17, so 100\17 gives 5 dots.
        Dim d As Integer = Math.Max(2, Me.ClientSize.Height - 4)
        Return Math.Max(1, Me.ClientSize.Width \ (d + d \ 2 + 1))
    End Function

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        ' The head runs C_TAIL_LEN steps past the last dot, so the tail fades off the right edge
        ' before the index wraps to 0. With 5 dots the index cycles 0..7.
        m_TopIdx = (m_TopIdx + 1) Mod (DotCount() + C_TAIL_LEN)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not m_Running Then Exit Sub
        Dim d As Integer = Math.Max(2, Me.ClientSize.Height - 4)
        Dim pitch As Integer = d + d \ 2 + 1
        Dim y As Integer = (Me.ClientSize.Height - d) \ 2
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For i As Integer = 0 To DotCount() - 1
            Dim dist As Integer = m_TopIdx - i
            Dim c As Color
            If dist = 0 Then
                c = m_TopDotColor
            ElseIf dist > 0 AndAlso dist <= C_TAIL_LEN Then
                ' The tail loses 60 alpha per step: 195, 135 and 75 for distances 1 to 3.
                c = Color.FromArgb(255 - dist * 60, m_TopDotColor)
            Else
                c = Color.LightGray
            End If
            Using br As New SolidBrush(c)
                e.Graphics.FillEllipse(br, i * pitch + 1, y, d, d)
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            m_Timer.Stop()
            m_Timer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
