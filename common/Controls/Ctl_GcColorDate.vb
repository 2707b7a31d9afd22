' A GcDateTime that uses the shared read-only and focus colours and checks the date range when
' focus leaves. OnEnter saves the value in m_EnterValue. OnLeave runs CheckRange, which parses
' orgMinValue and orgMaxValue; for a date outside them it clears the date, moves it to the crossed
' bound, or puts m_EnterValue back, as CtlInvalidAction decides. Text reads the date as yyyyMMdd,
' or in the Fields pattern, and Number reads it as yyyyMMddHHmmss.
Option Strict On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' 日付入力欄（yyyy/MM/dd）。色は Ctl_GcColorText と同じ（フォーカス中・入力不可で CtlDef の色）。
''' orgMinValue / orgMaxValue（"yyyy/MM/dd"）を外れた日付はフォーカスが外れるとき
''' orgInvalidValueAction に従って元に戻す（既定）・クリアする・範囲内に収める。
''' </summary>
Public Class Ctl_GcColorDate
    Inherits GcDateTime

    Private m_Back As Color = Color.Empty
    Private m_Fore As Color = Color.Empty
    Private m_Focused As Boolean = False
    Private m_EnterValue As Date? = Nothing
    ''' <summary>
    ''' The bounds are stored as text and parsed only at each check, so a malformed value is not
    ''' rejected when it is set.
    ''' </summary>
    Private m_MinValue As String = "0001/01/01"
    Private m_MaxValue As String = "9999/12/31"

    Public Sub New()
        MyBase.New()
        InitColors()
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
        InitColors()
    End Sub

    Private Sub InitColors()
        Me.DisabledBackColor = CtlDef.lockedBackColor
        Me.DisabledForeColor = CtlDef.lockedForeColor
        ApplyColors()
    End Sub

#Region "設定"
    ''' <summary>入力できる最小の日付（yyyy/MM/dd）</summary>
    Public Property orgMinValue As String
        Get
            Return m_MinValue
        End Get
        Set(value As String)
            m_MinValue = value
        End Set
    End Property

    ''' <summary>入力できる最大の日付（yyyy/MM/dd）</summary>
    Public Property orgMaxValue As String
        Get
            Return m_MaxValue
        End Get
        Set(value As String)
            m_MaxValue = value
        End Set
    End Property

    ''' <summary>範囲外の日付を入力したときの処理</summary>
    Public Property orgInvalidValueAction As ValueProcessOption = ValueProcessOption.Restore

    ''' <summary>日時を数値 yyyyMMddHHmmss で（空は 0）</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Number As Decimal
        Get
            If Not Me.Value.HasValue Then Return 0D
            ' The 14-digit string is parsed with the invariant culture, so the result does not
            ' depend on machine settings. The time is included, so a date at midnight ends in six
            ' zeros.
            Return Decimal.Parse(Me.Value.Value.ToString("yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture), Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    ''' <summary>
    ''' 日付を yyyyMMdd で（空は ""）。画面には yyyy/MM/dd で出し、呼び出し側は 8 桁の日付文字列として
    ''' 比べ・保存し、Com06_DayFmt で / 付きに直す。yyyyMMdd と yyyy/MM/dd のどちらでも設定できる。
    ''' コードが入力フィールド（Fields）を決めた欄はその形で（月・日なら MM月dd日、年・月なら yyyyMM）。
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Text As String
        Get
            ' No date, or the shown text being replaced: the base text ("" unless the box is being typed in, or its
            ' shown text, which Mono's TextBox compares a new text with; "" here would keep a cleared date shown,
            ' the date as the fields write it would keep the old text when it reads the same)
            If Not Me.Value.HasValue OrElse Me.UpdatingText Then Return MyBase.Text
            ' With no Fields the format is yyyyMMdd; otherwise the field patterns are joined in
            ' order to form the format string.
            Return Me.Value.Value.ToString(If(Me.Fields.Count = 0, "yyyyMMdd", String.Concat(Me.Fields)), Globalization.CultureInfo.InvariantCulture)
        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>カレンダーを開いているか</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DroppedDown As Boolean
        Get
            Return IsDropDownOpen
        End Get
        Set(value As Boolean)
            ' Toggling only when the state differs keeps a set to the current state from closing
            ' or reopening the calendar.
            If value <> IsDropDownOpen Then ToggleDropDown()
        End Set
    End Property
#End Region

#Region "色"
    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            m_Back = value
            ApplyColors()
        End Set
    End Property

    Public Overrides Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            m_Fore = value
            ApplyColors()
        End Set
    End Property

    Private Sub ApplyColors()
        MyBase.BackColor = CtlColor.StateBackColor(m_Back, m_Focused, Me.ReadOnly, Me.DisabledBackColor)
        MyBase.ForeColor = CtlColor.StateForeColor(m_Fore, Me.ReadOnly, Me.DisabledForeColor)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(e As EventArgs)
        ApplyColors()
        MyBase.OnReadOnlyChanged(e)
    End Sub
#End Region

    Protected Overrides Sub OnEnter(e As EventArgs)
        m_Focused = True
        ' The snapshot is nullable, so a box that was empty on entry is restored to empty.
        m_EnterValue = Me.Value
        ApplyColors()
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        m_Focused = False
        ' CheckRange runs after the base Leave handling, and ApplyColors then restores the
        ' unfocused colours.
        MyBase.OnLeave(e)
        CheckRange()
        ApplyColors()
    End Sub

    ''' <summary>日付が範囲外なら orgInvalidValueAction に従って直す</summary>
    Private Sub CheckRange()
        ' An empty date is never out of range.
        If Not Me.Value.HasValue Then Exit Sub
        ' Only the date part is compared, so a time of day on the last allowed date still passes.
        Dim d As Date = Me.Value.Value.Date
        Dim dMin As Date = Date.MinValue
        Dim dMax As Date = Date.MaxValue.Date
        ' If orgMinValue does not parse, TryParseExact leaves dMin at Date.MinValue, which means
        ' no lower bound. dMax has to be reset to the last day by hand when it fails.
        Date.TryParseExact(m_MinValue, "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dMin)
        If Not Date.TryParseExact(m_MaxValue, "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dMax) Then dMax = Date.MaxValue.Date
        ' The bounds are inclusive, so a date equal to either one is kept.
        If d >= dMin AndAlso d <= dMax Then Exit Sub
        Select Case CtlInvalidAction(orgInvalidValueAction)
            Case InvalidAction.Clear
                Me.Value = Nothing
            Case InvalidAction.Clamp
                ' Clamp moves the date to the bound it crossed: before the minimum it becomes the
                ' minimum, after the maximum it becomes the maximum.
                Me.Value = If(d < dMin, dMin, dMax)
            Case Else
                ' Restore and any unmapped option put back the value from focus entry, which may
                ' be empty.
                Me.Value = m_EnterValue
        End Select
    End Sub
End Class

''' <summary>
''' 日付入力欄（書式はデザイナの Fields / DisplayFields で決める）。他は Ctl_GcColorDate と同じ。
''' </summary>
Public Class Ctl_GcColorDate_NoFormat
    Inherits Ctl_GcColorDate

    ''' <summary>
    ''' Both constructors only pass through to Ctl_GcColorDate, so colour and range behaviour are
    ''' the same as the base.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
    End Sub
End Class
