Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.CalendarControl
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.MultiRow

Partial Public Class FRM_D33_001
    Inherits MiteRio.FRM_COM01_001
#Region "フォーム初期処理"

#End Region

#Region "spread共通処理（※必要な処理のみPublic/PrivateをOverridesに書き換え）"
#End Region

#Region "別スレッド指定のバックグラウンドワーカー"
#End Region

#Region "GcCheckBox／GcCombo／GcTextで色を制御"
    '一行目

    '二行目

    '証憑

#End Region

#Region "DropDownButtonマウスリーブ処理（移動）"

#End Region

End Class
