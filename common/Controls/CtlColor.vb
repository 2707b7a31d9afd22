' Shared helpers for the Ctl_Gc* editors. StateBackColor and StateForeColor pick a control's
' colour from its read-only, focused or normal state. CtlInvalidAction folds the editor library's
' ValueProcessOption into the three actions the date box carries out.
Option Strict On

Imports GrapeCity.Win.Editors

''' <summary>
''' 入力コントロール（Ctl_Gc*）の状態による色：入力不可（ReadOnly）は DisabledBackColor / DisabledForeColor、
''' フォーカス中は CtlDef.focusBackColor、それ以外は設定された BackColor / ForeColor。
''' </summary>
Friend Module CtlColor

    Friend Function StateBackColor(ByVal normal As Color, ByVal focused As Boolean, ByVal isReadOnly As Boolean, ByVal disabledBack As Color) As Color
        ' Read-only wins over focus, so a focused read-only box still shows the disabled colour.
        If isReadOnly Then Return disabledBack
        If focused Then Return CtlDef.focusBackColor
        ' A colour never set (Empty) falls back to the system window colours, so the box is never
        ' left with an empty colour.
        Return If(normal.IsEmpty, SystemColors.Window, normal)
    End Function

    Friend Function StateForeColor(ByVal normal As Color, ByVal isReadOnly As Boolean, ByVal disabledFore As Color) As Color
        If isReadOnly Then Return disabledFore
        Return If(normal.IsEmpty, SystemColors.WindowText, normal)
    End Function

End Module

''' <summary>範囲外の値を入力したときの処理の分類（ValueProcessOption から）</summary>
Friend Enum InvalidAction
    Restore
    Clear
    Clamp
End Enum

Friend Module CtlInvalid
    ''' <summary>ValueProcessOption を 元に戻す／クリア／範囲内に収める のどれかにする</summary>
    Friend Function CtlInvalidAction(ByVal opt As ValueProcessOption) As InvalidAction
        ' Any option not listed in the two groups, Restore included, maps to Restore, which makes
        ' the caller put back the earlier value.
        Select Case opt
            Case ValueProcessOption.Clear, ValueProcessOption.SetEmpty, ValueProcessOption.Nullify, ValueProcessOption.IsNull,
                 ValueProcessOption.KeepNull, ValueProcessOption.ValueUnassigned, ValueProcessOption.Nothing,
                 ValueProcessOption.Discard, ValueProcessOption.RejectValue, ValueProcessOption.Invalid
                Return InvalidAction.Clear
            Case ValueProcessOption.Clamp, ValueProcessOption.Clip, ValueProcessOption.Coerce, ValueProcessOption.Limit,
                 ValueProcessOption.NearestValue, ValueProcessOption.ReplaceNearestValue, ValueProcessOption.SetMarginValue,
                 ValueProcessOption.SetMaxOrMin, ValueProcessOption.SetRange, ValueProcessOption.Correct,
                 ValueProcessOption.AutoCorrect, ValueProcessOption.Normalize, ValueProcessOption.Normalization,
                 ValueProcessOption.Minimum
                Return InvalidAction.Clamp
            Case Else
                Return InvalidAction.Restore
        End Select
    End Function
End Module
