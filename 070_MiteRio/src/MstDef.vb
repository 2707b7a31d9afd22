' Shared definitions for master screens: lookups over value/name pairs behind list and combo
' boxes, and the gtypBnr remark record read and written by CLS_M82_Bikou. It also holds small
' enums and structs for log kinds, update instructions, error tracking and master-list export.
' Each lookup scans the list from the start and returns the first match. When nothing matches, it
' returns "", -1 or an empty item.
Imports LornefenFkCm.Com01Def


Public Module MstDef

    ''' <summary>リスト値（コード⇔可変）</summary>
    ''' <remarks></remarks>
    Public Structure gtypValList

        ''' <summary>値（内部値）</summary>
        ''' <remarks></remarks>
        Dim [value] As String

        ''' <summary>表示名称</summary>
        ''' <remarks></remarks>
        Dim [nm] As String
    End Structure

    ''' <summary>リストボックス/コンボボックスより値を検索する</summary>
    ''' <param name="PI_List">リスト値</param>
    ''' <param name="PI_Val">値</param>
    ''' <returns>名称</returns>
    ''' <remarks></remarks>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As String

        Dim i As Integer

        ' An empty list returns ""; with duplicate values the lowest index wins.
        For i = 0 To PI_List.Count - 1
            If PI_List(i).value = PI_Val Then
                GetValListNm = PI_List(i).nm
                Exit Function
            End If
        Next

        GetValListNm = ""

    End Function

    ''' <summary>リストボックス/コンボボックスより名称を取得する</summary>
    ''' <param name="PI_List">リスト値</param>
    ''' <param name="PI_Val">値</param>
    ''' <returns>名称</returns>
    ''' <remarks></remarks>
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As Integer) As String

        Dim i As Integer

        For i = 0 To PI_List.Count - 1
            ' The number is compared as text, so 5 matches "5" but not "05" or " 5".
            If PI_List(i).value = CStr(PI_Val) Then
                GetValListNm = PI_List(i).nm
                Exit Function
            End If
        Next

        GetValListNm = ""

    End Function

    ''' <summary>リストボックス/コンボボックスより値が一致するインデックスを取得する</summary>
    ''' <param name="PI_List">リスト値</param>
    ''' <param name="PI_Val">値</param>
    ''' <returns>インデックス</returns>
    ''' <remarks></remarks>
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As Integer

        Dim i As Integer

        For i = 0 To PI_List.Count - 1
            ' Only PI_Val is trimmed, so " A " finds a stored "A", but a stored value containing
            ' spaces at either end never matches.
            If PI_List(i).value = Trim(PI_Val) Then
                GetValListIdx = i
                Exit Function
            End If
        Next

        GetValListIdx = -1

    End Function

    ''' <summary>リストボックス/コンボボックスより値から該当するアイテムを取得する</summary>
    ''' <param name="PI_List">リスト値</param>
    ''' <param name="PI_Val">値</param>
    ''' <returns>アイテム</returns>
    ''' <remarks></remarks>
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As gtypValList

        Dim i As Integer

        For i = 0 To PI_List.Count - 1
            If PI_List(i).value = PI_Val Then
                GetValListItem = PI_List(i)
                Exit Function
            End If
        Next

        ' When nothing matches, the result is a new item whose value and nm are Nothing rather
        ' than "".
        GetValListItem = New gtypValList

    End Function

    ''' <summary>コンボボックス(GcComboBox)より値を取得する</summary>
    ''' <param name="PI_List">リスト値</param>
    ''' <param name="PI_Combo">コンボボックス<GcComboBox></param>
    ''' <returns>値</returns>
    ''' <remarks></remarks>
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), ByVal PI_Combo As GrapeCity.Win.Editors.GcComboBox) As String
        ' Returns "" when there is no combo, no selection, or an index past the list's end. The
        ' combo's items must be in the same order as PI_List, since index i maps to PI_List(i).
        If PI_Combo Is Nothing Then
            Return ""
        End If
        If PI_Combo.SelectedIndex = -1 Then
            Return ""
        End If
        If PI_Combo.SelectedIndex >= PI_List.Count Then
            Return ""
        End If

        GetComboListVal = PI_List(PI_Combo.SelectedIndex).value

    End Function

#Region "構造体"
    ''' <summary>備考</summary>
    Public Structure gtypBnr
        ''' <summary>区分</summary>
        Dim KBN As String
        ''' <summary>コード</summary>
        Dim CD As String
        ''' <summary>名称</summary>
        Dim NM As String
        ''' <summary>名称２</summary>
        Dim NM2 As String

        ''' <summary>登録日付</summary>
        Public TRK_YMD As String
        ''' <summary>最終更新日付</summary>
        Public MNT_YMD As String
        ''' <summary>入力者</summary>
        Public INPMAN As String
        ''' <summary>入力者備考</summary>
        Public INPMAN_RM As String
        ''' <summary>競合チェック用</summary>
        Dim CNTER As Integer
        ''' <summary>更新指示</summary>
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

            ' -1 is the value FncLockMyRec treats as "skip the counter check", so an initialized
            ' struct passed to FncUpdate updates without a conflict check.
            CNTER = -1
            ' Del is -1 and the following members count up, so Skip is 0, Add 1 and Upd 2; a
            ' struct that was never initialized therefore also holds Skip.
            KousinSiji = defKousin.Skip
        End Sub

    End Structure

    ''' <summary>ログ区分</summary>
    ''' <remarks></remarks>
    Public Enum defLogFl As Integer
        ''' <summary>追加</summary>
        Add
        ''' <summary>更新(更新前)</summary>
        UpdBefore
        ''' <summary>更新(更新後)</summary>
        UpdAfter
        ''' <summary>削除</summary>
        Del
    End Enum

