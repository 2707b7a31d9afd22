' Builds the customer copy dialog by giving SlipCopyForm its captions, the source customer line
' and the default target, all read from g_CopySetting, plus a lookup function. The Old_* and New_*
' fields must be filled before New, since they are read and trimmed only once here. The lookup
' returns 1 with a message on a failed search and 0 after storing the found customer.
Option Explicit On

''' <summary>
''' 入金入力 複写先得意先指定。F10 複写が g_CopySetting に複写元（Old_*）と既定の複写先（New_*）を入れてから
''' New CopyForm(得意先クラス) で開く。形は共通の SlipCopyForm。「OK」で得意先マスタを読んで
''' g_CopySetting.New_TOKSK_CD / New_TOKSK_NM1 / New_TOKSK_NM2 を入れ、DialogResult.OK で閉じる。
''' </summary>
Public Class CopyForm
    Inherits SlipCopyForm

    Public Sub New(ByVal PI_clsToksk As CLS_M32_Toksk)
        MyBase.New(C_MSGBOX_TITLE & " - 複写", "得意先",
                   "複写元得意先　" & g_CopySetting.Old_TOKSK_CD.Trim & "  " & g_CopySetting.Old_TOKSK_NM1.Trim & " " & g_CopySetting.Old_TOKSK_NM2.Trim,
                   g_CopySetting.New_TOKSK_CD.Trim, g_CopySetting.New_TOKSK_NM1.Trim & " " & g_CopySetting.New_TOKSK_NM2.Trim,
                   Function(PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
                       ' A nonzero result from GetOneToksk fails the lookup; if it gave no
                       ' message, a fixed not-found text is returned instead.
                       If PI_clsToksk.GetOneToksk(PI_Cd, PO_ErrMsg) <> 0 Then
                           If PO_ErrMsg = "" Then PO_ErrMsg = "得意先が見つかりません。"
                           Return 1
                       End If
                       With PI_clsToksk.myData
                           g_CopySetting.New_TOKSK_CD = .CD.Trim
                           g_CopySetting.New_TOKSK_NM1 = .NM1.Trim
                           g_CopySetting.New_TOKSK_NM2 = .NM2.Trim
                       End With
                       Return 0
                   End Function)
        ' Limits the entered customer code to 9 characters.
        txtCd.MaxLength = 9
        Me.AcceptButton = btnOk
    End Sub
End Class
