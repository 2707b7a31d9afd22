' Declares two enumerations for the budget registration form: MyMode, a private set of screen
' states with explicit values 0 to 3, and enmCol, a public set of zero-based column positions.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class BudgetRegistrationForm
    Inherits FRM_COM01_001

#Region "システム列挙定数(Enum)"
    Private Enum MyMode

        ''' <summary>初期表示エラー</summary>
        InitErr = 0

        ''' <summary>初期表示</summary>
        Init = 1

        ''' <summary>確定済み</summary>
        Kakutei = 2

        ''' <summary>確定済み(データ変更)</summary>
        KakuteiChangeed = 3

    End Enum

#End Region

#Region "列挙体・・・光速入力"
    ''' <summary>
    ''' Only HenkoFlg has an explicit value (0), and each later member is one more than the one
    ''' before it.
    ''' </summary>
    Public Enum enmCol As Integer
        HenkoFlg = 0
        TaisyoCd
        TaisyoRm
        Kikaku
        SeqskRm
        UriAraFl
        NenYosan
        TukiYosan1
        TukiYosan2
        TukiYosan3
        TukiYosan4
        TukiYosan5
        TukiYosan6
        TukiYosan7
        TukiYosan8
        TukiYosan9
        TukiYosan10
        TukiYosan11
        ''' <summary>
        ''' TukiYosan1 through TukiYosan12 take values 7 to 18, so Cnter, declared next, gets 19,
        ''' which equals the number of members before it.
        ''' </summary>
        TukiYosan12

        'カウンター
        Cnter
    End Enum
#End Region

End Class
