' This part of the tax rate registration form declares the delegate for the AfterBgwKousin event
' and a method that raises it with the form as sender. It also declares the private enums and
' structures the form uses: combo box indexes, screen modes, grid field ids, and the task type and
' result of a background update. typGamenKyoka holds edit, row-add, row-delete and DB-update
' flags, and its Initialize sets all four to True. typBgKousinInfo carries a background update's
' task, result, error text and where focus should return.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

    'デリゲート
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    ''' <summary>バックグラウンド更新の完了を通知する（AfterBgwKousin を発生させる）</summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    'コンボインデックス
    Private Enum CboIdx_Hukbn As Integer
        Karibarai
        Kariuke
    End Enum

    Private Enum CboIdx_ZeiRitKbn As Integer
        Common
        Keigen
    End Enum
    Private Enum CboIdx_Zeibun As Integer
        Uri
        Sir
        YukaSyoken
        Kasidaore
        Sonota
    End Enum

    'モード
    Private Enum MyMode As Integer
        InitErr = 0
        KeyInp = 1
        DataInp = 2
    End Enum

    'UnMatch時の更新モード
    Private Enum bgKousinResult As Integer
        Ok
        Warikomi
        Err
    End Enum

    'UnMatch時の更新モード
    Private Enum bgKousinType As Integer
        Empty
        DataUpdate
    End Enum

    'グリッドフィールドID
    Private Enum FieldId As Integer
        DelChk = 0                      '削除
        SEKOU
        ZEIRIT
        ''' <summary>
        ''' Count_Dsp is 3, the number of fields before it. TIHOURT is explicitly 3 and Dummy 4, so
        ''' both come after those three, and Count_All follows as 5.
        ''' </summary>
        Count_Dsp
        TIHOURT = 3
        Dummy = 4
        Count_All
    End Enum

    '権限区分
    Private Structure typKengen
        Dim Syokai As Boolean           '初回起動権限
        Dim Add As Boolean              '追加権限
        Dim Edit As Boolean             '更新権限
        Dim Delete As Boolean           '削除権限
    End Structure
    Private Structure typGamenKyoka
        Dim EditValue As Boolean        '編集可否
        Dim RowAdd As Boolean           '行追加可否
        Dim RowDel As Boolean           '行削除可否
        Dim DbKousin As Boolean         'DB更新可否
        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            DbKousin = True
        End Sub
    End Structure

    'アンマッチ時の更新処理内容を転送
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim Result As bgKousinResult
        Dim ErrMsg As String
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            ' Result starts as Err, so an update that never sets it is treated as failed rather
            ' than successful.
            Result = bgKousinResult.Err
            ErrMsg = ""
            ' -1 lies outside any valid row or column index, so no cell is targeted until a value
            ' is assigned.
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

End Class
