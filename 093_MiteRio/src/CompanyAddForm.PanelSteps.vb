' Defines the numbered sequence of panels this form steps through, as a private enum nested in the
' partial class.
Partial Public Class CompanyAddForm
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナによって生成されたコード "

#End Region

    '==================================================================================================
    '   定数宣言
    '==================================================================================================

    ''' <summary>
    ''' 表示パネル
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum PnlStep As Integer
        ''' <summary>
        ''' Starting at 0, the unmarked members below count up by one: SetYMD is 1, SetCopyKaisya 2
        ''' and SetCopyMst 3.
        ''' </summary>
        SetKaisya = 0           '会社設定
        SetYMD                  '年月日設定
        SetCopyKaisya           '会社コピー
        SetCopyMst              '会社コピー対象選択
    End Enum

End Class