#End Region

    ''' <summary>エラーチェック中の項目のみ保持する構造体</summary>
    Public Structure gtypMstErrCheck
        ''' <summary>エラーをはいている項目名称</summary>
        Dim Koumoku As String
        ''' <summary>エラーメッセージ</summary>
        Dim ErrMsg As String

        ''' <summary>
        ''' Sets the item name and its message in one call.
        ''' </summary>
        Public Sub SetValue(ByVal PI_Koumoku As String, ByVal PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub
    End Structure

    ''' <summary>更新指示</summary>
    Public Enum defKousin As Integer
        ''' <summary>削除</summary>
        Del = -1
        ''' <summary>何もしない</summary>
        Skip
        ''' <summary>追加</summary>
        Add
        ''' <summary>更新</summary>
        Upd
    End Enum

#Region "マスタリスト出力機能用構造体"

    ''' <summary>マスタリスト項目表示選択用構造体</summary>
    ''' <remarks></remarks>
    Public Structure gtypMstListKoumoku

        ''' <summary>項目の日本語名称</summary>
        ''' <remarks></remarks>
        Dim JpnColNm As String

        ''' <summary>項目名称(SQL文)</summary>
        ''' <remarks></remarks>
        Dim SqlColNm As String

        ''' <summary>EXCELデータ型</summary>
        ''' <remarks></remarks>
        Dim XlsDataType As defMstListExcelFormat

        ''' <summary>小数点以下桁数(XlsDataType = xlNumeric の場合のみ)</summary>
        ''' <remarks></remarks>
        Dim SyosuKeta As Integer

        ''' <summary>表示形式(EPPLUS用)</summary>
        ''' <remarks></remarks>
        Dim FormatStr As String

        ''' <summary>チェック状態</summary>
        ''' <remarks></remarks>
        Dim [checked] As Boolean

        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            ' xlGeneral is 1, so it is set explicitly; an uninitialized struct would hold 0, which
            ' is not a member.
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            [checked] = False
        End Sub
    End Structure

    ''' <summary>マスタリスト出力機能　出力形式定義</summary>
    ''' <remarks></remarks>
    Public Enum defMstOutListType As Integer
        ''' <summary>
        ''' Excel is 0 and Text is 1.
        ''' </summary>
        Excel
        Text
    End Enum

    ''' <summary>マスターリスト出力機能　エクセル データ形式定義</summary>
    ''' <remarks></remarks>
    Public Enum defMstListExcelFormat As Integer
        xlGeneral = 1  '標準
        xlText = 2        '文字列
    End Enum

#End Region

    ''' <summary>使用中のみ・停止中のみ・全使用区分</summary>
    Public Enum defFindSiyoKbn As Integer
        ''' <summary>全件</summary>
        All = -1
        ''' <summary>使用区分－無効</summary>
        SiyoOff
        ''' <summary>使用区分－有効</summary>
        SiyoOn
        ''' <summary>使用区分－一時停止</summary>
        SiyoOnTeisi
    End Enum
End Module
