' Declares the shared types for this form: callback delegates for after background work,
' permission and screen-allowance flag records, the screen mode values, the column index map for
' the spread grid, and the state records for a background update task and a background launch
' task. Each state record has an Initialize method that resets every field to a known starting
' value.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Spreadsheet
Imports GrapeCity.Win.Spread

Partial Public Class AccountItemForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' The sender is passed ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    '----------------------------------------------
    Private Structure typKengen
        Public CanView As Boolean
        Public Excute As Boolean
    End Structure

    Private Structure typGamenKyoka
        Public EditValue As Boolean
        Public DbKousin As Boolean

        ''' <summary>
        ''' Sets both flags to True, which allows editing and database updates; before this is
        ''' called, VB gives the fields their default of False.
        ''' </summary>
        Public Sub Initialize()
            EditValue = True
            DbKousin = True
        End Sub
    End Structure

    Private Enum MyMode As Integer
        InitErr = 0
        KeyInp = 1
        DataInp = 2
    End Enum

    '---------------------------------------------------
    ' スプレッドの列番号(列位置調整を想定し定数設定)
    '---------------------------------------------------
    Private Enum FieldId As Integer  '項目名と列位置の関連テーブル…レイアウトデザイナーDGにも同じ定義あり!!入替注意！
        ''' <summary>
        ''' Values count up from 0, so DENKU_CD is column 0 and KASI_HJO is column 14.
        ''' </summary>
        DENKU_CD
        DENKU_RM
        GENKAKE_FL_NM
        EdtBtn
        DelChk
        KARI_BMN_FL
        KARI_BMN
        KARI_KMK
        KARI_HJO_FL
        KARI_HJO
        KASI_BMN_FL
        KASI_BMN
        KASI_KMK
        KASI_HJO_FL
        KASI_HJO

        '画面に出すのは上まで
        Count_Dsp
        ''' <summary>
        ''' Count_Dsp is 15, the number of displayed columns; Dummy reuses index 15, so Count_All of
        ''' 16 leaves room for one field that is not shown.
        ''' </summary>
        Dummy = Count_Dsp
        Count_All = 16 'グリッドlのフィールド数
    End Enum

#Region "非同期処理周り"

    Private Enum bgKousinType As Integer
        Empty = 0                            '初期状態（データなし）
        DataUpdate                   '本処理：データ更新
    End Enum


    Private Enum bgKousinResult As Integer
        Ok = 0
        ''' <summary>
        ''' Warikomi is 1 and Err is 2.
        ''' </summary>
        Warikomi
        Err
    End Enum


    Private Structure typBgKousinInfo
        Public TaskType As bgKousinType
        Public MaintenanceDate As String
        Public Result As bgKousinResult
        Public ErrMsg As String

        Public FocusRow As Integer      'フォーカス設定行
        Public FocusCol As Integer      'フォーカス設定列
        Public FocusCtl As Control      'フォーカス設定コントロール名

        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            MaintenanceDate = ""
            ' Result starts as Err, so a run that never sets Result reads as a failure.
            Result = bgKousinResult.Err
            ErrMsg = ""
            ' A value of -1 means no focus row or column has been chosen.
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure


    Private Enum bgKickType As Integer
        Empty = 0                            'データなし
    End Enum


    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum


    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TagerPdId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        ''' <summary>
        ''' Both outcome flags start as False until the entry and launch steps succeed.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

#End Region

End Class
