' Loads several company-scoped master tables into two parallel outputs: a caller-owned array of
' row structures and, when one is passed, a colour combo box whose items are added in the same
' order. Each Set*Lst function clears both outputs and optionally seeds a blank entry at index 0.
' It then builds a SELECT by string concatenation, runs it through the shared gcnnMain connection
' into a DataSet, and copies the rows into the array and the combo; it returns 0 on success, 15
' when the adapter reports Inv, and -255 otherwise with PO_ErrMsg set. The matching Get*Idx
' function is called afterwards with that same array to turn a code back into an array index by
' linear search, so combo positions and array indexes line up only when one call filled both.
' Every query except the tax one is limited to the company code in gstrKaiCd.
Imports GrapeCity.Win.Editors
Imports System.Windows.Forms
Imports System.Data.SqlClient

Module FK07

    '---------------------------------------------------------------------------
    '   モジュール定数定義
    '---------------------------------------------------------------------------
    Private Const C_MODULE_NAME As String = "MDL_FK07"

    '---------------------------------------------------------------------------
    '
    '   FK07：伝区マスタアクセス
    '
    '---------------------------------------------------------------------------
    Structure gtypFK07Denku         '伝区ﾃﾞｰﾀ(M06_DENKU)
        Dim DENKU_CD As String              '0.伝区ｺｰﾄﾞ
        Dim DENKU_NM As String              '1.伝区名称
        Dim DENKU_RM As String              '2.伝区略名
        Dim ZEIDEN_FL As FKDef.genmZeidenFl '3.税伝区分
        Dim TANKA_UPD_FL As FKDef.genmTankaUpdFl '4.単価更新区分
        Dim GYOMU_FL As FKDef.genmGyomuFl   '5.業務区分
        Dim GENKAKE_FL As FKDef.genmGenKakeFl '6.原価掛率区分
        Dim SUR_FUGO As Integer             '7.数量符号
        Dim TANKA_FUGO As Integer           '8.単価符号
        Dim KNG_FUGO As Integer             '9.金額符号
        Dim BNR_FUGO As Integer             '10.部門符号
        Dim URIK_FUGO As Integer            '11.売上原価符号
        Dim KAIK_FUGO As Integer            '12.買掛原価符号
        Dim ZAIK_FUGO As Integer            '13.在庫増減符号
        Dim SIWAKE_FL As FKDef.genmSiwakeFl  '14.仕訳自動作成区分
        Dim UTIWAKE_FL As FKDef.genmUtiwakeFl  'N対N仕訳区分
        Dim SIYO_KBN As FKDef.genmSiyoKbn   '処理区分
        ''' <summary>
        ''' Resets every field to an empty string, zero or the enum member shown. FK07_SetDenkuLst
        ''' calls it for the optional blank entry at index 0 and again on each slot before a row is
        ''' copied in, so every element starts from the same defaults.
        ''' </summary>
        Sub Initialize()
            DENKU_CD = ""       '0.伝区ｺｰﾄﾞ
            DENKU_NM = ""       '1.伝区名称
            DENKU_RM = ""       '2.伝区略名
            ZEIDEN_FL = FKDef.genmZeidenFl.NrmLine '3.税伝区分
            TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi '4.単価更新区分
            GYOMU_FL = 0        '5.業務区分
            GENKAKE_FL = FKDef.genmGenKakeFl.None '6.原価掛率区分
            SUR_FUGO = 0        '7.数量符号
            TANKA_FUGO = 0      '8.単価符号
            KNG_FUGO = 0        '9.金額符号
            BNR_FUGO = 0        '10.部門符号
            URIK_FUGO = 0       '11.売上原価符号
            KAIK_FUGO = 0       '12.買掛原価符号
            ZAIK_FUGO = 0       '13.在庫増減符号
            SIWAKE_FL = FKDef.genmSiwakeFl.Nasi '14.仕訳自動作成区分
            UTIWAKE_FL = FKDef.genmUtiwakeFl.Nasi 'N対N仕訳区分
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff '処理区分
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 after filling PO_Denku and the combo from C06_DENKU rows of the current company,
    ''' ordered by DENKU_CD. It returns 15 when the adapter reports Inv, and -255 on any other
    ''' adapter result or exception, with PO_ErrMsg holding the reason. PI_SiyoKbn defaults to 1,
    ''' and -1 removes the SIYO_KBN filter; unlike most list loaders here, PI_FirstBlank defaults to
    ''' False.
    ''' </summary>
    Function FK07_SetDenkuLst(ByVal PI_DenBnrCd As String, ByRef PO_Denku() As gtypFK07Denku, _
                                ByRef PO_CboBox As Ctl_GcColorCombo, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_SiyoKbn As Integer = 1, _
                                Optional ByVal PI_OtherCond As String = "", _
                                Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        '-----------------------------------------------------------------------------
        '機能      :伝区マスタの読込及び配列、コンボボックスへのセット
        '
        'P1.PI_DenBnrCd   : I/ 伝票番号分類コード
        'P2.PO_Denku()     : O/ 伝区テーブル
        'P3.PO_CboBox     : O/ コンボボックス名称
        'P4.PO_ErrMsg     : O/ エラーメッセージ
        'P5.PI_SiyoKbn    : I/ 処理区分  省略／1->使用可扱いのデータのみ抽出 2->使用不能扱いのデータのみ抽出
        ' : I/ -1->使用可扱い、使用不能扱いの両方を抽出
        'P6.PI_OtherCond  : I/ 抽出条件（省略可）
        'P7.PI_FirstBlank : I/ 先頭に空行を準備するか（省略可）
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_SetDenkuLst"

        Dim SQLStr As String

        Dim ADR As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim DR As DataRow
        Dim i As Integer
        Dim idx As Integer

        ' -255 is the result on every path that leaves through Exit Try or the Catch; only a full
        ' pass sets 0, and only the Inv case returns early with 15.
        FK07_SetDenkuLst = -255

        Try

            'リストのクリア
            PO_ErrMsg = ""
            ' Both outputs are wiped before the query runs, so after any failure the caller never
            ' keeps the previous list. With PI_FirstBlank the array is then rebuilt holding only
            ' the blank entry.
            PO_Denku = Nothing
            If PO_CboBox IsNot Nothing Then
                PO_CboBox.Items.Clear()
            End If

            If PI_FirstBlank = True Then
                ReDim PO_Denku(0)
                PO_Denku(0).Initialize()
                If PO_CboBox IsNot Nothing Then
                    ' The empty item keeps combo index 0 paired with the blank array element 0, so
                    ' later items and array elements share the same positions.
                    PO_CboBox.AddList("", "")
                End If
            End If

            '且つ  (   会社コードで抽出

            '■検索文の作成
            SQLStr = ""
            SQLStr += "SELECT"
            SQLStr += " C06.* "
            SQLStr += "FROM"
            SQLStr += " C06_DENKU AS C06 "
            ' Each optional clause below ends in AND and the company clause always closes the
            ' chain, so the WHERE stays valid whichever optional clauses are skipped.
            SQLStr += "WHERE"

            ' A blank or whitespace-only PI_DenBnrCd drops this filter entirely. Single quotes in
            ' the value are doubled so that it stays inside its string literal.
            If Trim(PI_DenBnrCd) <> "" Then
                SQLStr += " C06.DEN_BNR_CD = '" & Replace(PI_DenBnrCd, "'", "''") & "' AND"
            End If

            ' Worked example: the default 1 adds " C06.SIYO_KBN = 1 AND" and 2 adds "= 2 AND"; -1
            ' adds nothing, so rows of every SIYO_KBN value are read.
            If PI_SiyoKbn <> -1 Then
                SQLStr += " C06.SIYO_KBN = " & PI_SiyoKbn & " AND"
            End If

            If PI_OtherCond <> "" Then
                ' The extra condition is inserted verbatim, so it must be a complete boolean
                ' expression and may use the C06 alias. The parentheses keep any OR inside it from
                ' escaping the surrounding AND chain.
                SQLStr += " (" & PI_OtherCond & ") AND"
            End If

            SQLStr += " C06.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            SQLStr += "ORDER BY"
            SQLStr += " C06.DENKU_CD "

            '■クエリー実行
            DS = New DataSet
            ADR = gcnnMain.ExecuteAdapter(SQLStr, DS, "")
            If ADR <> Com01Def.Com01Err.Ok Then
                ' The early Return still runs the Finally block that disposes DS. PO_ErrMsg stays
                ' empty, and with PI_FirstBlank the array and combo keep just the blank entry.
                If ADR = Com01Def.Com01Err.Inv Then
                    Return 15  '該当なし
                End If
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                ' Leaves the result at -255 with the failure message set, and the outputs stay as
                ' cleared above.
                Exit Try
            End If

            If PI_FirstBlank = True Then
                ' Preserve keeps the blank entry at 0 while growing the array to Rows.Count + 1.
                ' idx starts at 0 and is incremented before use, so with 3 rows the array has
                ' indexes 0..3 and the rows land at 1, 2 and 3.
                ReDim Preserve PO_Denku(DS.Tables(0).Rows.Count)
                idx = 0
            Else
                ' Without a blank entry the array is sized exactly to the row count, and idx
                ' starts at -1 so the first row lands at index 0.
                ReDim PO_Denku(DS.Tables(0).Rows.Count - 1)
                idx = -1
            End If
            For i = 0 To DS.Tables(0).Rows.Count - 1
                idx += 1
                DR = DS.Tables(0).Rows(i)
                With PO_Denku(idx)
                    ' Clears the slot before copying, so each element starts from the structure
                    ' defaults.
                    .Initialize()
                    ' Stored strings are trimmed, so that space-padded column values compare equal
                    ' to the trimmed code that FK07_GetDenkuIdx searches for.
                    .DENKU_CD = Trim(CStr(DR.Item("DENKU_CD")))
                    .DENKU_NM = Trim(CStr(DR.Item("DENKU_NM")))
                    .DENKU_RM = Trim(CStr(DR.Item("DENKU_RM")))
                    ' Each flag column goes through CInt and is then cast to its enum; the number
                    ' is not checked against the enum's members. A NULL in any column read here
                    ' makes the conversion throw, which ends the load in the Catch with -255 and a
                    ' partly filled array.
                    .ZEIDEN_FL = CType(CInt(DR.Item("ZEIDEN_FL")), FKDef.genmZeidenFl)
                    .TANKA_UPD_FL = CType(CInt(DR.Item("TANKA_UPD_FL")), FKDef.genmTankaUpdFl)

                    .GYOMU_FL = CType(CInt(DR.Item("GYOMU_FL")), FKDef.genmGyomuFl)
                    .GENKAKE_FL = CType(CInt(DR.Item("GENKAKE_FL")), FKDef.genmGenKakeFl)
                    .SUR_FUGO = CInt(DR.Item("SUR_FUGO"))
                    .TANKA_FUGO = CInt(DR.Item("TANKA_FUGO"))
                    .KNG_FUGO = CInt(DR.Item("KNG_FUGO"))
                    .BNR_FUGO = CInt(DR.Item("BNR_FUGO"))
                    .URIK_FUGO = CInt(DR.Item("URIK_FUGO"))
                    .KAIK_FUGO = CInt(DR.Item("KAIK_FUGO"))
                    .ZAIK_FUGO = CInt(DR.Item("ZAIK_FUGO"))
                    .SIWAKE_FL = CType(CInt(DR.Item("SIWAKE_FL")), FKDef.genmSiwakeFl)
                    .UTIWAKE_FL = CType(CInt(DR.Item("UTIWAKE_FL")), FKDef.genmUtiwakeFl)
                    .SIYO_KBN = CType(CInt(DR.Item("SIYO_KBN")), FKDef.genmSiyoKbn)

                End With
                ' The combo shows the short name DENKU_RM and carries DENKU_CD as the item value,
                ' added at the same position as array element idx.
                If PO_CboBox IsNot Nothing Then
                    With PO_Denku(idx)
                        PO_CboBox.AddList(.DENKU_RM, .DENKU_CD)
                    End With
                End If
            Next i

            FK07_SetDenkuLst = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' module type and this function's name under the exception text.
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' Disposal is wrapped in its own Try, so a failure while disposing cannot replace the
            ' result or the message already set.
            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Returns the index of the first element whose DENKU_CD equals the trimmed PI_DenkuCd, or -1
    ''' when none matches. An empty or Nothing array, or an exception, shows a message box and also
    ''' returns -1. The array is expected to be the one filled by FK07_SetDenkuLst, so that the
    ''' index also addresses the matching combo item.
    ''' </summary>
    Function FK07_GetDenkuIdx(ByRef PI_Denku() As gtypFK07Denku, _
                                    ByVal PI_DenkuCd As String) As Integer
        '-----------------------------------------------------------------------------
        '機能      :コンボボックス選択位置からテーブル配列添字取得
        '
        'P1.PI_Denku()     : I/ 伝区テーブル
        'P2.PI_DenkuCd    : I/ 伝区コード
        '戻り値           : O/ テーブル配列添字      
        '                   -1=該当なし
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_GetDenkuIdx"

        Dim IDX As Integer = -1
        Dim DBG_ERR As String = ""
        Dim i As Integer

        Try

            ' The message is only recorded here; the Finally block shows it, and IDX is still -1.
            If PI_Denku Is Nothing OrElse PI_Denku.Length = 0 Then
                DBG_ERR = "引数 PI_Denku() が空です。（FK07_GetDenkuIdx）"
                Exit Try
            End If

            For i = 0 To PI_Denku.Length - 1
                ' Trim of Nothing gives "", so a Nothing or blank code matches the blank entry at
                ' index 0 when the list was built with PI_FirstBlank. Codes are compared
                ' case-sensitively.
                If PI_Denku(i).DENKU_CD = Trim(PI_DenkuCd) Then
                    IDX = i
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            DBG_ERR = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' Shows at most one message per call, whether the search left early, ended normally or
            ' failed.
            If DBG_ERR <> "" Then
                MessageBox.Show(DBG_ERR, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IDX
    End Function


    '---------------------------------------------------------------------------
    '
    '   FK07：商品種別マスタアクセス
    '
    '---------------------------------------------------------------------------
    Structure gtypFK07Hinsyu        '商品種別データ(M62_HIN_SYU)
        Dim HIN_SYU_CD As String                '0.商品種別コード  
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr  '1.商品種別分類
        Dim HIN_SYU_NM As String                '2.商品種別名称
        Dim HIN_SYU_RM As String                '3.商品種別略名
        Dim SIYO_JYU As FKDef.genmHinSyuSiyo    '4.仕入使用区分　
        Dim JUNJO_JYU As Integer                '5.仕入順序
        Dim SIYO_URI As FKDef.genmHinSyuSiyo    '6.売上使用区分  
        Dim JUNJO_URI As Integer                '7.売上順序
        Dim SIYO_HTU As FKDef.genmHinSyuSiyo    '8.発注使用区分  
        Dim JUNJO_HTU As Integer                '9.発注順序
        Dim SIYO_SIR As FKDef.genmHinSyuSiyo    '10.支払使用区分  
        Dim JUNJO_SIR As Integer                '11.支払順序
        Dim SIYO_NSK As FKDef.genmHinSyuSiyo    '12.入金使用区分  
        Dim JUNJO_NSK As Integer                '13.入金順序
        Dim SIYO_PRD As FKDef.genmHinSyuSiyo    '14.生産使用区分  
        Dim JUNJO_PRD As Integer                '15.生産順序
        ''' <summary>
        ''' Resets every field to an empty string, zero or SiyoOff. FK07_SetHinsyuLst uses it for
        ''' the blank entry and before each row is copied in.
        ''' </summary>
        Sub Initialize()
            HIN_SYU_CD = ""             '0.商品種別コード  
            HIN_SYU_BNR = 0             '1.商品種別分類
            HIN_SYU_NM = ""             '2.商品種別名称
            HIN_SYU_RM = ""             '3.商品種別略名
            SIYO_JYU = FKDef.genmHinSyuSiyo.SiyoOff '4.仕入使用区分　
            JUNJO_JYU = 0               '5.仕入順序
            SIYO_URI = FKDef.genmHinSyuSiyo.SiyoOff '6.売上使用区分  
            JUNJO_URI = 0               '7.売上順序
            SIYO_HTU = FKDef.genmHinSyuSiyo.SiyoOff '8.発注使用区分  
            JUNJO_HTU = 0               '9.発注順序
            SIYO_SIR = FKDef.genmHinSyuSiyo.SiyoOff '10.支払使用区分  
            JUNJO_SIR = 0               '11.支払順序
            SIYO_NSK = FKDef.genmHinSyuSiyo.SiyoOff '12.入金使用区分  
            JUNJO_NSK = 0               '13.入金順序
            SIYO_PRD = FKDef.genmHinSyuSiyo.SiyoOff '14.生産使用区分  
            JUNJO_PRD = 0               '15.生産順序
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 after filling PO_Hinsyu and the combo from M62_HIN_SYU rows of the current
    ''' company. PI_DenBnrCd picks which usage flag must be on and which order column sorts the
    ''' rows. It returns 15 on an Inv adapter result and -255 on other failures, with PO_ErrMsg set.
    ''' PI_FirstBlank defaults to True here.
    ''' </summary>
    Function FK07_SetHinsyuLst(ByVal PI_DenBnrCd As String, ByRef PO_Hinsyu() As gtypFK07Hinsyu, _
                                ByRef PO_CboBox As Ctl_GcColorCombo, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_OtherCond As String = "", _
                                Optional ByVal PI_FirstBlank As Boolean = True) As Integer
        '-----------------------------------------------------------------------------
        '機能      :商品種別マスタの読込及び配列、コンボボックスへのセット
        '
        'P1.PI_DenBnrCd   : I/ 伝票番号分類コード
        'P2.PO_Hinsyu()   : O/ 商品種別テーブル
        'P3.PO_CboBox     : O/ コンボボックス名称
        'P4.PO_ErrMsg     : O/ エラーメッセージ
        'P6.PI_OtherCond  : I/ 抽出条件（省略可）
        'P7.PI_FirstBlank : I/ 先頭に空行を準備するか（省略可）
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_SetHinsyuLst"

        Dim SQLStr As String

        Dim ADR As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim DR As DataRow
        Dim i As Integer
        Dim idx As Integer

        FK07_SetHinsyuLst = -255

        Try

            'リストのクリア
            PO_ErrMsg = ""
            PO_Hinsyu = Nothing
            If PO_CboBox IsNot Nothing Then
                PO_CboBox.Items.Clear()
            End If

            If PI_FirstBlank = True Then
                ReDim PO_Hinsyu(0)
                PO_Hinsyu(0).Initialize()
                If PO_CboBox IsNot Nothing Then
                    PO_CboBox.AddList("", "")
                End If
            End If

            '且つ  (   会社コードで抽出

            '■検索文の作成
            SQLStr = ""
            SQLStr += "SELECT"
            SQLStr += " M62.* "
            SQLStr += "FROM"
            SQLStr += " M62_HIN_SYU AS M62 "
            SQLStr += "WHERE"

            ' Each listed PI_DenBnrCd value requires its own SIYO_* column to equal SiyoOn. Any
            ' other value, including "", adds no usage filter, so every company row is read.
            Select Case PI_DenBnrCd
                Case "4"
                    ' The SiyoOn member is written into the SQL text as the comparison value,
                    ' followed by AND so the company clause can close the chain.
                    SQLStr += " M62.SIYO_JYU = " & FKDef.genmHinSyuSiyo.SiyoOn & " AND"
                Case "5"
                    SQLStr += " M62.SIYO_URI = " & FKDef.genmHinSyuSiyo.SiyoOn & " AND"
                Case "0"
                    SQLStr += " M62.SIYO_HTU = " & FKDef.genmHinSyuSiyo.SiyoOn & " AND"
                Case "1"
                    SQLStr += " M62.SIYO_SIR = " & FKDef.genmHinSyuSiyo.SiyoOn & " AND"
                Case "7"
                    SQLStr += " M62.SIYO_NSK = " & FKDef.genmHinSyuSiyo.SiyoOn & " AND"
                Case "A"
                    SQLStr += " M62.SIYO_PRD = " & FKDef.genmHinSyuSiyo.SiyoOn & " AND"
                Case Else
            End Select

            If PI_OtherCond <> "" Then
                ' The caller's condition goes in verbatim and parenthesised, and may refer to the
                ' M62 alias.
                SQLStr += " (" & PI_OtherCond & ") AND"
            End If

            SQLStr += " M62.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            SQLStr += "ORDER BY"
            ' Sorting follows the JUNJO_* column paired with the flag chosen above. Worked
            ' example: "5" filters on SIYO_URI and orders by JUNJO_URI; an unlisted value such as
            ' "9" orders by HIN_SYU_CD.
            Select Case PI_DenBnrCd
                Case "4"
                    SQLStr += " M62.JUNJO_JYU "
                Case "5"
                    SQLStr += " M62.JUNJO_URI "
                Case "0"
                    SQLStr += " M62.JUNJO_HTU "
                Case "1"
                    SQLStr += " M62.JUNJO_SIR "
                Case "7"
                    SQLStr += " M62.JUNJO_NSK "
                Case "A"
                    SQLStr += " M62.JUNJO_PRD "
                Case Else
                    SQLStr += " M62.HIN_SYU_CD "
            End Select

            '■クエリー実行
            DS = New DataSet
            ADR = gcnnMain.ExecuteAdapter(SQLStr, DS, "")
            If ADR <> Com01Def.Com01Err.Ok Then
                ' Returns 15 with PO_ErrMsg empty; the Finally block still disposes DS, and any
                ' blank entry already added stays in both outputs.
                If ADR = Com01Def.Com01Err.Inv Then
                    Return 15  '該当なし
                End If
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If PI_FirstBlank = True Then
                ' Keeps the blank entry at 0 and sizes the array to Rows.Count + 1; the
                ' pre-increment puts the first row at index 1.
                ReDim Preserve PO_Hinsyu(DS.Tables(0).Rows.Count)
                idx = 0
            Else
                ' With no blank entry, the first row goes to index 0 and the array holds exactly
                ' Rows.Count elements.
                ReDim PO_Hinsyu(DS.Tables(0).Rows.Count - 1)
                idx = -1
            End If
            For i = 0 To DS.Tables(0).Rows.Count - 1
                idx += 1
                DR = DS.Tables(0).Rows(i)
                ' Every column read must be non-NULL, because CStr and CInt throw on DBNull and
                ' send the load to the Catch with -255.
                With PO_Hinsyu(idx)
                    .Initialize()
                    .HIN_SYU_CD = Trim(CStr(DR.Item("HIN_SYU_CD")))
                    .HIN_SYU_BNR = CType(CInt(DR.Item("HIN_SYU_BNR")), FKDef.genmHinSyuBnr)
                    .HIN_SYU_NM = Trim(CStr(DR.Item("HIN_SYU_NM")))
                    .HIN_SYU_RM = Trim(CStr(DR.Item("HIN_SYU_RM")))

                    .SIYO_JYU = CType(CInt(DR.Item("SIYO_JYU")), FKDef.genmHinSyuSiyo)
                    .JUNJO_JYU = CInt(DR.Item("JUNJO_JYU"))
                    .SIYO_URI = CType(CInt(DR.Item("SIYO_URI")), FKDef.genmHinSyuSiyo)
                    .JUNJO_URI = CInt(DR.Item("JUNJO_URI"))
                    .SIYO_HTU = CType(CInt(DR.Item("SIYO_HTU")), FKDef.genmHinSyuSiyo)
                    .JUNJO_HTU = CInt(DR.Item("JUNJO_HTU"))
                    .SIYO_SIR = CType(CInt(DR.Item("SIYO_SIR")), FKDef.genmHinSyuSiyo)
                    .JUNJO_SIR = CInt(DR.Item("JUNJO_SIR"))
                    .SIYO_NSK = CType(CInt(DR.Item("SIYO_NSK")), FKDef.genmHinSyuSiyo)
                    .JUNJO_NSK = CInt(DR.Item("JUNJO_NSK"))
                    .SIYO_PRD = CType(CInt(DR.Item("SIYO_PRD")), FKDef.genmHinSyuSiyo)
                    .JUNJO_PRD = CInt(DR.Item("JUNJO_PRD"))

                End With
                If PO_CboBox IsNot Nothing Then
                    With PO_Hinsyu(idx)
                        ' The combo text is the short name HIN_SYU_RM, and the value is the code
                        ' that FK07_GetHinsyuIdx later searches for.
                        PO_CboBox.AddList(.HIN_SYU_RM, .HIN_SYU_CD)
                    End With
                End If
            Next i

            FK07_SetHinsyuLst = 0
            Exit Try

        Catch ex As Exception
            ' The current stack frame supplies the module type and method name appended to the
            ' exception text.
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so that they cannot override the outcome already set.
            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Scans PI_Hinsyu in order and returns the first index whose HIN_SYU_CD equals the trimmed
    ''' code, or -1. A Nothing or empty array, or an exception, shows a message box titled with
    ''' C_MODULE_NAME and returns -1.
    ''' </summary>
    Function FK07_GetHinsyuIdx(ByRef PI_Hinsyu() As gtypFK07Hinsyu, _
                                    ByVal PI_HinsyuCd As String) As Integer
        '-----------------------------------------------------------------------------
        '機能      :コンボボックス選択位置からテーブル配列添字取得
        '
        'P1.PI_Hinsyu()     : I/ 商品種別テーブル
        'P2.PI_HinsyuCd    : I/ 商品種別コード
        '戻り値           : O/ テーブル配列添字      
        '                   -1=該当なし
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_GetHinsyuIdx"

        Dim IDX As Integer = -1
        Dim DBG_ERR As String = ""
        Dim i As Integer

        Try

            ' Nothing and a zero-length array are handled alike: the search is skipped, the
            ' warning is shown from the Finally block, and -1 is returned.
            If PI_Hinsyu Is Nothing OrElse PI_Hinsyu.Length = 0 Then
                DBG_ERR = "引数 PI_Hinsyu() が空です。（FK07_GetHinsyuIdx）"
                Exit Try
            End If

            For i = 0 To PI_Hinsyu.Length - 1
                ' Stored codes were trimmed when the list was loaded, so only the argument is
                ' trimmed here. A Nothing argument becomes "" and finds the blank entry if there
                ' is one.
                If PI_Hinsyu(i).HIN_SYU_CD = Trim(PI_HinsyuCd) Then
                    IDX = i
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            DBG_ERR = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            If DBG_ERR <> "" Then
                MessageBox.Show(DBG_ERR, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IDX
    End Function


    '---------------------------------------------------------------------------
    '   FK07：単位マスタ
    '---------------------------------------------------------------------------
    Structure gtypFK07Tani             '単位ﾃﾞｰﾀ(M21_TANI)
        Dim TANI_CD As String           '0.単位コード
        Dim TANI_NM As String           '1.単位名称
        ''' <summary>
        ''' Empties both fields. FK07_SetTaniLst uses it for the blank entry and before each row is
        ''' copied in.
        ''' </summary>
        Sub Initialize()
            TANI_CD = ""        '0.単位コード
            TANI_NM = ""        '1.単位名称
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 after filling PO_Tani and the combo from M21_TANI rows of the current company,
    ''' ordered by TANI_CD. It returns 15 on an Inv adapter result and -255 on other failures.
    ''' Unlike the tax-division and account loaders there is no SIYO_KBN filter, so only
    ''' PI_OtherCond narrows the rows.
    ''' </summary>
    Function FK07_SetTaniLst(ByRef PO_Tani() As gtypFK07Tani, _
                                ByRef PO_CboBox As Ctl_GcColorCombo, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_OtherCond As String = "", _
                                Optional ByVal PI_FirstBlank As Boolean = True) As Integer
        '-----------------------------------------------------------------------------
        '機能      :単位マスタの読込及び配列、コンボボックスへのセット
        '
        'P1.PO_Tani()  : O/ 単位テーブル
        'P3.PO_CboBox     : O/ コンボボックス名称
        'P4.PO_ErrMsg     : O/ エラーメッセージ
        'P5.PI_OtherCond  : I/ 抽出条件（省略可）
        'P6.PI_FirstBlank : I/ 先頭に空行を準備するか（省略可）
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_SetTaniLst"

        Dim SQLStr As String

        Dim ADR As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim DR As DataRow
        Dim i As Integer
        Dim idx As Integer

        FK07_SetTaniLst = -255

        Try

            'リストのクリア
            PO_ErrMsg = ""
            ' Clears the caller's array and the combo items first, so a failed reload leaves them
            ' empty, or holding only the blank entry, rather than stale.
            PO_Tani = Nothing
            If PO_CboBox IsNot Nothing Then
                PO_CboBox.Items.Clear()
            End If

            If PI_FirstBlank = True Then
                ReDim PO_Tani(0)
                PO_Tani(0).Initialize()
                If PO_CboBox IsNot Nothing Then
                    PO_CboBox.AddList("", "")
                End If
            End If

            '且つ  (   会社コードで抽出

            '■検索文の作成
            SQLStr = ""
            SQLStr += "SELECT"
            SQLStr += " M21.* "
            SQLStr += "FROM"
            SQLStr += " M21_TANI AS M21 "
            ' With no PI_OtherCond the WHERE holds only the company clause.
            SQLStr += "WHERE"

            If PI_OtherCond <> "" Then
                SQLStr += " (" & PI_OtherCond & ") AND"
            End If

            SQLStr += " M21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            SQLStr += "ORDER BY"
            SQLStr += " M21.TANI_CD "

            '■クエリー実行
            DS = New DataSet
            ' The adapter fills DS.Tables(0). Any result other than Ok ends the load: Inv with 15,
            ' anything else with -255 and the message below.
            ADR = gcnnMain.ExecuteAdapter(SQLStr, DS, "")
            If ADR <> Com01Def.Com01Err.Ok Then
                If ADR = Com01Def.Com01Err.Inv Then
                    Return 15  '該当なし
                End If
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If PI_FirstBlank = True Then
                ' The blank entry stays at 0; with 2 rows the array becomes indexes 0..2 and the
                ' rows fill 1 and 2.
                ReDim Preserve PO_Tani(DS.Tables(0).Rows.Count)
                idx = 0
            Else
                ReDim PO_Tani(DS.Tables(0).Rows.Count - 1)
                idx = -1
            End If
            For i = 0 To DS.Tables(0).Rows.Count - 1
                idx += 1
                DR = DS.Tables(0).Rows(i)
                With PO_Tani(idx)
                    .Initialize()
                    ' Code and name are trimmed so that they compare directly with the trimmed
                    ' arguments in FK07_GetTaniIdx.
                    .TANI_CD = Trim(CStr(DR.Item("TANI_CD")))
                    .TANI_NM = Trim(CStr(DR.Item("TANI_NM")))
                End With
                If PO_CboBox IsNot Nothing Then
                    With PO_Tani(idx)
                        ' Unlike the other lists, the combo text is the full name TANI_NM, which
                        ' is also the field that FK07_GetTaniIdx can search by name.
                        PO_CboBox.AddList(.TANI_NM, .TANI_CD)
                    End With
                End If
            Next i

            FK07_SetTaniLst = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every exit, including the early Return 15.
            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Returns the first matching index, or -1. When PI_TaniNm is omitted the match is on TANI_CD;
    ''' when it is passed, even as "", the match is on TANI_NM and PI_TaniCd is ignored. An empty
    ''' array or an exception shows a message box and returns -1.
    ''' </summary>
    Function FK07_GetTaniIdx(ByRef PI_Tani() As gtypFK07Tani, _
                                    ByVal PI_TaniCd As String, _
                                    Optional ByVal PI_TaniNm As String = Nothing) As Integer
        '-----------------------------------------------------------------------------
        '機能      :コンボボックス選択位置からテーブル配列添字取得
        '
        'P1.PI_Tani()     : I/ 単位テーブル
        'P2.PI_TaniCd    : I/ 単位コード
        'P3.PI_TaniNm    : I/ 単位名称
        '戻り値           : O/ テーブル配列添字      
        '                   -1=該当なし
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_GetTaniIdx"

        Dim IDX As Integer = -1
        Dim DBG_ERR As String = ""
        Dim i As Integer

        Try

            If PI_Tani Is Nothing OrElse PI_Tani.Length = 0 Then
                DBG_ERR = "引数 PI_Tani() が空です。（FK07_GetTaniIdx）"
                Exit Try
            End If

            ' Only an omitted (Nothing) name selects the code search. Worked example: PI_TaniNm =
            ' "" searches names for "", which finds the blank entry at 0 when one exists and
            ' otherwise gives -1.
            If IsNothing(PI_TaniNm) = True Then
                For i = 0 To PI_Tani.Length - 1
                    If PI_Tani(i).TANI_CD = Trim(PI_TaniCd) Then
                        IDX = i
                        Exit For
                    End If
                Next i
            Else
                For i = 0 To PI_Tani.Length - 1
                    ' When several units share a name, the lowest index wins.
                    If PI_Tani(i).TANI_NM = Trim(PI_TaniNm) Then
                        IDX = i
                        Exit For
                    End If
                Next i
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            DBG_ERR = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' The message box is raised from the Finally block, so it also appears when a
            ' comparison throws partway through the scan.
            If DBG_ERR <> "" Then
                MessageBox.Show(DBG_ERR, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IDX
    End Function

    '---------------------------------------------------------------------------
    '   FK07：備考マスタ
    '---------------------------------------------------------------------------
    Structure gtypFK07Bikou            '備考マスタ(M82_BIKOU)
        Dim BIKOU_CD As String          '0.備考コード
        Dim BIKOU_NM As String          '1.備考名称
        Dim BIKOU_NM2 As String         '2.備考名称2

        ''' <summary>
        ''' Empties all three strings, for the blank entry and for each slot before a row is copied
        ''' in.
        ''' </summary>
        Sub Initialize()
            BIKOU_CD = ""       '0.備考コード
            BIKOU_NM = ""       '1.備考名称
            BIKOU_NM2 = ""      '2.備考名称2
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 after filling PO_Bikou and the combo from M82_BIKOU rows of the current company,
    ''' ordered by BIKOU_CD. It returns 15 on an Inv adapter result and -255 on other failures, with
    ''' PO_ErrMsg set. PI_FirstBlank defaults to True, which puts an empty entry at index 0 of both
    ''' outputs.
    ''' </summary>
    Function FK07_SetBikouLst(ByRef PO_Bikou() As gtypFK07Bikou, _
                               ByRef PO_CboBox As Ctl_GcColorCombo, _
                               ByRef PO_ErrMsg As String, _
                               Optional ByVal PI_OtherCond As String = "", _
                               Optional ByVal PI_FirstBlank As Boolean = True) As Integer
        '-----------------------------------------------------------------------------
        '機能      :備考マスタの読込及び配列、コンボボックスへのセット
        '
        'P1.PO_Bikou()  : O/ 備考テーブル
        'P3.PO_CboBox     : O/ コンボボックス名称
        'P4.PO_ErrMsg     : O/ エラーメッセージ
        'P5.PI_OtherCond  : I/ 抽出条件（省略可）
        'P6.PI_FirstBlank : I/ 先頭に空行を準備するか（省略可）
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_SetBikouLst"

        Dim SQLStr As String

        Dim ADR As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim DR As DataRow
        Dim i As Integer
        Dim idx As Integer

        FK07_SetBikouLst = -255

        Try

            'リストのクリア
            PO_ErrMsg = ""
            ' Setting the array to Nothing means that, on an exception before the ReDim below, the
            ' caller gets Nothing unless the blank entry was already created.
            PO_Bikou = Nothing
            If PO_CboBox IsNot Nothing Then
                PO_CboBox.Items.Clear()
            End If

            If PI_FirstBlank = True Then
                ReDim PO_Bikou(0)
                PO_Bikou(0).Initialize()
                If PO_CboBox IsNot Nothing Then
                    PO_CboBox.AddList("", "")
                End If
            End If

            '且つ  (   会社コードで抽出

            '■検索文の作成
            SQLStr = ""
            SQLStr += "SELECT"
            SQLStr += " M82.* "
            SQLStr += "FROM"
            SQLStr += " M82_BIKOU AS M82 "
            SQLStr += "WHERE"

            If PI_OtherCond <> "" Then
                SQLStr += " (" & PI_OtherCond & ") AND"
            End If

            ' Quotes in the company code are doubled before it is embedded in the literal.
            SQLStr += " M82.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            SQLStr += "ORDER BY"
            SQLStr += " M82.BIKOU_CD "

            '■クエリー実行
            DS = New DataSet
            ADR = gcnnMain.ExecuteAdapter(SQLStr, DS, "")
            If ADR <> Com01Def.Com01Err.Ok Then
                If ADR = Com01Def.Com01Err.Inv Then
                    Return 15  '該当なし
                End If
                PO_ErrMsg = "備考マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If PI_FirstBlank = True Then
                ' Grows the array by one slot per row while keeping the blank entry at 0.
                ReDim Preserve PO_Bikou(DS.Tables(0).Rows.Count)
                idx = 0
            Else
                ReDim PO_Bikou(DS.Tables(0).Rows.Count - 1)
                idx = -1
            End If
            For i = 0 To DS.Tables(0).Rows.Count - 1
                idx += 1
                DR = DS.Tables(0).Rows(i)
                With PO_Bikou(idx)
                    .Initialize()
                    .BIKOU_CD = Trim(CStr(DR.Item("BIKOU_CD")))
                    .BIKOU_NM = Trim(CStr(DR.Item("BIKOU_NM")))
                    ' BIKOU_NM2 is read like the other columns, so a NULL there fails the load
                    ' just as a NULL in BIKOU_NM would.
                    .BIKOU_NM2 = Trim(CStr(DR.Item("BIKOU_NM2")))
                End With
                If PO_CboBox IsNot Nothing Then
                    With PO_Bikou(idx)
                        ' Each combo item shows both name lines joined by a CR-LF pair, and
                        ' carries BIKOU_CD as its value.
                        PO_CboBox.AddList(.BIKOU_NM & vbCrLf & .BIKOU_NM2, .BIKOU_CD)
                    End With
                End If
            Next i

            FK07_SetBikouLst = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Returns the first index whose code (or, when PI_BikouNm is given, whose BIKOU_NM) equals the
    ''' trimmed argument, else -1. Only the first name line is compared, never BIKOU_NM2 or the
    ''' two-line combo text.
    ''' </summary>
    Function FK07_GetBikouIdx(ByRef PI_Bikou() As gtypFK07Bikou, _
                                    ByVal PI_BikouCd As String, _
                                    Optional ByVal PI_BikouNm As String = Nothing) As Integer
        '-----------------------------------------------------------------------------
        '機能      :コンボボックス選択位置からテーブル配列添字取得
        '
        'P1.PI_Bikou()     : I/ 備考テーブル
        'P2.PI_BikouCd    : I/ 備考コード
        'P3.PI_BikouNm    : I/ 備考名称
        '戻り値           : O/ テーブル配列添字      
        '                   -1=該当なし
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_GetBikouIdx"

        Dim IDX As Integer = -1
        Dim DBG_ERR As String = ""
        Dim i As Integer

        Try

            If PI_Bikou Is Nothing OrElse PI_Bikou.Length = 0 Then
                DBG_ERR = "引数 PI_Bikou() が空です。（FK07_GetBikouIdx）"
                Exit Try
            End If

            ' IsNothing is true only for an omitted name; an empty string still selects the name
            ' search.
            If IsNothing(PI_BikouNm) = True Then
                For i = 0 To PI_Bikou.Length - 1
                    If PI_Bikou(i).BIKOU_CD = Trim(PI_BikouCd) Then
                        IDX = i
                        Exit For
                    End If
                Next i
            Else
                For i = 0 To PI_Bikou.Length - 1
                    ' Worked example: for elements {"", "A", "B"}, PI_BikouNm = " B " trims to "B"
                    ' and returns 2.
                    If PI_Bikou(i).BIKOU_NM = Trim(PI_BikouNm) Then
                        IDX = i
                        Exit For
                    End If
                Next i
            End If

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            DBG_ERR = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' One message box per call, shown after the search whatever path it took.
            If DBG_ERR <> "" Then
                MessageBox.Show(DBG_ERR, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IDX
    End Function

    '---------------------------------------------------------------------------
    '   FK07：口座マスタ
    '---------------------------------------------------------------------------
    Structure gtypFK07Koza          '口座データ(M24_KOZA)
        Dim KOZA_CD As String               '0.口座コード                 
        Dim BANK_CD As String               '1.銀行コード                 
        Dim SITEN_CD As String              '2.支店コード                 
        Dim KOZA_SYU As FKDef.genmKozaSyu   '3.口座種別                   
        Dim KOZA_NO As String               '4.口座番号                   
        Dim KOZA_NM As String               '5.口座名                     
        Dim BANK_KM As String               '6.銀行名漢名                 
        Dim SITEN_KM As String              '7.支店名漢名                 
        Dim KANAMEIGI As String             '8.振込依頼人名(カナ)         
        Dim YAYOI_HJO As String             '9.やよい連携文字列           
        Dim BUGYO_HJO As String             '10.奉行連携文字列            
        Dim SIYO_KBN As FKDef.genmSiyoKbn   '11.処理区分
        ''' <summary>
        ''' Empties the strings and sets KOZA_SYU to zero and SIYO_KBN to SiyoOff. FK07_SetKozaLst
        ''' uses it for the blank entry and before each row is copied in.
        ''' </summary>
        Sub Initialize()
            KOZA_CD = ""
            BANK_CD = ""
            SITEN_CD = ""
            KOZA_SYU = 0
            KOZA_NO = ""
            KOZA_NM = ""
            BANK_KM = ""
            SITEN_KM = ""
            KANAMEIGI = ""
            YAYOI_HJO = ""
            BUGYO_HJO = ""
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 after filling PO_Koza and the combo from M24_KOZA rows of the current company,
    ''' ordered by KOZA_CD. It returns 15 on an Inv adapter result and -255 on other failures.
    ''' PI_SiyoKbn defaults to 1 and -1 drops that filter; PI_FirstBlank defaults to True.
    ''' </summary>
    Function FK07_SetKozaLst(ByRef PO_Koza() As gtypFK07Koza, _
                                ByRef PO_CboBox As Ctl_GcColorCombo, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_SiyoKbn As Integer = 1, _
                                Optional ByVal PI_OtherCond As String = "", _
                                Optional ByVal PI_FirstBlank As Boolean = True) As Integer
        '-----------------------------------------------------------------------------
        '機能      :口座マスタの読込及び配列、コンボボックスへのセット
        '
        'P1.PO_Koza()     : O/ 口座テーブル
        'P2.PO_CboBox     : O/ コンボボックス名称
        'P3.PO_ErrMsg     : O/ エラーメッセージ
        'P4.PI_SiyoKbn    : I/ 処理区分  省略／1->使用可扱いのデータのみ抽出 2->使用不能扱いのデータのみ抽出
        ' : I/ -1->使用可扱い、使用不能扱いの両方を抽出
        'P5.PI_OtherCond  : I/ 抽出条件（省略可）
        'P6.PI_FirstBlank : I/ 先頭に空行を準備するか（省略可）
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_SetKozaLst"

        Dim SQLStr As String

        Dim ADR As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim DR As DataRow
        Dim i As Integer
        Dim idx As Integer

        FK07_SetKozaLst = -255

        Try

            'リストのクリア
            PO_ErrMsg = ""
            PO_Koza = Nothing
            If PO_CboBox IsNot Nothing Then
                PO_CboBox.Items.Clear()
            End If

            If PI_FirstBlank = True Then
                ReDim PO_Koza(0)
                PO_Koza(0).Initialize()
                If PO_CboBox IsNot Nothing Then
                    PO_CboBox.AddList("", "")
                End If
            End If

            '□共通キー部検索文の作成   
            SQLStr = ""
            SQLStr += "SELECT "
            SQLStr += " M24.* "
            SQLStr += "FROM "
            SQLStr += " M24_KOZA AS M24 "
            SQLStr += "WHERE "
            ' Worked example: PI_SiyoKbn = 1 adds " M24.SIYO_KBN = 1 AND " and -1 adds nothing.
            ' Every clause here ends with a space, so the next fragment is never glued to it.
            If PI_SiyoKbn <> -1 Then
                SQLStr += " M24.SIYO_KBN = " & PI_SiyoKbn & " AND "
            End If


            If PI_OtherCond <> "" Then
                ' Inserted verbatim in parentheses; it may use the M24 alias.
                SQLStr += " (" & PI_OtherCond & ") AND "
            End If

            SQLStr += " M24.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            SQLStr += "ORDER BY "
            SQLStr += " M24.KOZA_CD "

            '■クエリー実行
            DS = New DataSet
            ADR = gcnnMain.ExecuteAdapter(SQLStr, DS, "")
            If ADR <> Com01Def.Com01Err.Ok Then
                If ADR = Com01Def.Com01Err.Inv Then
                    ' Returns 15 with no error message; the Finally block still runs.
                    Return 15  '該当なし
                End If
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If PI_FirstBlank = True Then
                ' Blank entry kept at 0, rows placed from index 1 onward.
                ReDim Preserve PO_Koza(DS.Tables(0).Rows.Count)
                idx = 0
            Else
                ReDim PO_Koza(DS.Tables(0).Rows.Count - 1)
                idx = -1
            End If
            For i = 0 To DS.Tables(0).Rows.Count - 1
                idx += 1
                DR = DS.Tables(0).Rows(i)
                With PO_Koza(idx)
                    .Initialize()
                    .KOZA_CD = Trim(CStr(DR.Item("KOZA_CD")))
                    .BANK_CD = Trim(CStr(DR.Item("BANK_CD")))
                    .SITEN_CD = Trim(CStr(DR.Item("SITEN_CD")))
                    ' KOZA_SYU is cast from its integer column without a range check.
                    .KOZA_SYU = CType(CInt(DR.Item("KOZA_SYU")), FKDef.genmKozaSyu)
                    .KOZA_NO = Trim(CStr(DR.Item("KOZA_NO")))
                    .KOZA_NM = Trim(CStr(DR.Item("KOZA_NM")))
                    .BANK_KM = Trim(CStr(DR.Item("BANK_KM")))
                    .SITEN_KM = Trim(CStr(DR.Item("SITEN_KM")))
                    .KANAMEIGI = Trim(CStr(DR.Item("KANAMEIGI")))
                    .YAYOI_HJO = Trim(CStr(DR.Item("YAYOI_HJO")))
                    .BUGYO_HJO = Trim(CStr(DR.Item("BUGYO_HJO")))
                    .SIYO_KBN = CType(CInt(DR.Item("SIYO_KBN")), FKDef.genmSiyoKbn)
                End With
                If PO_CboBox IsNot Nothing Then
                    With PO_Koza(idx)
                        ' The combo shows the account name KOZA_NM and carries KOZA_CD, in the
                        ' same order as the array.
                        PO_CboBox.AddList(.KOZA_NM, .KOZA_CD)
                    End With
                End If
            Next i

            FK07_SetKozaLst = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            ' The error text combines the exception message with the module type and method name
            ' from the current frame.
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Returns the first index whose KOZA_CD equals the trimmed PI_KozaCd, or -1. A Nothing or
    ''' empty array, or an exception, shows a message box and returns -1.
    ''' </summary>
    Function FK07_GetKozaIdx(ByRef PI_Koza() As gtypFK07Koza, _
                                ByVal PI_KozaCd As String) As Integer
        '-----------------------------------------------------------------------------
        '機能      :コンボボックス選択位置からテーブル配列添字取得
        '
        'P1.PI_Koza()     : I/ 口座テーブル
        'P2.PI_KozaCd    : I/ 口座コード
        '戻り値           : O/ テーブル配列添字      
        '                   -1=該当なし
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_GetKozaIdx"

        Dim IDX As Integer = -1
        Dim DBG_ERR As String = ""
        Dim i As Integer

        Try

            If PI_Koza Is Nothing OrElse PI_Koza.Length = 0 Then
                DBG_ERR = "引数 PI_Koza() が空です。（FK07_GetKozaIdx）"
                Exit Try
            End If

            For i = 0 To PI_Koza.Length - 1
                ' Trim(Nothing) yields "", so an omitted code matches the blank entry at index 0
                ' when one was added.
                If PI_Koza(i).KOZA_CD = Trim(PI_KozaCd) Then
                    IDX = i
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            DBG_ERR = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            If DBG_ERR <> "" Then
                MessageBox.Show(DBG_ERR, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IDX
    End Function


    '---------------------------------------------------------------------------
    '   FK07：課税マスタ
    '---------------------------------------------------------------------------
    Structure gtypFK07Kazei 'M01_KAZEI_HD
        Dim KAZEI As String
        Dim ZEIBUN As Integer
        Dim KAZEI_NM As String
        Dim KAZEI_RM As String
        Dim ZEIRIT_KBN As FKDef.genmZeiRitKbn
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        Dim MinSEKOU As String ' 読込みたいだけ
        Dim HUKBN As Integer ' 行項目データ
        ''' <summary>
        ''' Sets empty strings and zeros as the other structures do, but SIYO_KBN starts as SiyoOn,
        ''' so the blank entry reads as usable.
        ''' </summary>
        Sub Initialize()
            KAZEI = ""
            ZEIBUN = 0
            KAZEI_NM = ""
            KAZEI_RM = ""
            ZEIRIT_KBN = FKDef.genmZeiRitKbn.Common
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            MinSEKOU = ""
            HUKBN = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Returns 0 after filling PO_Kazei and the combo from M01_KAZEI_HD rows with the given ZEIBUN
    ''' and SIKBN = 1, ordered by KAZEI. Each row also gets the earliest SEKOU of its M01_KAZEI_BD
    ''' rows. Rows whose SIYO_KBN is 0 stay in the array but are hidden in the combo. It returns 15
    ''' on an Inv adapter result and -255 on other failures; PI_FirstBlank defaults to False.
    ''' </summary>
    Function FK07_SetKazeiLst(ByVal PI_Zeibun As FKDef.genmZeibun, _
                        ByRef PO_Kazei() As gtypFK07Kazei, _
                        ByRef PO_CboBox As Ctl_GcColorCombo, _
                        ByRef PO_ErrMsg As String, _
                        Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        '-----------------------------------------------------------------------------
        '機能      :課税マスタの読込及び配列、コンボボックスへのセット
        '
        'P1.PI_Zeibun : I/ 税分
        'P2.PO_Kazei() : O/ 課税テーブル
        'P3.PO_CboBox     : O/ コンボボックス名称
        'P4.PO_ErrMsg     : O/ エラーメッセージ
        'P5.PI_FirstBlank : I/ 先頭に空行を準備するか（省略可）

        '戻り値      : =FK_NORMAL
        '              =FK_WARNING_NOTFOUND  該当するレコードNothing
        '備    考      : 
        '-----------------------------------------------------------------------------
        Const PROC_NAME As String = "FK07_SetKazeiLst"

        Dim SQLStr As String

        Dim ADR As Com01Def.Com01Err
        Dim DS As DataSet = Nothing
        Dim DR As DataRow
        Dim i As Integer
        Dim idx As Integer

        FK07_SetKazeiLst = -255

        Try

            '■リストのクリア
            PO_ErrMsg = ""
            ' Clears the caller's array first, so a failed reload never leaves the previous tax
            ' list behind.
            PO_Kazei = Nothing
            If PO_CboBox IsNot Nothing Then
                PO_CboBox.Items.Clear()
            End If

            If PI_FirstBlank = True Then
                ReDim PO_Kazei(0)
                PO_Kazei(0).Initialize()
                If PO_CboBox IsNot Nothing Then
                    PO_CboBox.AddList("", "")
                End If
            End If

            '■検索文の作成
            SQLStr = ""
            SQLStr += "SELECT"
            ' Every header column plus MinSEKOU from the joined subquery; HUKBN is read later from
            ' among the header columns.
            SQLStr += " M01.*, BD.MinSEKOU "
            SQLStr += "FROM"
            SQLStr += " M01_KAZEI_HD AS M01 "
            ' The subquery groups M01_KAZEI_BD by KAZEI and keeps MIN(SEKOU). The LEFT JOIN keeps
            ' headers with no body rows, giving them a NULL MinSEKOU.
            SQLStr += "LEFT JOIN "
            SQLStr += "(SELECT "
            SQLStr += "  KAZEI, "
            SQLStr += "  MIN(SEKOU) AS MinSEKOU "
            SQLStr += " FROM "
            SQLStr += "  M01_KAZEI_BD "
            SQLStr += " GROUP BY "
            SQLStr += " KAZEI) AS BD ON "
            SQLStr += "M01.KAZEI = BD.KAZEI "
            SQLStr += "WHERE"
            ' The enum is converted to its integer value for the comparison. This query has no
            ' company-code clause; only ZEIBUN and SIKBN narrow the rows.
            SQLStr += " M01.ZEIBUN = " & CInt(PI_Zeibun) & " AND"
            SQLStr += " M01.SIKBN = 1 "
            SQLStr += "ORDER BY"
            SQLStr += " M01.KAZEI "

            '■クエリー実行
            DS = New DataSet
            ADR = gcnnMain.ExecuteAdapter(SQLStr, DS, "")
            If ADR <> Com01Def.Com01Err.Ok Then
                If ADR = Com01Def.Com01Err.Inv Then
                    ' Returns 15 with PO_ErrMsg empty; any blank entry already added stays in the
                    ' array and the combo.
                    Return 15  '該当なし
                End If
                PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
                Exit Try
            End If
            If PI_FirstBlank = True Then
                ' With the blank entry, the rows occupy indexes 1..Rows.Count; without it,
                ' 0..Rows.Count-1.
                ReDim Preserve PO_Kazei(DS.Tables(0).Rows.Count)
                idx = 0
            Else
                ReDim PO_Kazei(DS.Tables(0).Rows.Count - 1)
                idx = -1
            End If
            For i = 0 To DS.Tables(0).Rows.Count - 1
                DR = DS.Tables(0).Rows(i)
                idx += 1
                With PO_Kazei(idx)
                    .Initialize()
                    ' The String.Trim method is used here; the CStr conversion in front of it
                    ' fails first when the column is NULL.
                    .KAZEI = CStr(DR.Item("KAZEI")).Trim
                    .ZEIBUN = CInt(DR.Item("ZEIBUN"))
                    .KAZEI_NM = CStr(DR.Item("KAZEI_NM")).Trim
                    .KAZEI_RM = CStr(DR.Item("KAZEI_RM")).Trim
                    .ZEIRIT_KBN = CType(CInt(DR.Item("ZEIRIT_KBN")), FKDef.genmZeiRitKbn)
                    .SIYO_KBN = CType(CInt(DR.Item("SIYO_KBN")), FKDef.genmSiyoKbn)
                    ' Only MinSEKOU is guarded against NULL, so a header without body rows gets ""
                    ' instead of failing the load.
                    .MinSEKOU = If(IsDBNull(DR.Item("MinSEKOU")), "", CStr(DR.Item("MinSEKOU")))
                    .HUKBN = CInt(DR("HUKBN"))

                    ' The combo item is added inside the loop, after the fields are filled, so the
                    ' item at Items.Count - 1 is always the one for this row.
                    If PO_CboBox IsNot Nothing Then
                        With PO_Kazei(idx)
                            PO_CboBox.AddList(.KAZEI_RM, .KAZEI)
                            ' Unusable tax codes are still added, and only hidden, so combo
                            ' positions stay equal to array indexes. Worked example: rows A
                            ' (SIYO_KBN 1) and B (0) give two items, and B's is invisible.
                            If CInt(DR.Item("SIYO_KBN")) = 0 Then '使用不可は不可視化
                                PO_CboBox.Items.Item(PO_CboBox.Items.Count - 1).Visible = False
                            End If
                        End With
                    End If
                End With
            Next i

            FK07_SetKazeiLst = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every exit, and a disposal error is ignored so that it
            ' cannot change the result.
            Try
                If DS IsNot Nothing Then
                    DS.Dispose()
                    DS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Returns the first index whose KAZEI equals the trimmed PI_KazeiCd. IDX starts at 0, so when
    ''' nothing matches the result is 0: the blank entry if the list has one, otherwise the first
    ''' tax row. An empty array or an exception shows a message box and also returns 0.
    ''' </summary>
    Function FK07_GetKazeiIdx(ByRef PI_Kazei() As gtypFK07Kazei, _
                    ByVal PI_KazeiCd As String) As Integer
        '-----------------------------------------------------------------------------
        '機能      :コンボボックス選択位置からテーブル配列添字取得
        '
        'P1.PI_Kazei()     : I/ 課税テーブル
        'P2.PI_KazeiCd    : I/ 課税コード
        '戻り値           : O/ テーブル配列添字      
        '                   0=該当なし
        '-----------------------------------------------------------------------------

        Const PROC_NAME As String = "FK07_GetKazeiIdx"

        Dim IDX As Integer = 0
        Dim DBG_ERR As String = ""
        Dim i As Integer

        Try

            ' Nothing and a zero-length array skip the search and return 0 after the warning.
            If PI_Kazei Is Nothing OrElse PI_Kazei.Length = 0 Then
                DBG_ERR = "引数 PI_Kazei() が空です。（FK07_GetKazeiIdx）"
                Exit Try
            End If

            For i = 0 To PI_Kazei.Length - 1
                ' The codes were trimmed when loaded, so a padded argument such as " 10 " still
                ' matches "10".
                If PI_Kazei(i).KAZEI = Trim(PI_KazeiCd) Then
                    IDX = i
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            DBG_ERR = ex.Message + ControlChars.CrLf + ControlChars.CrLf + _
                        sf.GetMethod.ReflectedType.ToString + ControlChars.CrLf + _
                        sf.GetMethod.Name
        Finally
            ' The message appears once, after the search or its failure, titled with
            ' C_MODULE_NAME.
            If DBG_ERR <> "" Then
                MessageBox.Show(DBG_ERR, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return IDX
    End Function

End Module
