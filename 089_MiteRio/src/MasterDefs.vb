''' <summary>
''' Shared definitions for general master screens: the code/name record BnrRecord with its update
''' instruction, enums for update kind, log kind, Excel column format, usage filter and output type,
''' and small lookups over gtypValList value/name lists. Each lookup scans its list in order and
''' returns the first entry whose value matches, or "", -1 or an empty structure when none does.
''' GetComboListVal relies on a combo box's items being in the same order as its list.
''' </summary>
Public Module MasterDefs

    Public Enum defLogFl
        Add = 0
        UpdBefore = 1
        UpdAfter = 2
        Del = 3
    End Enum

    '------------------------------------------------------
    'コード、区分、名称、２名称のストラクチャー;
    '------------------------------------------------------
    Public Structure BnrRecord
        Dim KBN As String   '区分
        Dim CD As String    'コード
        Dim NM As String    '名称
        Dim NM2 As String   '２名称
        Dim TRK_YMD As String  '登録日時
        Dim MNT_YMD As String  '更新日時
        Dim INPMAN As String   '入力者
        Dim INPMAN_RM As String    '最終更新者
        Dim CNTER As Integer   'カウンタ
        Dim KousinSiji As defKousin

        Public Sub Initialize()
            Me.KBN = ""
            Me.CD = ""
            Me.NM = ""
            Me.NM2 = ""
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            Me.INPMAN_RM = ""

            Me.CNTER = -1

            ' A fresh record has KousinSiji set to Skip, the zero value of defKousin, until Add,
            ' Upd or Del is assigned.
            Me.KousinSiji = defKousin.Skip
        End Sub
    End Structure

    '---------------------------------------------------
    'Excel出力列単位になるタイプ
    '---------------------------------------------------
    Public Enum defMstListExcelFormat
        xlGeneral = 1
        xlText = 2
    End Enum

    '------------------------------------------------------
    '汎用マスタ設定変更の単位
    'Del = -1
    'Skip = 0
    'Add = 1
    'Upd = 2
    '------------------------------------------------------
    Public Enum defKousin
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    '子画面に渡す為の構造体
    Public Structure gtypMstErrCheck
        Dim Koumoku As String   'チェック対象項目名
        Dim ErrMsg As String    '不正理由--nothingを返すと正常
        Public Sub SetValue(ByVal PI_Koumoku As String, ByVal PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub
    End Structure


    Public Enum defFindSiyoKbn As Integer
        All = -1        '全てを見る
        SiyoOff = 0     '使用区分Off
        SiyoOn = 1      '使用中
        SiyoOnTeisi = 2 'Onだが停止中
    End Enum
    Public Enum defMstOutListType
        Excel = 0 '0はEXCEL
        Text = 1 '1はTEXT
    End Enum

    '#################################################################
    ' Function  ：GetValListNm
    '  項目           内容
    ' 機能       ：指定されたコードと一致する名称を返す。
    '               見つからない場合は"" を返す。
    ' 返り値     ：名称 文字列
    '#################################################################
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As String
        ' Returns the Name of the first entry whose value equals PI_Val, or "" when none does.
        Dim Index As Integer
        For Index = 0 To PI_List.Count - 1
            If PI_List(Index).value = PI_Val Then
                Return PI_List(Index).Name
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' The integer is turned into text with CStr, so 1 matches "1" but not "01" or " 1".
    ''' </summary>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As Integer) As String
        Dim Index As Integer
        For Index = 0 To PI_List.Count - 1
            If PI_List(Index).value = CStr(PI_Val) Then
                Return PI_List(Index).Name
            End If
        Next
        Return ""
    End Function

    '#################################################################
    ' Function  ：GetValListIdx
    '  項目           内容
    ' 機能       ：指定されたコードと一致するインデックスを返す。
    '               見つからない場合は-1 を返す。
    ' 返り値     ：インデックス
    '#################################################################
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As Integer
        ' Only the search value is trimmed: " 1 " finds an entry "1", but "1" does not find an
        ' entry stored as "1 ".
        Dim Index As Integer
        For Index = 0 To PI_List.Count - 1
            If PI_List(Index).value = Trim(PI_Val) Then
                Return Index
            End If
        Next
        Return -1
    End Function

    '#################################################################
    ' Function  ：GetValListItem
    '  項目           内容
    ' 機能       ：指定されたコードと一致するレコード(構造体ごと)を返す。
    '               見つからない場合は初期値の構造体を返す。
    ' 返り値     ：構造体
    '#################################################################
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As gtypValList
        ' When nothing matches, the returned structure has value and Name set to Nothing, not "".
        Dim Index As Integer
        For Index = 0 To PI_List.Count - 1
            If PI_List(Index).value = PI_Val Then
                Return PI_List(Index)
            End If
        Next
        Return New gtypValList
    End Function
    '#################################################################
    ' Function  ：GetComboListVal
    '  項目           内容
    ' 機能       ：コンボボックスの選択インデックスの値をリスト(PI_List)から
    '               取り出す
    '               見つからない場合は"" を返す。
    ' 返り値     ：値 文字列
    '#################################################################
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), ByVal PI_Combo As GrapeCity.Win.Editors.GcComboBox) As String
        ' Returns "" for a missing combo, no selection (-1) or an index past the list's end.
        ' Otherwise the selected index is used directly as the list index, so the combo items must
        ' be loaded in the same order as PI_List. Example: SelectedIndex 2 with a three-entry list
        ' returns PI_List(2).value.
        If PI_Combo Is Nothing Then
            Return ""
        ElseIf PI_Combo.SelectedIndex = -1 Then
            Return ""
        ElseIf PI_Combo.SelectedIndex >= PI_List.Count Then
            Return ""
        Else
            Return PI_List(PI_Combo.SelectedIndex).value
        End If
    End Function

    '使用区分(フィルタ用)定数
    Public Structure gtypValList
        ''' <summary>
        ''' value is what the lookups above compare; Name is only returned.
        ''' </summary>
        Dim value As String '実際のDB値
        Dim Name As String    '画面表示用名称

    End Structure
    '-----------------------------------------------------------------
    '出力処理専用
    '-----------------------------------------------------------------
    '呼び出し元汎用マスタの種類に寄らず、一覧Excel出力が
    'こなせるように受け渡す用の項目別情報策域の情報
    '-----------------------------------------------------------------
    Public Structure gtypMstListKoumoku
        Dim JpnColNm As String
        Dim SqlColNm As String
        Dim XlsDataType As defMstListExcelFormat
        Dim SyosuKeta As Integer
        Dim FormatStr As String
        Dim checked As Boolean
        ''' <summary>
        ''' Initialize defaults a column to the general Excel format, with no decimal places, no
        ''' format string and checked False.
        ''' </summary>
        Public Sub Initialize()
            Me.JpnColNm = ""                      '--出力する日本語項目名
            Me.SqlColNm = ""                      '--カラム名称
            Me.XlsDataType = defMstListExcelFormat.xlGeneral '--xlvalue
            Me.SyosuKeta = 0
            Me.FormatStr = ""
            Me.checked = False
        End Sub
    End Structure

End Module
