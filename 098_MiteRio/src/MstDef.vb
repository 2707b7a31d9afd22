' Shared definitions for the master-maintenance code: enums for edit action, usage filter, log
' type, list output type and Excel cell format, plus small structures for list columns, code/name
' pairs, error entries and gtypBnr rows. Its helpers look up names, indexes and items in a
' code/name list (List of gtypValList) by linear search, and read the selected value of a combo
' box whose items are assumed to be in the same order as that list.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports System.Windows.Forms

Public Module MstDef

    ''' <summary>
    ''' Edit action of a row. Skip (0) is what the Initialize methods set, so a freshly reset row is
    ''' neither added, updated nor deleted.
    ''' </summary>
    Public Enum defKousin
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    Public Enum defFindSiyoKbn
        All = -1
        SiyoOff = 0
        SiyoOn = 1
        SiyoOnTeisi = 2
    End Enum

    Public Enum defLogFl
        Add = 0
        UpdBefore = 1
        UpdAfter = 2
        Del = 3
    End Enum

    Public Enum defMstOutListType
        Excel = 0
        Text = 1
    End Enum

    Public Enum defMstListExcelFormat
        'ISO/IEC 29500 のコードをそのまま使用する
        'https://docs.microsoft.com/ja-jp/previous-versions/office/developer/office-2003/ms267416(v=office.11)
        'xlGeneral = 1はExcelのデフォルト
        '2. 文字列(xlText)と設定されたセルに　数値データは数値として認識されて書き込み
        'yy/mm/dd型の文字列は右詰めで数値となる。フォントは明朝体、サイズは11ポイント指定  予め選択されている。 

        xlGeneral = 1
        xlText = 2
    End Enum

    Public Structure gtypMstListKoumoku
        'マスタ一覧の表項目構造体
        Dim JpnColNm As String    '（出力する）日本語のカラム名
        Dim SqlColNm As String  'テーブルのカラム名
        Dim XlsDataType As defMstListExcelFormat
        Dim SyosuKeta As Integer
        Dim FormatStr As String

        Dim checked As Boolean

        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            checked = False
        End Sub
    End Structure

    Public Structure gtypValList
        Dim value As String
        Dim nm As String
    End Structure

    Public Structure gtypBnr
        Dim KBN As String
        Dim CD As String
        Dim NM As String
        Dim NM2 As String
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String

        ''' <summary>
        ''' Initialize sets CNTER to -1, not 0, so a reset row can be told apart from one numbered
        ''' from zero.
        ''' </summary>
        Dim CNTER As Integer

        Dim KousinSiji As defKousin

        Public Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            NM2 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Structure gtypMstErrCheck

        Dim Koumoku As String
        Dim ErrMsg As String

        Public Sub SetValue(ByVal PI_Koumoku As String, ByVal PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub

    End Structure

    ''' <summary>
    ''' PI_Valをキーにコードマスタ内の名称を取り出す
    ''' </summary>
    ''' <param name="PI_List">コードマスタリスト</param>
    ''' <param name="PI_Val">検索キー</param>
    ''' <returns></returns>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As String

        Dim idx As Integer
        For idx = 0 To PI_List.Count - 1
            If PI_List(idx).value = PI_Val Then
                Return PI_List(idx).nm
            End If
        Next
        Return ""

    End Function
    ''' <summary>
    ''' PI_Valをキーにコードマスタ内の名称を取り出す
    ''' </summary>
    ''' <param name="PI_List">コードマスタリスト</param>
    ''' <param name="PI_Val">検索キー</param>
    ''' <returns></returns>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As Integer) As String

        ' Compares against the CStr form of the number, so 5 matches a stored "5" but not "05".
        Dim idx As Integer
        For idx = 0 To PI_List.Count - 1
            If PI_List(idx).value = CStr(PI_Val) Then
                Return PI_List(idx).nm
            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first match, or -1 when none matches. Only the key is
    ''' trimmed, so a stored value with spaces never matches.
    ''' </summary>
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As Integer

        Dim idx As Integer
        For idx = 0 To PI_List.Count - 1
            If PI_List(idx).value = Trim(PI_Val) Then
                Return idx
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' When nothing matches it returns a new gtypValList whose fields are Nothing, not "".
    ''' </summary>
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As gtypValList

        Dim idx As Integer
        For idx = 0 To PI_List.Count - 1
            If PI_List(idx).value = PI_Val Then
                Return PI_List(idx)
            End If
        Next
        Return New gtypValList

    End Function

    ''' <summary>
    ''' Maps the combo's SelectedIndex straight onto PI_List, so the combo items must be in the same
    ''' order as the list. It returns "" for a missing combo, no selection or an index past the end
    ''' of the list.
    ''' </summary>
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), ByVal PI_Combo As GcComboBox) As String

        If PI_Combo Is Nothing Then
            Return ""
        ElseIf PI_Combo.SelectedIndex = -1 Then
            Return ""
        ElseIf PI_Combo.SelectedIndex >= PI_List.Count Then
            Return ""
        End If

        Return PI_List(PI_Combo.SelectedIndex).value

    End Function


End Module
