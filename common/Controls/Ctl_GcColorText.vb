' Extends the GrapeCity text box so that its colors follow focus and read-only state, using the
' same scheme as the numeric field. The color setters record the requested colors, and ApplyColors
' derives the shown colors from them through CtlColor. ApplyColors is called from the constructors
' and on Enter, Leave and ReadOnly changes.
Option Strict On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' 文字入力欄。フォーカス中・入力不可（ReadOnly）のときの色を CtlDef の色に合わせて変える。
''' </summary>
Public Class Ctl_GcColorText
    Inherits GcTextBox

    ''' <summary>
    ''' Requested colors. The base properties keep the derived ones, so the getters return the shown
    ''' color, not the value last set.
    ''' </summary>
    Private m_Back As Color = Color.Empty
    Private m_Fore As Color = Color.Empty
    Private m_Focused As Boolean = False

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

    ''' <summary>ドロップダウンを開いているか</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DroppedDown As Boolean
        Get
            Return IsDropDownOpen
        End Get
        Set(value As Boolean)
            If value <> IsDropDownOpen Then ToggleDropDown()
        End Set
    End Property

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

    ''' <summary>
    ''' The back color reacts to focus and ReadOnly, while the fore color reacts to ReadOnly only.
    ''' </summary>
    Private Sub ApplyColors()
        MyBase.BackColor = CtlColor.StateBackColor(m_Back, m_Focused, Me.ReadOnly, Me.DisabledBackColor)
        MyBase.ForeColor = CtlColor.StateForeColor(m_Fore, Me.ReadOnly, Me.DisabledForeColor)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(e As EventArgs)
        ApplyColors()
        MyBase.OnReadOnlyChanged(e)
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        m_Focused = True
        ApplyColors()
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' The focus flag is cleared before ApplyColors so that the unfocused back color is computed.
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        m_Focused = False
        ApplyColors()
        MyBase.OnLeave(e)
    End Sub
End Class
