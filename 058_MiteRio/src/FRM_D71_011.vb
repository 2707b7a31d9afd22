Option Explicit On

''' <summary>
''' 入金入力 伝票設定。タイトルメニュー「伝票設定」が New FRM_D71_011() で開く（SlipSettingsForm）。
''' MDL_Main.g_Settei の表示設定（Hyoji_ItemValue：新規時に初期表示する電区の明細）と
''' 機能設定（Kinou_ItemValue）をチェックで変え、「OK」で g_Settei に戻して DialogResult.OK で閉じる
''' （保存は呼び出し側の ChangeFromSettei_Hyoji / ChangeFromSettei_Kinou）。
''' </summary>
Public Class FRM_D71_011
    Inherits SlipSettingsForm

    '表示設定の項目名（並びは enmSettei_Hyoji の順、新規時の初期明細の電区）
    Private Shared ReadOnly C_HYOJI_TEXT As String() = {"610:入金", "611:入金戻し", "612:領収書入金", "613:小切手入金", "614:手形入金",
                                                         "617:振込入金", "618:相殺額入金", "61D:当日分返品", "61F:当座入金"}
    '機能設定の項目名（並びは enmSettei_Kinou の順）
    Private Shared ReadOnly C_KINOU_TEXT As String() = {"入力前に伝票一覧選択を行う"}

    Public Sub New()
        MyBase.New(C_MSGBOX_TITLE & " - 伝票設定",
                   C_HYOJI_TEXT.Take(MDL_Main.enmSettei_Hyoji.ListEnd).ToList(), MDL_Main.g_Settei.Hyoji_ItemValue,
                   C_KINOU_TEXT.Take(MDL_Main.enmSettei_Kinou.ListEnd).ToList(), MDL_Main.g_Settei.Kinou_ItemValue)
        Me.HyojiCaption = "初期表示する明細"
        Me.KinouCaption = "機能"
        Me.EnterIsOk = True
        Me.ShowInTaskbar = False
    End Sub

End Class
