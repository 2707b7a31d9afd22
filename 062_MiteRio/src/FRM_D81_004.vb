''' <summary>
''' 複写：複写先の仕入先を指定する。形は共通の SlipCopyForm（F5 でも OK）。
''' 指定された仕入先は MDL_Main.g_CopySetting.New_SIRSK_CD / NM1 / NM2 に返す。
''' </summary>
Public Class FRM_D81_004
    Inherits SlipCopyForm

    Private Const C_GAMEN_NAME As String = "支払入力－複写"

    ''' <summary>
    ''' The lookup function fills g_CopySetting.New_SIRSK_* only on success; the caption texts are
    ''' read from g_CopySetting once, here.
    ''' </summary>
    Public Sub New(ByVal PI_clsSirsk As CLS_M42_Sirsk)
        MyBase.New(C_GAMEN_NAME, "仕入先",
                   "複写元 仕入先：" & Trim(MDL_Main.g_CopySetting.Old_SIRSK_CD) & " " & Trim(MDL_Main.g_CopySetting.Old_SIRSK_NM1) & " " & Trim(MDL_Main.g_CopySetting.Old_SIRSK_NM2),
                   Trim(MDL_Main.g_CopySetting.New_SIRSK_CD), Trim(MDL_Main.g_CopySetting.New_SIRSK_NM1) & " " & Trim(MDL_Main.g_CopySetting.New_SIRSK_NM2),
                   Function(PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
                       Dim wSirsk As CLS_M42_Sirsk.gtypSirsk = Nothing
                       ' A nonzero result fails the lookup with 1; if no message came back, a
                       ' fixed not-found text is used instead.
                       If PI_clsSirsk.GetOneSirsk_Imp(PI_Cd, wSirsk, PO_ErrMsg, MstDef.defFindSiyoKbn.SiyoOnTeisi) <> 0 Then
                           If PO_ErrMsg = "" Then PO_ErrMsg = "指定された仕入先は存在しません。"
                           Return 1
                       End If
                       With MDL_Main.g_CopySetting
                           .New_SIRSK_CD = Trim(wSirsk.CD)
                           .New_SIRSK_NM1 = Trim(wSirsk.NM1)
                           .New_SIRSK_NM2 = Trim(wSirsk.NM2)
                       End With
                       Return 0
                   End Function)
        btnOk.Text = "OK(F5)"
        ' KeyPreview is needed so F5 reaches this form's KeyDown while the code box has focus.
        Me.KeyPreview = True
    End Sub

    Private Sub FRM_D81_004_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Unlike FRM_D81_002, F5 here is not gated on btnOk.Enabled before PerformClick.
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            btnOk.PerformClick()
        End If
    End Sub

End Class
