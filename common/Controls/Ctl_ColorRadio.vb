' A RadioButton that shows CtlDef.focusBackColor while it has focus. Writes to BackColor only
' store m_BaseBackColor, and ApplyBackColor decides what the base control shows. A colour set
' while focused therefore appears only when focus leaves.
Option Strict On

''' <summary>
''' ラジオボタン。フォーカスを持つ間は背景を CtlDef.focusBackColor にする。
''' BackColor に設定した値はフォーカスが外れると戻る。
''' </summary>
Public Class Ctl_ColorRadio
    Inherits System.Windows.Forms.RadioButton

    Private m_BaseBackColor As Color = Color.Empty
    Private m_Focused As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>背景色（設定した値はフォーカスが無いときの色。読むと今の色）</summary>
    Public Overrides Property BackColor As Color
        Get
            ' Reading returns the colour now shown, which is the focus colour while focused, not
            ' the stored value.
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            m_BaseBackColor = value
            ApplyBackColor()
        End Set
    End Property

    Private Sub ApplyBackColor()
        If m_Focused Then
            MyBase.BackColor = CtlDef.focusBackColor
        ElseIf m_BaseBackColor.IsEmpty Then
            MyBase.BackColor = Color.Empty
        Else
            MyBase.BackColor = m_BaseBackColor
        End If
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        m_Focused = True
        ApplyBackColor()
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        m_Focused = False
        ApplyBackColor()
        MyBase.OnLeave(e)
    End Sub
End Class
