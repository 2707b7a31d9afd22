' Holds shared enums, record structures and lookup helpers for master-table maintenance. Value and
' label pairs are kept in List(Of gtypValList), and the helpers search that list in order by
' value, returning the first match or an empty or not-found result. GetComboListVal maps a combo
' box selection back to a value by its position in the same list.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
''' <summary>
'''マスタ関連の共通定義
''' </summary>
Public Module MasterDefinitions
    ''' <summary>
    ''' 更新区分への値
    ''' </summary>
    Public Enum defKousin
        ''' <summary>
        ''' Skip is 0, so an unset enum field reads as Skip, the same value the Initialize methods
        ''' set.
        ''' </summary>
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum
    ''' <summary>
    ''' ログファイル　フラグ
    ''' </summary>
    Public Enum defLogFl
        ''' <summary>
        ''' These members have no explicit values, so they are numbered 0 to 3 in order and
        ''' reordering them changes their numbers.
        ''' </summary>
        Add
        UpdBefore
        UpdAfter
        Del
    End Enum
    '●有効区分検索用
    Public Enum defFindSiyoKbn
        All = -1
        SiyoOff = 0
        SiyoOn = 1
        SiyoOnTeisi = 2
    End Enum
    '一覧表出力列のタイプ(XLSX)
    Public Enum defMstListExcelFormat
        xlGeneral = 1
        xlText = 2
    End Enum
    'マスター一覧表非EXCEL出力時の出力方法
    Public Enum defMstOutListType
        Excel
        Text
    End Enum
    Public Structure gtypValList
        Dim value As String
        Dim Label As String
    End Structure
    ''' <summary>
    ''' Returns the label of the first entry whose value equals PI_Val exactly, or "" when nothing
    ''' matches or the list is empty.
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As String
        Dim ii As Integer

        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = PI_Val Then
                GetValListNm = PI_List(ii).Label
                Exit Function
            End If
        Next ii
        GetValListNm = ""
    End Function
    ''' <summary>
    ''' The integer is compared through CStr, so 5 matches "5" but not "05" or " 5".
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As Integer) As String
        Dim ii As Integer

        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = CStr(PI_Val) Then
                GetValListNm = PI_List(ii).Label
                Exit Function
            End If
        Next ii
        GetValListNm = ""
    End Function
    ''' <summary>
    ''' Only the search value is trimmed, so " 3 " finds an entry stored as "3" but not one stored
    ''' as " 3"; -1 means not found.
    ''' </summary>
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As Integer
        Dim ii As Integer

        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = Trim(PI_Val) Then
                GetValListIdx = ii
                Exit Function
            End If
        Next ii
        GetValListIdx = -1
    End Function
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As gtypValList
        Dim ii As Integer

        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = PI_Val Then
                GetValListItem = PI_List(ii)
                Exit Function
            End If
        Next ii
        ' No match returns a default structure whose value and Label are both Nothing.
        GetValListItem = Nothing
    End Function
    ''' <summary>
    ''' The selected index is used directly as a list position, so the combo items must be in the
    ''' same order as PI_List; a Nothing combo, no selection or an index past the list end gives "".
    ''' </summary>
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), ByVal PI_Combo As GcComboBox) As String
        If PI_Combo Is Nothing Then
            GetComboListVal = ""
        ElseIf PI_Combo.SelectedIndex = -1 Then
            GetComboListVal = ""
        ElseIf PI_Combo.SelectedIndex >= PI_List.Count Then
            GetComboListVal = ""
        Else
            GetComboListVal = PI_List(PI_Combo.SelectedIndex).value
        End If
    End Function
    Public Structure gtypMstListKoumoku
        Dim JpnColNm As String '日本語列ヘッダ
        Dim SqlColNm As String 'SELECT文用項目名
        Dim XlsDataType As defMstListExcelFormat '列全体の書式
        Dim SyosuKeta As Integer     '小数点以下の算出桁数(外税計算以外の場合は0=四捨五入してゼロ件小数点)
        Dim FormatStr As String '数値として出力する場合の表示形式
        Dim checked As Boolean
        Public Sub Initialize()
            JpnColNm = "" : SqlColNm = "" : XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0 : FormatStr = "" : checked = False

        End Sub
    End Structure
    '分類マスタのデータ構造
    Public Structure BannerRecord
        Dim KBN As String           '分類区分
        Dim CD As String            '分類コード
        Dim NM As String            '名称
        Dim NM2 As String           '名称2
        Dim TRK_YMD As String       '登録日時
        Dim MNT_YMD As String       '最終変更日時
        Dim INPMAN As String        '担当者コード
        Dim INPMAN_RM As String     '担当者略称
        Dim CNTER As Integer        'カウンタ
        Dim KousinSiji As defKousin  '更新区分
        ''' <summary>
        ''' データを初期状態に初期化
        ''' </summary>
        Public Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            NM2 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' CNTER -1 marks a record with no version read from the table, as in CompanyRecord.
            CNTER = -1
            KousinSiji = defKousin.Skip
        End Sub
    End Structure
    Public Structure gtypMstErrCheck
        Dim Koumoku As String
        Dim ErrMsg As String
        Public Sub SetValue(PI_Koumoku As String, PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub
    End Structure
End Module
