' Extends the GrapeCity numeric editor so that its colors follow focus and read-only state, and so
' that an out-of-range value is corrected when focus leaves. The color setters only record the
' caller's colors in m_Back and m_Fore. ApplyColors then works out the shown colors through
' CtlColor from those, m_Focused and ReadOnly, and OnEnter, OnLeave and OnReadOnlyChanged call it
' on each state change. OnEnter also keeps the value present on entry, which CheckRange puts back
' on leave under the default action. The digit setters reassign Text so the editor takes in the
' current value again under the new field settings.
Option Strict On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' 数値入力欄。色は Ctl_GcColorText と同じ（フォーカス中・入力不可で CtlDef の色）。
''' orgMinValue / orgMaxValue を外れた値はフォーカスが外れるとき orgInvalidValueAction に従って
''' 元に戻す（既定）・クリアする・範囲内に収める。orgDisableArrowKeys が True のとき上下矢印キーで
''' 値を増減せず、KeyDown の代わりに KeyDownArrow を起こす（一覧の中の入力欄で行を移るため）。
''' </summary>
Public Class Ctl_GcColorNum
    Inherits GcNumber

    ''' <summary>orgDisableArrowKeys が True のときの上下矢印キー</summary>
    Public Event KeyDownArrow As KeyEventHandler

    ''' <summary>
    ''' Colors the caller asked for. The base properties hold the state-adjusted colors actually
    ''' shown, so reading BackColor can return a different value from the one just set.
    ''' </summary>
    Private m_Back As Color = Color.Empty
    Private m_Fore As Color = Color.Empty
    Private m_Focused As Boolean = False
    ''' <summary>
    ''' Value at the moment focus arrived and the target of CheckRange's restore branch. When the
    ''' field was empty on entry this stays Nothing, so a restore empties the field again.
    ''' </summary>
    Private m_EnterValue As Decimal? = Nothing
    ''' <summary>
    ''' SetInputFields only ever raises this and never lowers it, so after either setter it is at
    ''' least the input decimal digit count.
    ''' </summary>
    Private m_DisplayDecKeta As Integer = 0

    Public Sub New()
        MyBase.New()
        InitColors()
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
        InitColors()
    End Sub

    ''' <summary>
    ''' The disabled colors are set before ApplyColors because ApplyColors passes them to CtlColor
    ''' as the colors for the read-only state.
    ''' </summary>
    Private Sub InitColors()
        Me.DisabledBackColor = CtlDef.lockedBackColor
        Me.DisabledForeColor = CtlDef.lockedForeColor
        ApplyColors()
    End Sub

#Region "設定"
    ''' <summary>入力できる最小値</summary>
    Public Property orgMinValue As Decimal
        Get
            Return Me.MinValue
        End Get
        Set(value As Decimal)
            Me.MinValue = value
        End Set
    End Property

    ''' <summary>入力できる最大値</summary>
    Public Property orgMaxValue As Decimal
        Get
            Return Me.MaxValue
        End Get
        Set(value As Decimal)
            Me.MaxValue = value
        End Set
    End Property

    ''' <summary>範囲外の値を入力したときの処理</summary>
    Public Property orgInvalidValueAction As ValueProcessOption = ValueProcessOption.Restore

    ''' <summary>True = 上下矢印キーで値を増減しない（KeyDownArrow を起こす）</summary>
    Public Property orgDisableArrowKeys As Boolean = False

    ''' <summary>入力できる整数部の桁数</summary>
    Public Property orgInputIntKeta As Integer
        Get
            Return Me.Fields.IntegerPart.MaxDigits
        End Get
        Set(value As Integer)
            Me.Fields.IntegerPart.MaxDigits = value
        End Set
    End Property

    ''' <summary>入力できる小数部の桁数</summary>
    Public Property orgInputDecKeta As Integer
        Get
            Return Me.Fields.DecimalPart.MaxDigits
        End Get
        Set(value As Integer)
            Me.Fields.DecimalPart.MaxDigits = value
        End Set
    End Property

    ''' <summary>表示する小数部の桁数（SetDisplayFields で設定）</summary>
    Public ReadOnly Property orgDisplayDecKeta As Integer
        Get
            Return m_DisplayDecKeta
        End Get
    End Property

    ''' <summary>入力の桁数を設定する</summary>
    ''' <param name="PI_IntKeta">整数部の桁数</param>
    ''' <param name="PI_DecKeta">小数部の桁数</param>
    ''' <param name="PI_Separator">入力中の桁区切り（"" = なし）</param>
    Public Sub SetInputFields(ByVal PI_IntKeta As Integer, Optional ByVal PI_DecKeta As Integer = 0, Optional ByVal PI_Separator As String = "")
        Me.Fields.IntegerPart.MaxDigits = PI_IntKeta
        Me.Fields.DecimalPart.MaxDigits = Math.Max(0, PI_DecKeta)
        ' Display digits are kept no smaller than input digits. For example, display 1 followed by
        ' input 3 raises the display count to 3.
        If m_DisplayDecKeta < Me.Fields.DecimalPart.MaxDigits Then m_DisplayDecKeta = Me.Fields.DecimalPart.MaxDigits
        ' Reassigning Text to itself makes the editor apply the new digit limits to the value it
        ' already holds.
        Me.Text = Me.Text
    End Sub

    ''' <summary>表示の書式を設定する</summary>
    ''' <param name="PI_DecKeta">表示する小数部の桁数</param>
    ''' <param name="PI_Separator">桁区切り（"" = なし）</param>
    Public Sub SetDisplayFields(ByVal PI_DecKeta As Integer, Optional ByVal PI_Separator As String = ",")
        ' Negative counts become 0.
        m_DisplayDecKeta = Math.Max(0, PI_DecKeta)
        Me.DisplayFields.Clear()
        ' Only the first character of the separator is used, and empty or Nothing gives ChrW(0),
        ' meaning no grouping. For example, "," groups as 1,234 and "" shows 1234.
        Me.Fields.IntegerPart.GroupSeparator = If(String.IsNullOrEmpty(PI_Separator), ChrW(0), PI_Separator(0))
        ' Input decimal digits are widened to match the display. For example, display 2 with input
        ' 0 makes input 2, so every shown decimal place can also be typed.
        If Me.Fields.DecimalPart.MaxDigits < m_DisplayDecKeta Then Me.Fields.DecimalPart.MaxDigits = m_DisplayDecKeta
        Me.Text = Me.Text
    End Sub

    ''' <summary>ドロップダウンを開いているか</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DroppedDown As Boolean
        Get
            Return IsDropDownOpen
        End Get
        Set(value As Boolean)
            ' ToggleDropDown flips the state, so it is called only when the requested state
            ' differs from the current one. Otherwise setting True on an open dropdown would close
            ' it.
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
            ' Only the request is stored; ApplyColors decides what is shown from focus and
            ' ReadOnly.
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

    ''' <summary>
    ''' Back color depends on focus and ReadOnly, while fore color depends only on ReadOnly.
    ''' </summary>
    Private Sub ApplyColors()
        MyBase.BackColor = CtlColor.StateBackColor(m_Back, m_Focused, Me.ReadOnly, Me.DisabledBackColor)
        MyBase.ForeColor = CtlColor.StateForeColor(m_Fore, Me.ReadOnly, Me.DisabledForeColor)
    End Sub

    ''' <summary>
    ''' Colors are updated before the base raises ReadOnlyChanged, so handlers of that event already
    ''' see the new colors.
    ''' </summary>
    Protected Overrides Sub OnReadOnlyChanged(e As EventArgs)
        ApplyColors()
        MyBase.OnReadOnlyChanged(e)
    End Sub
#End Region

    Protected Overrides Sub OnEnter(e As EventArgs)
        m_Focused = True
        ' Captured before the base raises Enter, so it is the value from before any Enter handler
        ' changes it.
        m_EnterValue = Me.Value
        ApplyColors()
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        m_Focused = False
        ' Runs before ApplyColors and the base Leave, so Leave handlers see the corrected value.
        CheckRange()
        ApplyColors()
        MyBase.OnLeave(e)
    End Sub

    ''' <summary>入力中の値が範囲外なら orgInvalidValueAction に従って直す</summary>
    Private Sub CheckRange()
        ' Commas are stripped and the text is parsed invariantly, so "1,234.5" becomes 1234.5.
        Dim s As String = MyBase.Text.Replace(",", "").Trim
        Dim d As Decimal
        ' Empty or unparsable text is left as it is; only a parsed number is range-checked.
        If s = "" OrElse Not Decimal.TryParse(s, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint,
                                               Globalization.CultureInfo.InvariantCulture, d) Then Exit Sub
        ' Both bounds are inclusive, so a value equal to MinValue or MaxValue is kept.
        If d >= Me.MinValue AndAlso d <= Me.MaxValue Then Exit Sub
        ' Any action other than Clear or Clamp, including the default, restores the value from
        ' entry.
        Select Case CtlInvalidAction(orgInvalidValueAction)
            Case InvalidAction.Clear
                Me.Value = Nothing
            Case InvalidAction.Clamp
                ' Pulls the value to the nearest bound. For example, with 0 to 100, an input of
                ' 150 becomes 100 and -5 becomes 0.
                Me.Value = Math.Min(Math.Max(d, Me.MinValue), Me.MaxValue)
            Case Else
                Me.Value = m_EnterValue
        End Select
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' KeyData must equal the bare key, so Up or Down with Shift, Ctrl or Alt still goes to the
        ' base.
        If orgDisableArrowKeys AndAlso (e.KeyData = Keys.Up OrElse e.KeyData = Keys.Down) Then
            RaiseEvent KeyDownArrow(Me, e)
            ' Because MyBase.OnKeyDown is skipped, the ordinary KeyDown event is not raised for
            ' these keys; only KeyDownArrow is.
            Exit Sub
        End If
        MyBase.OnKeyDown(e)
    End Sub
End Class
