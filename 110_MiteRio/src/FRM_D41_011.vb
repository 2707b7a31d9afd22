' Builds caption lists for the display-item and function-setting panels and passes them, with
' g_Settei's value collections, to the base form's constructor. Each caption comes from mapping an
' index from 0 to Count-1 through HyojiText or KinouText, so captions line up with values by
' position.
Option Strict Off
Option Explicit On

''' <summary>
''' 伝票設定（個人）：表示項目と機能の使用有無を g_Settei に設定する（OK で DialogResult.OK。SlipSettingsForm）。
''' 呼出元が ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou で画面に反映し、運用情報へ書き込む。
''' </summary>
Public Class FRM_D41_011
    Inherits SlipSettingsForm

    Private Const C_GAMEN_NAME As String = "伝票設定"

    Public Sub New()
        ' Only the item-name counts are read here; the names themselves are not used for captions.
        MyBase.New(C_GAMEN_NAME, Texts(g_Settei.Hyoji_ItemName.Count, AddressOf HyojiText), g_Settei.Hyoji_ItemValue,
                   Texts(g_Settei.Kinou_ItemName.Count, AddressOf KinouText), g_Settei.Kinou_ItemValue)
        Me.HyojiCaption = "表示項目"
        Me.KinouCaption = "機能設定"
        Me.EnterIsOk = True
    End Sub

    ''' <summary>
    ''' Returns one string per index in ascending order; for example, a count of 4 gives four
    ''' captions, and a count of zero or less gives an empty list.
    ''' </summary>
    Private Shared Function Texts(ByVal PI_Count As Integer, ByVal PI_Text As Func(Of Integer, String)) As List(Of String)
        Dim lst As New List(Of String)
        For i As Integer = 0 To PI_Count - 1
            lst.Add(PI_Text(i))
        Next
        Return lst
    End Function

    '表示項目の一覧テキスト（enmSettei_Hyoji の順）
    Private Shared Function HyojiText(ByVal PI_Idx As Integer) As String
        Select Case PI_Idx
            Case MDL_Main.enmSettei_Hyoji.Hyoji_TEKIYOU : Return "摘要"
            Case MDL_Main.enmSettei_Hyoji.Hyoji_SELL_BY_YMD : Return "賞味期限"
            Case MDL_Main.enmSettei_Hyoji.Hyoji_IRI_CASE : Return "入数/ｹｰｽ"
            Case MDL_Main.enmSettei_Hyoji.Hyoji_JUR : Return "重量"
        End Select
        ' An index outside the four cases falls through to an empty caption.
        Return ""
    End Function

    '機能設定の一覧テキスト（enmSettei_Kinou の順）
    Private Shared Function KinouText(ByVal PI_Idx As Integer) As String
        Select Case PI_Idx
            Case MDL_Main.enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI : Return "伝票No入力時に伝票参照を表示する"
        End Select
        Return ""
    End Function

End Class
