' Shows a modeless progress window whose whole layout is built in code: one label per step name
' stacked from the top, then the bar, a count label and an optional cancel button, with the client
' height grown to fit. Bar state lives in m_Max and m_Value, which SetBarValue and ShowProgress
' set and CountUp increments; each of them ends in ShowBar, which clamps and redraws. SetStep
' clamps a step index and ShowStep moves the ▶ marker. After the constructor no method calls
' DoEvents; ShowBar repaints with Refresh.
Option Strict On

''' <summary>
''' 処理中画面（進捗表示）。
''' New FRM_COM09_001(親画面, 中止可否, 処理名…) で親画面の中央に表示される（モードレス）。
''' 処理名は１つ以上の段階の名前で、段階ごとに一行ずつ並び、今の段階が強調される。
''' バーは最初は点滅（Marquee）し、SetBarValue / ShowProgress で値が入ると進捗表示に変わる。
''' CountUp(段階No) はその段階を今の段階にしてバーを１つ進める。
''' 中止ボタンを押すと CancelClicked が True になる（呼出し側が DoEvents の後で見る）。
''' </summary>
Public Class FRM_COM09_001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One label per step in the given order; ShowStep expects each label text to begin with a
    ''' one-character marker.
    ''' </summary>
    Private ReadOnly m_lblSyori As New List(Of Label)
    Private ReadOnly m_Bar As New ProgressBar
    Private ReadOnly m_lblCount As New Label
    Private ReadOnly m_btnCancel As New Button
    ''' <summary>
    ''' Index of the highlighted label; starts at the first step.
    ''' </summary>
    Private m_CurStep As Integer = 0
    Private m_CancelClicked As Boolean = False
    ''' <summary>
    ''' Range and position after subtracting the minimum; m_Value may leave the range and is clamped
    ''' only when drawn.
    ''' </summary>
    Private m_Max As Integer = 0
    Private m_Value As Integer = 0

    ''' <summary>処理中画面を作って表示する</summary>
    ''' <param name="PI_Owner">親画面（中央に表示する）</param>
    ''' <param name="PI_CanCancel">中止ボタンを出すか</param>
    ''' <param name="PI_SyoriNm">処理段階の名前（１つ以上）</param>
    Public Sub New(ByVal PI_Owner As Form, ByVal PI_CanCancel As Boolean, ByVal ParamArray PI_SyoriNm() As String)
        MyBase.New()

        Me.Text = "処理中"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Font = New Font("ＭＳ ゴシック", 9.0!)

        ' Ensures at least one label, so the clamp in SetStep never produces -1.
        If PI_SyoriNm Is Nothing OrElse PI_SyoriNm.Length = 0 Then
            PI_SyoriNm = New String() {"処理中"}
        End If

        Dim y As Integer = 12
        For Each nm As String In PI_SyoriNm
            ' The leading full-width space reserves the marker position; ShowStep strips the first
            ' character and puts back ▶ or the space.
            Dim lbl As New Label With {
                .AutoSize = False,
                .Location = New Point(16, y),
                .Size = New Size(330, 18),
                .Text = "　" & nm,
                .ForeColor = Color.Gray}
            m_lblSyori.Add(lbl)
            Me.Controls.Add(lbl)
            y += 20
        Next

        y += 4
        m_Bar.Location = New Point(16, y)
        m_Bar.Size = New Size(330, 20)
        m_Bar.Style = ProgressBarStyle.Marquee
        m_Bar.MarqueeAnimationSpeed = 50
        Me.Controls.Add(m_Bar)
        y += 24

        m_lblCount.AutoSize = False
        m_lblCount.Location = New Point(16, y)
        m_lblCount.Size = New Size(330, 16)
        m_lblCount.TextAlign = ContentAlignment.MiddleRight
        Me.Controls.Add(m_lblCount)
        y += 20

        m_btnCancel.Text = "中止"
        m_btnCancel.Size = New Size(90, 26)
        ' Centred under the 330-pixel column: 16 + (330 - 90) \ 2 = 136.
        m_btnCancel.Location = New Point(16 + (330 - 90) \ 2, y)
        m_btnCancel.Visible = PI_CanCancel
        AddHandler m_btnCancel.Click, AddressOf btnCancel_Click
        Me.Controls.Add(m_btnCancel)
        ' Space for the button is added only when it is shown, so a form without cancel is 34
        ' pixels shorter.
        If PI_CanCancel Then y += 34

        Me.ClientSize = New Size(362, y + 6)
        ' Highlights step 0 before the first paint.
        ShowStep()

        If PI_Owner IsNot Nothing AndAlso Not PI_Owner.IsDisposed Then
            Me.Owner = PI_Owner
            ' Centred on the owner by hand with StartPosition Manual, because a modeless Show does
            ' not centre on a parent.
            Me.Location = New Point(PI_Owner.Left + (PI_Owner.Width - Me.Width) \ 2,
                                    PI_Owner.Top + (PI_Owner.Height - Me.Height) \ 2)
        Else
            Me.StartPosition = FormStartPosition.CenterScreen
        End If

        ' Show keeps the caller running; Refresh and DoEvents paint the form at once, before the
        ' caller starts work that holds the UI thread.
        Me.Show()
        Me.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>中止ボタンが押されたか</summary>
    Public ReadOnly Property CancelClicked As Boolean
        Get
            Return m_CancelClicked
        End Get
    End Property

    ''' <summary>今の段階のバーの最大値と値を設定する（バーの点滅はここで止まる）</summary>
    ''' <param name="PI_Max">最大値</param>
    ''' <param name="PI_Min">最小値</param>
    ''' <param name="PI_Value">値</param>
    Public Sub SetBarValue(ByVal PI_Max As Integer, ByVal PI_Min As Integer, ByVal PI_Value As Integer)
        ' Shifts the range so the minimum becomes 0. Example: max 200, min 100, value 150 gives
        ' m_Max 100 and m_Value 50, shown as 50 / 100. A max below the min gives 0.
        m_Max = Math.Max(0, PI_Max - PI_Min)
        m_Value = PI_Value - PI_Min
        ShowBar()
    End Sub

    ''' <summary>段階 SubSyoriNo を今の段階にし、バーを NowCount / MaxCount にする</summary>
    Public Sub ShowProgress(ByVal SubSyoriNo As Integer, ByVal NowCount As Integer, ByVal MaxCount As Integer)
        SetStep(SubSyoriNo)
        m_Max = Math.Max(0, MaxCount)
        m_Value = NowCount
        ShowBar()
    End Sub

    ''' <summary>段階 PI_SyoriNo を今の段階にし、バーを１つ進める（省略時は今の段階）</summary>
    Public Sub CountUp(Optional ByVal PI_SyoriNo As Integer = -1)
        ' A negative number keeps the current step; m_Value keeps counting across steps until
        ' SetBarValue or ShowProgress sets it.
        If PI_SyoriNo >= 0 Then SetStep(PI_SyoriNo)
        m_Value += 1
        ShowBar()
    End Sub

    Private Sub SetStep(ByVal PI_SyoriNo As Integer)
        If PI_SyoriNo < 0 Then PI_SyoriNo = 0
        If PI_SyoriNo > m_lblSyori.Count - 1 Then PI_SyoriNo = m_lblSyori.Count - 1
        If PI_SyoriNo <> m_CurStep Then
            m_CurStep = PI_SyoriNo
            ShowStep()
        End If
    End Sub

    Private Sub ShowStep()
        For i As Integer = 0 To m_lblSyori.Count - 1
            Dim nm As String = m_lblSyori(i).Text.Substring(1)
            If i = m_CurStep Then
                m_lblSyori(i).Text = "▶" & nm
                m_lblSyori(i).ForeColor = Color.Black
            Else
                m_lblSyori(i).Text = "　" & nm
                m_lblSyori(i).ForeColor = Color.Gray
            End If
        Next
    End Sub

    Private Sub ShowBar()
        ' The first call turns the marquee into a fixed bar; nothing turns it back.
        If m_Bar.Style <> ProgressBarStyle.Continuous Then
            m_Bar.Style = ProgressBarStyle.Continuous
        End If
        ' Clamps into 0..m_Max; Maximum is at least 1 so a zero maximum still gives a valid, empty
        ' bar with a blank count label.
        Dim v As Integer = Math.Min(Math.Max(0, m_Value), m_Max)
        m_Bar.Minimum = 0
        m_Bar.Maximum = Math.Max(1, m_Max)
        m_Bar.Value = Math.Min(v, m_Bar.Maximum)
        m_lblCount.Text = If(m_Max > 0, String.Format("{0:#,0} / {1:#,0}", v, m_Max), "")
        m_Bar.Refresh()
        m_lblCount.Refresh()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        ' Only records the request and disables the button against repeat clicks; the running work
        ' has to poll CancelClicked.
        m_CancelClicked = True
        m_btnCancel.Enabled = False
    End Sub
End Class
