' A GcComboBox that uses the shared read-only and focus colours, and adds rows by display text
' with a value carried in Tag. The BackColor and ForeColor setters only store the colours asked
' for. ApplyColors works out the shown colours from them whenever focus or ReadOnly changes.
Option Strict On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' コンボボックス。色は Ctl_GcColorText と同じ（フォーカス中・入力不可で CtlDef の色）。
''' AddList(表示名, 値) で一行を加える（値は ListItem.Tag に入る）。
''' </summary>
Public Class Ctl_GcColorCombo
    Inherits GcComboBox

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
        ' Disabled list items use the same locked colours as the box itself.
        Me.ListDisabledItemStyle.BackColor = CtlDef.lockedBackColor
        Me.ListDisabledItemStyle.ForeColor = CtlDef.lockedForeColor
        ApplyColors()
    End Sub

    ''' <summary>リストに一行を加える</summary>
    ''' <param name="PI_Text">表示名</param>
    ''' <param name="PI_Tag">値（ListItem.Tag）</param>
    Public Sub AddList(ByVal PI_Text As String, ByVal PI_Tag As Object)
        ' Each row has one sub-item holding the display text, aligned middle-left. The value is
        ' kept in Tag, so callers read it from the selected item's Tag, not its text.
        Dim item As New ListItem(New SubItem(PI_Text, "", ContentAlignment.MiddleLeft, False, True))
        item.Tag = PI_Tag
        Me.Items.Add(item)
    End Sub

#Region "色"
    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            ' Only the request is stored; while focused or read-only the shown colour stays the
            ' state colour.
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
        ' Read-only takes precedence over focus, so a focused read-only combo shows the locked
        ' colour.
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
        ApplyColors()
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        m_Focused = False
        ApplyColors()
        MyBase.OnLeave(e)
    End Sub
End Class
