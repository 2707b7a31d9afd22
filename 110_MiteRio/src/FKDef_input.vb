Public Module FKDef_input

    Private Const C_MODULE_NAME As String = "FKDef_input"

    Public Structure typDef_input_GenZaiko

        Public JituSur As Decimal       'SOH023 ADD 画面上の場所数(実在庫)
        Public JituJur As Decimal       'SOH023 ADD 画面上の重量(実在庫)
        Public YukoSur As Decimal       'SOH023 ADD 画面上の場所数(実在庫有効)
        Public YukoJur As Decimal       'SOH023 ADD 画面上の重量(実在庫有効)
        Public SaiteiZai As Decimal     'SOH023 ADD 在庫数の最低値(実在庫all)
        Public SaidaiZai As Decimal     'SOH023 ADD 在庫数の最高値(実在庫all)

        Public Sub Initialize()
            ' Assigning Nothing to a Decimal gives 0, so this resets every figure to zero.
            JituSur = Nothing                                  'SOH030 ADD
            JituJur = Nothing                                  'SOH030 ADD
            YukoSur = Nothing                                  'SOH030 ADD
            YukoJur = Nothing                                  'SOH030 ADD
            SaiteiZai = Nothing                                'SOH030 ADD
            SaidaiZai = Nothing                                'SOH030 ADD
        End Sub

    End Structure

    ''' <summary>
    ''' The string fields start as Nothing, not empty, and LOT_RENBAN starts as 0 until set.
    ''' </summary>
    Public Structure typDef_input_ZaikoChecked 'SOH035 ADD
        Public SOUKO_CD As String    '倉庫コード
        Public SOUKO_RM As String    '倉庫名略称
        Public HIN_CD As String      '品コード
        Public KJN_YMD As String     '期日
        Public LOT_RENBAN As Integer 'ロット連番
    End Structure

End Module
