''' <summary>
''' 伝票設定：MDL_Main.g_Settei の表示項目（明細の初期伝区）と機能設定を切り替える（SlipSettingsForm）。
''' OK(F5) で g_Settei に書き戻し、保存は呼出し元（ChangeFromSettei_Hyoji / _Kinou）が行う。
''' </summary>
Public Class FRM_D81_011
    Inherits SlipSettingsForm

    Private Const C_GAMEN_NAME As String = "支払入力－伝票設定"

    Public Sub New()
        ' The base receives the label lists built below together with g_Settei's own value lists,
        ' so g_Settei must be filled before this form is created, and the i-th label pairs with
        ' the i-th value.
        MyBase.New(C_GAMEN_NAME, HyojiText(), g_Settei.Hyoji_ItemValue, KinouText(), g_Settei.Kinou_ItemValue)
        Me.HyojiCaption = "明細に初期表示する伝区"
        Me.KinouCaption = "機能設定"
        Me.F5IsOk = True
        If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
            Me.Note = "担当者別に設定されます"
        Else
            Me.Note = "全社一律に設定されます"
        End If
    End Sub

    '表示設定の一覧テキスト（SteiDef_Hyoji の順の伝区）
    Private Shared Function HyojiText() As List(Of String)
        ' Label i takes the i-th code in this array, which follows SteiDef_Hyoji order: index 0 is
        ' 310 and index 5 is 318. That gives six entries, one for each item Initialize creates.
        Dim denku() As String = {gc_strDENKU_310, gc_strDENKU_312, gc_strDENKU_313, gc_strDENKU_314, gc_strDENKU_317, gc_strDENKU_318}
        Dim lst As New List(Of String)
        For i As Integer = 0 To g_Settei.Hyoji_ItemName.Count - 1
            lst.Add("伝区 " & denku(i))
        Next
        Return lst
    End Function

    '機能設定の一覧テキスト（SteiDef_Kinou の順）
    Private Shared Function KinouText() As List(Of String)
        Dim lst As New List(Of String)
        For i As Integer = 0 To g_Settei.Kinou_ItemName.Count - 1
            ' Only Denno_Hyouji_u produces a label, and an index with no Case adds nothing.
            Select Case i
                Case SteiDef_Kinou.Denno_Hyouji_u
                    lst.Add("登録時に伝票Noを表示する")
            End Select
        Next
        Return lst
    End Function

End Class
