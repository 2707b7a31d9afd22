' Reads and writes the C06_DENKU table for the current company in gstrKaiCd, carrying each row in
' the typDenku structure. GetAllDenku and GetOneDenku run a SELECT through
' gcnnMain.ExecuteAdapter, left-joining M29_TANTO to add the entry person's short name, then copy
' each row into typDenku. FncInsert, FncUpdate and FncDelete build SQL text from a typDenku or a
' code and run it with gcnnMain.RunSql. FncLockMyRec takes an update lock on one row before a
' change. Each function returns an Integer (0 on success, -255 unless a more specific code is set)
' plus a ByRef message, and catches its own exceptions instead of throwing.
Imports Com01Def

Module MDL_C06_001
    '伝区桁数
    Public Const C_BYTE_DENKU_NM As Integer = 20
    Public Const C_BYTE_DENKU_RM As Integer = 6

    '========================================
    '　伝区マスタ構造体
    '========================================
    Public Structure typDenku

        ''' <summary>
        ''' Together with the company code in gstrKaiCd, this is the value that every WHERE clause
        ''' in this module uses to pick out a single row.
        ''' </summary>
        Public DENKU_CD As String                       '伝区コード
        Public DEN_BNR_CD As String                     '伝票番号区分
        Public DENKU_NM As String                       '伝区名
        Public DENKU_RM As String                       '伝区略名
        ''' <summary>
        ''' The enum fields from here through SIYO_KBN are read with CType from the stored numbers
        ''' and written back with CStr, which gives the numeric value, so the column holds the
        ''' enum's underlying integer.
        ''' </summary>
        Public ZEIDEN_FL As FKDef.genmZeidenFl          '税伝区フラグ
        Public TANKA_UPD_FL As FKDef.genmTankaUpdFl     '単価変更フラグ
        Public GYOMU_FL As FKDef.genmGyomuFl            '業務フラグ
        Public GENKAKE_FL As FKDef.genmGenKakeFl        '現・掛フラグ
        Public SUR_FUGO As FKDef.genmFugoHenkan         '数量符号変換
        Public TANKA_FUGO As FKDef.genmFugoHenkan       '単価符号変換
        Public KNG_FUGO As FKDef.genmFugoHenkan         '金額符号変換
        Public BNR_FUGO As FKDef.genmKasanFugo          '分類加算符号
        Public URIK_FUGO As FKDef.genmKasanFugo         '売上原価加算符号
        Public KAIK_FUGO As FKDef.genmKasanFugo         '買掛金加算符号
        Public MUKE_FUGO As FKDef.genmKasanFugo         '未収入金加算符号
        Public MHAR_FUGO As FKDef.genmKasanFugo         '未払金加算符号
        Public ZAIK_FUGO As FKDef.genmKasanFugo         '在庫増減加算符号
        Public SIWAKE_FL As FKDef.genmSiwakeFl          '仕訳集計フラグ
        Public UTIWAKE_FL As FKDef.genmUtiwakeFl        '内訳集計フラグ
        Public SIYO_KBN As FKDef.genmSiyoKbn            '仕様区分
        ''' <summary>
        ''' After a read, this holds the text form yyyy/MM/dd HH:mm:ss; when it is blank, FncInsert
        ''' writes the server time instead.
        ''' </summary>
        Public TRK_YMD As String                        '登録年月日
        Public MNT_YMD As String                        '保守年月日
        Public INPMAN As String                         '入力者
        ''' <summary>
        ''' Filled only by the reads, from the joined staff table; the insert and update statements
        ''' never write it.
        ''' </summary>
        Public INPMAN_RM As String                      '入力者略名
        ''' <summary>
        ''' Row version: FncInsert stores 0 and FncUpdate adds 1 on the server, so the value held
        ''' here is never written by either method.
        ''' </summary>
        Public CNTER As Integer                         'カウンタ

        ''' <summary>
        ''' Only Initialize sets this field; none of the database methods in this module read or
        ''' write it.
        ''' </summary>
        Public KousinSiji As MstDef.defKousin           '更新指示

        '初期化
        Public Sub Initialize()
            ' Resets every field to a known default. GetAllDenku calls it before each row and
            ' GetOneDenku calls it on the caller's PO_Data, so a failed single read returns these
            ' defaults.
            DENKU_CD = ""                               '伝区コード
            DEN_BNR_CD = ""                             '伝票番号区分
            DENKU_NM = ""                               '伝区名
            DENKU_RM = ""                               '伝区略名
            ZEIDEN_FL = FKDef.genmZeidenFl.NrmLine      '税伝区フラグ
            TANKA_UPD_FL = FKDef.genmTankaUpdFl.Nasi    '単価変更フラグ
            GYOMU_FL = FKDef.genmGyomuFl.Uri            '業務フラグ
            GENKAKE_FL = FKDef.genmGenKakeFl.None       '現・掛フラグ
            SUR_FUGO = FKDef.genmFugoHenkan.Nasi        '数量符号変換
            TANKA_FUGO = FKDef.genmFugoHenkan.Nasi      '単価符号変換
            KNG_FUGO = FKDef.genmFugoHenkan.Nasi        '金額符号変換
            BNR_FUGO = FKDef.genmKasanFugo.Nasi         '分類加算符号
            URIK_FUGO = FKDef.genmKasanFugo.Nasi        '売上原価加算符号
            KAIK_FUGO = FKDef.genmKasanFugo.Nasi        '買掛金加算符号
            MUKE_FUGO = FKDef.genmKasanFugo.Nasi        '未収入金加算符号
            MHAR_FUGO = FKDef.genmKasanFugo.Nasi        '未払金加算符号
            ZAIK_FUGO = FKDef.genmKasanFugo.Nasi        '在庫増減加算符号
            SIWAKE_FL = FKDef.genmSiwakeFl.Nasi         '仕訳集計フラグ
            UTIWAKE_FL = FKDef.genmUtiwakeFl.Nasi       '内訳集計フラグ
            SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff            '仕様区分
            TRK_YMD = ""                                '登録年月日
            MNT_YMD = ""                                '保守年月日
            INPMAN = ""                                 '入力者
            INPMAN_RM = ""                              '入力者略名
            ' -1 sets an unread structure apart from rows written by FncInsert, whose counter
            ' starts at 0.
            CNTER = -1                                  'カウンタ

            KousinSiji = MstDef.defKousin.Skip          '更新指示
        End Sub
    End Structure

    '********************************************************************************
    '               伝区マスタ  全部読込
    '********************************************************************************
    Public Function GetAllDenku(ByRef PO_DataList As List(Of typDenku),
                                    ByRef PO_ErrMsg As String) As Integer
        ' Fills PO_DataList with every row for the company. It returns 0 on success, 15 when the
        ' query finds nothing, and -255 for a Nothing list, a failed query or an exception, with
        ' the reason in PO_ErrMsg.
        Dim strSQL As String = ""
        Dim cErr As Com01Def.Com01Err
        Dim myDs As DataSet = Nothing
        ' One structure is reused for every row. Because typDenku is a Structure, List.Add stores
        ' a copy, so later passes do not change items already added.
        Dim [cstr] As New typDenku

        ' Stays -255 unless a path below sets it, so any Exit Try that does not assign a value
        ' reports a general failure.
        Dim intReturn As Integer = -255
        Try
            'エラー番号初期化
            PO_ErrMsg = ""

            'リストがNothingならエラー終了
            If PO_DataList Is Nothing Then
                ' The list is not cleared on this path, and intReturn stays -255.
                PO_ErrMsg = "伝区データを設定するリストがNothingです"
                Exit Try
            End If
            'リストの内容を全消去
            PO_DataList.Clear()

            '-------------------------------------------------------------------
            'データ取得
            '-------------------------------------------------------------------
            'SQL文
            strSQL = ""

            strSQL = "SELECT "
            strSQL &= " DN.DENKU_CD, "
            strSQL &= " DN.DEN_BNR_CD, "
            strSQL &= " DN.DENKU_NM, "
            strSQL &= " DN.DENKU_RM, "
            strSQL &= " DN.ZEIDEN_FL, "
            strSQL &= " DN.TANKA_UPD_FL, "
            strSQL &= " DN.GYOMU_FL, "
            strSQL &= " DN.GENKAKE_FL, "
            strSQL &= " DN.SUR_FUGO, "
            strSQL &= " DN.TANKA_FUGO, "
            strSQL &= " DN.KNG_FUGO, "
            strSQL &= " DN.BNR_FUGO, "
            strSQL &= " DN.URIK_FUGO, "
            strSQL &= " DN.KAIK_FUGO, "
            strSQL &= " DN.MUKE_FUGO, "
            strSQL &= " DN.MHAR_FUGO, "
            strSQL &= " DN.ZAIK_FUGO, "
            strSQL &= " DN.SIWAKE_FL, "
            strSQL &= " DN.UTIWAKE_FL, "
            strSQL &= " DN.SIYO_KBN, "
            strSQL &= " DN.TRK_YMD, "
            strSQL &= " DN.MNT_YMD, "
            strSQL &= " DN.INPMAN, "
            strSQL &= " DN.CNTER, "
            ' IsNull turns a missing staff match into an empty string. This matters because
            ' assigning DBNull to the String field would throw and send the call to the Catch
            ' block.
            strSQL &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
            strSQL &= "FROM "
            strSQL &= " C06_DENKU AS DN "
            ' A LEFT JOIN, so a row whose INPMAN has no matching staff entry for the same company
            ' still appears in the result.
            strSQL &= "LEFT JOIN M29_TANTO AS TNT ON "
            strSQL &= " TNT.TAN_CD = DN.INPMAN AND "
            strSQL &= " TNT.KAISYA_CD = DN.KAISYA_CD "
            strSQL &= "WHERE"
            ' gstrKaiCd is placed into the SQL text without doubling any quotes, unlike the codes
            ' passed in as parameters.
            strSQL &= " DN.KAISYA_CD = '" & gstrKaiCd & "' "
            ' Items reach the list in DENKU_CD order, so callers get the codes sorted.
            strSQL &= "ORDER BY DENKU_CD"

            '-------------------------------------------------------------------
            'データ取得
            '-------------------------------------------------------------------
            'データセットにテーブル取得
            myDs = New DataSet
            ' ExecuteAdapter fills myDs and returns a Com01Err status. The checks below treat a
            ' negative status as a failure and Inv as an empty result.
            cErr = gcnnMain.ExecuteAdapter(strSQL, myDs, "")
            'データ取得失敗ならエラー終了
            If cErr < 0 Then
                ' intReturn stays -255 here, and myDs is still set, so the Finally block disposes
                ' it.
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                Exit Try
            End If
            'データが無いときは、インバリッドで終了
            If cErr = Com01Err.Inv Then
                'インバリッド
                intReturn = 15

                '終了
                myDs.Dispose()
                ' Setting myDs to Nothing after Dispose keeps the Finally block from disposing it
                ' a second time.
                myDs = Nothing
                Exit Try
            End If

            ' Only the first table in the DataSet is read. With zero rows the loop body never runs
            ' and the list stays empty.
            For p As Integer = 0 To myDs.Tables(0).Rows.Count - 1 Step 1
                ' Resetting first means no value from the previous row can carry over into this
                ' one.
                [cstr].Initialize()
                With myDs.Tables(0).Rows(p)

                    ' The string columns are assigned through implicit conversion. A DBNull in any
                    ' of them throws, which ends the whole read through the Catch block with the
                    ' rows added so far left in the list.
                    [cstr].DENKU_CD = .Item("DENKU_CD") '伝区コード
                    [cstr].DEN_BNR_CD = .Item("DEN_BNR_CD") '伝票番号区分
                    [cstr].DENKU_NM = .Item("DENKU_NM") '伝区名
                    [cstr].DENKU_RM = .Item("DENKU_RM") '伝区略名
                    ' CType turns the stored number into the enum without checking its range, so
                    ' an unknown number is kept as an undefined enum value.
                    [cstr].ZEIDEN_FL = CType(.Item("ZEIDEN_FL"), FKDef.genmZeidenFl) '税伝区フラグ
                    [cstr].TANKA_UPD_FL = CType(.Item("TANKA_UPD_FL"), FKDef.genmTankaUpdFl) '単価変更フラグ
                    [cstr].GYOMU_FL = CType(.Item("GYOMU_FL"), FKDef.genmGyomuFl) '業務フラグ
                    [cstr].GENKAKE_FL = CType(.Item("GENKAKE_FL"), FKDef.genmGenKakeFl) '現・掛フラグ
                    [cstr].SUR_FUGO = CType(.Item("SUR_FUGO"), FKDef.genmFugoHenkan) '数量符号変換
                    [cstr].TANKA_FUGO = CType(.Item("TANKA_FUGO"), FKDef.genmFugoHenkan) '単価符号変換
                    [cstr].KNG_FUGO = CType(.Item("KNG_FUGO"), FKDef.genmFugoHenkan) '金額符号変換
                    [cstr].BNR_FUGO = CType(.Item("BNR_FUGO"), FKDef.genmKasanFugo) '分類加算符号
                    [cstr].URIK_FUGO = CType(.Item("URIK_FUGO"), FKDef.genmKasanFugo) '売上原価加算符号
                    [cstr].KAIK_FUGO = CType(.Item("KAIK_FUGO"), FKDef.genmKasanFugo) '買掛金加算符号
                    [cstr].MUKE_FUGO = CType(.Item("MUKE_FUGO"), FKDef.genmKasanFugo) '未収入金加算符号
                    [cstr].MHAR_FUGO = CType(.Item("MHAR_FUGO"), FKDef.genmKasanFugo) '未払金加算符号
                    [cstr].ZAIK_FUGO = CType(.Item("ZAIK_FUGO"), FKDef.genmKasanFugo) '在庫増減加算符号
                    [cstr].SIWAKE_FL = CType(.Item("SIWAKE_FL"), FKDef.genmSiwakeFl) '仕訳集計フラグ
                    [cstr].UTIWAKE_FL = CType(.Item("UTIWAKE_FL"), FKDef.genmUtiwakeFl) '内訳集計フラグ
                    [cstr].SIYO_KBN = CType(.Item("SIYO_KBN"), FKDef.genmSiyoKbn) '仕様区分
                    ' Formatting with InvariantInfo keeps the '/' and ':' separators fixed
                    ' whatever the machine's culture is, so FncInsert and FncUpdate can send the
                    ' text back as it is.
                    [cstr].TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) '登録年月日
                    [cstr].MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) '保守年月日
                    [cstr].INPMAN = .Item("INPMAN") '入力者
                    [cstr].INPMAN_RM = .Item("INPMAN_RM") '入力者略名
                    ' CInt throws on DBNull; the Catch block handles that like any other read
                    ' error.
                    [cstr].CNTER = CInt(.Item("CNTER")) 'カウンタ
                End With

                ' PO_DataList is ByRef, but the caller's list object itself is filled, so callers
                ' holding the same list see the rows.
                PO_DataList.Add([cstr])
            Next
            myDs.Dispose()
            myDs = Nothing

            ' Reached only after every row has been copied without an exception.
            intReturn = 0

        Catch ex As Exception
            '-------------------------------------------------------------------
            'エラー時共通処理
            '-------------------------------------------------------------------
            'エラーメッセージセット
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)

            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' module's type name and this method's name, separated by blank lines from the
            ' exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            '-------------------------------------------------------------------
            'データリソース開放
            '-------------------------------------------------------------------
            Try
                ' Disposal errors are swallowed so that cleanup cannot hide the result already
                ' set.
                If myDs IsNot Nothing Then
                    myDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        ' The value is set to 0, 15 or left at -255 by the paths above; PO_ErrMsg is empty only
        ' when the result is 0 or 15.
        Return intReturn
    End Function
    '********************************************************************************
    '               伝区マスタ  単独読込
    '********************************************************************************
    Public Function GetOneDenku(ByVal PI_Cd As String,
                                   ByRef PO_Data As typDenku,
                                   ByRef PO_ErrMsg As String) As Integer
        ' Reads the row whose DENKU_CD equals PI_Cd into PO_Data. It returns 0 when found, 15 when
        ' absent and -255 on failure; on any non-zero result PO_Data keeps the values from
        ' Initialize.
        Dim strSQL As String = ""
        Dim cErr As Com01Def.Com01Err
        Dim myDs As DataSet = Nothing

        Dim intReturn As Integer = -255
        Try
            'エラー番号初期化
            PO_ErrMsg = ""

            '初期化
            PO_Data.Initialize()

            '-------------------------------------------------------------------
            'データ取得
            '-------------------------------------------------------------------
            'SQL文
            strSQL = ""

            ' The select list and join are the same as in GetAllDenku, so both reads fill typDenku
            ' the same way.
            strSQL = "SELECT "
            strSQL &= " DN.DENKU_CD, "
            strSQL &= " DN.DEN_BNR_CD, "
            strSQL &= " DN.DENKU_NM, "
            strSQL &= " DN.DENKU_RM, "
            strSQL &= " DN.ZEIDEN_FL, "
            strSQL &= " DN.TANKA_UPD_FL, "
            strSQL &= " DN.GYOMU_FL, "
            strSQL &= " DN.GENKAKE_FL, "
            strSQL &= " DN.SUR_FUGO, "
            strSQL &= " DN.TANKA_FUGO, "
            strSQL &= " DN.KNG_FUGO, "
            strSQL &= " DN.BNR_FUGO, "
            strSQL &= " DN.URIK_FUGO, "
            strSQL &= " DN.KAIK_FUGO, "
            strSQL &= " DN.MUKE_FUGO, "
            strSQL &= " DN.MHAR_FUGO, "
            strSQL &= " DN.ZAIK_FUGO, "
            strSQL &= " DN.SIWAKE_FL, "
            strSQL &= " DN.UTIWAKE_FL, "
            strSQL &= " DN.SIYO_KBN, "
            strSQL &= " DN.TRK_YMD, "
            strSQL &= " DN.MNT_YMD, "
            strSQL &= " DN.INPMAN, "
            strSQL &= " DN.CNTER, "
            strSQL &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
            strSQL &= "FROM "
            strSQL &= " C06_DENKU AS DN "
            strSQL &= "LEFT JOIN M29_TANTO AS TNT ON "
            strSQL &= " TNT.TAN_CD = DN.INPMAN AND "
            strSQL &= " TNT.KAISYA_CD = DN.KAISYA_CD "
            strSQL &= "WHERE"
            ' Single quotes in the code are doubled, so a code A'B becomes the literal 'A''B' and
            ' stays one string in the SQL.
            strSQL &= " DN.DENKU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL &= " DN.KAISYA_CD = '" & gstrKaiCd & "' "

            '-------------------------------------------------------------------
            'データ取得
            '-------------------------------------------------------------------
            'データセットにテーブル取得
            myDs = New DataSet
            ' The status handling matches GetAllDenku: a negative status means failure with -255,
            ' and Inv means no row, which returns 15.
            cErr = gcnnMain.ExecuteAdapter(strSQL, myDs, "")
            'データ取得失敗ならエラー終了
            If cErr < 0 Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                Exit Try
            End If
            'データが無いときは、インバリッドで終了
            If cErr = Com01Err.Inv Then
                'インバリッド
                intReturn = 15

                '終了
                myDs.Dispose()
                ' Cleared here so that the Finally block skips a second Dispose.
                myDs = Nothing
                Exit Try
            End If


            ' Only row 0 is copied; the query has no ORDER BY, so if several rows matched, which
            ' one comes first is up to the database.
            With myDs.Tables(0).Rows(0)
                PO_Data.DENKU_CD = .Item("DENKU_CD") '伝区コード
                PO_Data.DEN_BNR_CD = .Item("DEN_BNR_CD") '伝票番号区分
                PO_Data.DENKU_NM = .Item("DENKU_NM") '伝区名
                PO_Data.DENKU_RM = .Item("DENKU_RM") '伝区略名
                PO_Data.ZEIDEN_FL = CType(.Item("ZEIDEN_FL"), FKDef.genmZeidenFl) '税伝区フラグ
                PO_Data.TANKA_UPD_FL = CType(.Item("TANKA_UPD_FL"), FKDef.genmTankaUpdFl) '単価変更フラグ
                PO_Data.GYOMU_FL = CType(.Item("GYOMU_FL"), FKDef.genmGyomuFl) '業務フラグ
                PO_Data.GENKAKE_FL = CType(.Item("GENKAKE_FL"), FKDef.genmGenKakeFl) '現・掛フラグ
                PO_Data.SUR_FUGO = CType(.Item("SUR_FUGO"), FKDef.genmFugoHenkan) '数量符号変換
                PO_Data.TANKA_FUGO = CType(.Item("TANKA_FUGO"), FKDef.genmFugoHenkan) '単価符号変換
                PO_Data.KNG_FUGO = CType(.Item("KNG_FUGO"), FKDef.genmFugoHenkan) '金額符号変換
                PO_Data.BNR_FUGO = CType(.Item("BNR_FUGO"), FKDef.genmKasanFugo) '分類加算符号
                PO_Data.URIK_FUGO = CType(.Item("URIK_FUGO"), FKDef.genmKasanFugo) '売上原価加算符号
                PO_Data.KAIK_FUGO = CType(.Item("KAIK_FUGO"), FKDef.genmKasanFugo) '買掛金加算符号
                PO_Data.MUKE_FUGO = CType(.Item("MUKE_FUGO"), FKDef.genmKasanFugo) '未収入金加算符号
                PO_Data.MHAR_FUGO = CType(.Item("MHAR_FUGO"), FKDef.genmKasanFugo) '未払金加算符号
                PO_Data.ZAIK_FUGO = CType(.Item("ZAIK_FUGO"), FKDef.genmKasanFugo) '在庫増減加算符号
                PO_Data.SIWAKE_FL = CType(.Item("SIWAKE_FL"), FKDef.genmSiwakeFl) '仕訳集計フラグ
                PO_Data.UTIWAKE_FL = CType(.Item("UTIWAKE_FL"), FKDef.genmUtiwakeFl) '内訳集計フラグ
                PO_Data.SIYO_KBN = CType(.Item("SIYO_KBN"), FKDef.genmSiyoKbn) '仕様区分
                ' Uses the same invariant yyyy/MM/dd HH:mm:ss form as GetAllDenku, so a value read
                ' here can go straight back into FncUpdate.
                PO_Data.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) '登録年月日
                PO_Data.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) '保守年月日
                PO_Data.INPMAN = .Item("INPMAN") '入力者
                PO_Data.INPMAN_RM = .Item("INPMAN_RM") '入力者略名
                PO_Data.CNTER = CInt(.Item("CNTER")) 'カウンタ
            End With

            myDs.Dispose()
            myDs = Nothing

            ' A DBNull in any column throws before this line, leaving a partly filled PO_Data and
            ' a result of -255.
            intReturn = 0

        Catch ex As Exception
            '-------------------------------------------------------------------
            'エラー時共通処理
            '-------------------------------------------------------------------
            'エラーメッセージセット
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)

            ' The same message layout as the other methods: the exception text, then the module
            ' type and method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name

        Finally
            '-------------------------------------------------------------------
            'データリソース開放
            '-------------------------------------------------------------------
            Try
                If myDs IsNot Nothing Then
                    myDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        ' 0 means found, 15 means absent and -255 means failure.
        Return intReturn
    End Function

    '********************************************************************************
    '               伝区マスタ 追加処理
    '********************************************************************************
    Public Function FncInsert(ByRef PI_AddStruct As typDenku,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Inserts one row built from PI_AddStruct under the company in gstrKaiCd. It returns 0,
        ' -100 for a duplicate key, -115 for a lock conflict or -255 otherwise; the structure is
        ' only read, even though it is passed ByRef.
        Dim intReturn As Integer = -255
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim intUpdCnt As Integer
        Try
            'エラー番号初期化
            PO_ErrMsg = ""

            '--------------------------------------------------------
            'SQL文作成
            '--------------------------------------------------------
            strSQL = ""
            strSQL = "INSERT INTO C06_DENKU ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " DENKU_CD, "
            strSQL &= " DEN_BNR_CD, "
            strSQL &= " DENKU_NM, "
            strSQL &= " DENKU_RM, "
            strSQL &= " ZEIDEN_FL, "
            strSQL &= " TANKA_UPD_FL, "
            strSQL &= " GYOMU_FL, "
            strSQL &= " GENKAKE_FL, "
            strSQL &= " SUR_FUGO, "
            strSQL &= " TANKA_FUGO, "
            strSQL &= " KNG_FUGO, "
            strSQL &= " BNR_FUGO, "
            strSQL &= " URIK_FUGO, "
            strSQL &= " KAIK_FUGO, "
            strSQL &= " MUKE_FUGO, "
            strSQL &= " MHAR_FUGO, "
            strSQL &= " ZAIK_FUGO, "
            strSQL &= " SIWAKE_FL, "
            strSQL &= " UTIWAKE_FL, "
            strSQL &= " SIYO_KBN, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN, "
            strSQL &= " CNTER "
            strSQL &= ") VALUES ("
            ' The company column comes from the global code rather than the structure, so a row is
            ' always filed under the current company.
            strSQL &= "'" & gstrKaiCd & "', "
            ' Each text value has its quotes doubled before being wrapped in quotes, as in the
            ' reads.
            strSQL &= "'" & Replace(PI_AddStruct.DENKU_CD, "'", "''") & "', "
            strSQL &= "'" & Replace(PI_AddStruct.DEN_BNR_CD, "'", "''") & "', "
            strSQL &= "'" & Replace(PI_AddStruct.DENKU_NM, "'", "''") & "', "
            strSQL &= "'" & Replace(PI_AddStruct.DENKU_RM, "'", "''") & "', "
            ' The enum values go in unquoted, because CStr of an enum gives its numeric text.
            strSQL &= CStr(PI_AddStruct.ZEIDEN_FL) & ", "
            strSQL &= CStr(PI_AddStruct.TANKA_UPD_FL) & ", "
            strSQL &= CStr(PI_AddStruct.GYOMU_FL) & ", "
            strSQL &= CStr(PI_AddStruct.GENKAKE_FL) & ", "
            strSQL &= CStr(PI_AddStruct.SUR_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.TANKA_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.KNG_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.BNR_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.URIK_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.KAIK_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.MUKE_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.MHAR_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.ZAIK_FUGO) & ", "
            strSQL &= CStr(PI_AddStruct.SIWAKE_FL) & ", "
            strSQL &= CStr(PI_AddStruct.UTIWAKE_FL) & ", "
            strSQL &= CStr(PI_AddStruct.SIYO_KBN) & ", "

            ' A blank TRK_YMD lets the server time fill the column; otherwise the caller's text,
            ' for example the invariant form a read returned, is stored as it is.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSQL &= "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                ' GetSvrTime(False) is called separately for each column, so TRK_YMD and MNT_YMD
                ' may come from two separate calls.
                strSQL &= " '" & gcnnMain.GetSvrTime(False) & "', "
            End If

            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL &= "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL &= " '" & gcnnMain.GetSvrTime(False) & "', "
            End If

            strSQL &= "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            ' New rows always start their counter at 0, whatever CNTER holds in the structure.
            strSQL &= "0 "

            strSQL &= ") "

            '-------------------------------------------------------------------
            'レコード追加クエリ発行
            '-------------------------------------------------------------------
            'クエリ実行
            cErr = gcnnMain.RunSql(strSQL, intUpdCnt)
            'エラーチェック
            Select Case cErr

                ' The specific statuses are listed before Case Is <> 0. If that order were
                ' reversed, a duplicate key or a lock conflict would fall into the general failure
                ' branch.
                Case Com01Err.PrKeyErr
                    '主キー重複エラー

                    'エラーメッセージセット
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(伝区マスタ　伝区コード[" & PI_AddStruct.DENKU_CD & "])"

                    ' -100 tells the caller that the key already exists, so it can show the
                    ' duplicate message rather than a general error.
                    intReturn = -100

                    Exit Try

                Case Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(伝区マスタ　伝区コード[" & PI_AddStruct.DENKU_CD & "])"

                    ' -115 marks a lock conflict, the same code FncUpdate and FncDelete use.
                    intReturn = -115
                    Exit Try

                ' Any other non-zero status leaves intReturn at -255 with a general failure
                ' message.
                Case Is <> 0
                    'エラーメッセージセット
                    PO_ErrMsg = "伝区マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(伝区マスタ　伝区コード[" & PI_AddStruct.DENKU_CD & "])"

                    Exit Try

                Case Else
                    'なにもしない
            End Select

            ' The affected row count is not checked here; a zero status alone counts as success.
            intReturn = 0

        Catch ex As Exception
            '-------------------------------------------------------------------
            'エラー時共通処理
            '-------------------------------------------------------------------
            'エラーメッセージセット
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        End Try
        Return intReturn
    End Function

    '********************************************************************************
    '            　　　　　伝区マスタ更新処理
    '********************************************************************************
    Public Function FncUpdate(ByRef PI_UpdStruct As typDenku,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Overwrites every editable column of the row keyed by DENKU_CD and gstrKaiCd with
        ' PI_UpdStruct. It returns 0 only when exactly one row changed, -115 on a lock conflict
        ' and -255 otherwise.
        Dim intReturn As Integer = -255
        Dim cErr As Com01Err
        Dim strSQL As String
        Dim intUpdCnt As Integer
        Try
            'エラー番号初期化
            PO_ErrMsg = ""

            '--------------------------------------------------------
            'SQL文作成
            '--------------------------------------------------------
            strSQL = ""
            ' TRK_YMD, DENKU_CD and KAISYA_CD are not in the SET list, so the creation time and
            ' the key never change through an update.
            strSQL = "UPDATE C06_DENKU SET "
            strSQL += " DEN_BNR_CD = '" & Replace(PI_UpdStruct.DEN_BNR_CD, "'", "''") & "', "
            strSQL += " DENKU_NM = '" & Replace(PI_UpdStruct.DENKU_NM, "'", "''") & "', "
            strSQL += " DENKU_RM = '" & Replace(PI_UpdStruct.DENKU_RM, "'", "''") & "', "
            strSQL += " ZEIDEN_FL = " & CStr(PI_UpdStruct.ZEIDEN_FL) & ", "
            strSQL += " TANKA_UPD_FL = " & CStr(PI_UpdStruct.TANKA_UPD_FL) & ", "
            strSQL += " GYOMU_FL = " & CStr(PI_UpdStruct.GYOMU_FL) & ", "
            strSQL += " GENKAKE_FL = " & CStr(PI_UpdStruct.GENKAKE_FL) & ", "
            strSQL += " SUR_FUGO = " & CStr(PI_UpdStruct.SUR_FUGO) & ", "
            strSQL += " TANKA_FUGO = " & CStr(PI_UpdStruct.TANKA_FUGO) & ", "
            strSQL += " KNG_FUGO = " & CStr(PI_UpdStruct.KNG_FUGO) & ", "
            strSQL += " BNR_FUGO = " & CStr(PI_UpdStruct.BNR_FUGO) & ", "
            strSQL += " URIK_FUGO = " & CStr(PI_UpdStruct.URIK_FUGO) & ", "
            strSQL += " KAIK_FUGO = " & CStr(PI_UpdStruct.KAIK_FUGO) & ", "
            strSQL += " MUKE_FUGO = " & CStr(PI_UpdStruct.MUKE_FUGO) & ", "
            strSQL += " MHAR_FUGO = " & CStr(PI_UpdStruct.MHAR_FUGO) & ", "
            strSQL += " ZAIK_FUGO = " & CStr(PI_UpdStruct.ZAIK_FUGO) & ", "
            strSQL += " SIWAKE_FL = " & CStr(PI_UpdStruct.SIWAKE_FL) & ", "
            strSQL += " UTIWAKE_FL = " & CStr(PI_UpdStruct.UTIWAKE_FL) & ", "
            strSQL += " SIYO_KBN = " & CStr(PI_UpdStruct.SIYO_KBN) & ", "
            ' As on insert, a blank MNT_YMD falls back to the server time.
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL += " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL += " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL += " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' The counter is raised on the server from the stored value, so a stored counter of 3
            ' becomes 4 whatever CNTER the structure holds.
            strSQL += " CNTER = (CNTER + 1) "
            strSQL += "WHERE "
            ' The key values are used only to find the row; the code and company themselves are
            ' not changed.
            strSQL += " DENKU_CD = '" & Replace(PI_UpdStruct.DENKU_CD, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            '-------------------------------------------------------------------
            'レコード更新クエリ発行
            '-------------------------------------------------------------------
            'クエリ実行
            cErr = gcnnMain.RunSql(strSQL, intUpdCnt)
            'エラーチェック
            Select Case cErr
                ' Checked before Case Is <> 0, so a lock conflict gets -115 and its own message.
                Case Com01Err.LockErr

                    'エラーメッセージセット
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(伝区マスタ　伝区コード[" & PI_UpdStruct.DENKU_CD & "])"

                    intReturn = -115

                    Exit Try

                ' A general failure leaves intReturn at -255.
                Case Is <> 0
                    'エラーメッセージセット
                    PO_ErrMsg = "伝区マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(伝区マスタ　伝区コード[" & PI_UpdStruct.DENKU_CD & "])"
                    Exit Try

                ' A zero status with an affected count other than 1, for example 0 after another
                ' terminal removed the row, is reported with -255 and a message saying there was
                ' no data to update.
                Case Else
                    '更新件数が合っているかチェック
                    If intUpdCnt <> 1 Then
                        'エラーメッセージセット
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(伝区マスタ　伝区コード[" & PI_UpdStruct.DENKU_CD & "])"
                        Exit Try
                    End If
            End Select

            ' Reached only when the status is 0 and exactly one row changed.
            intReturn = 0

        Catch ex As Exception
            '-------------------------------------------------------------------
            'エラー時共通処理
            '-------------------------------------------------------------------
            'エラーメッセージセット
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        End Try
        Return intReturn
    End Function

    '********************************************************************************
    '            　　　　　伝区マスタ削除処理
    '********************************************************************************
    Public Function FncDelete(ByVal PI_Cd As String,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Deletes the row for PI_Cd under gstrKaiCd. It returns 0 on a zero status, -115 on a lock
        ' conflict and -255 otherwise. Its messages use the same update wording as FncUpdate.
        Dim intReturn As Integer = -255
        Dim cErr As Com01Err
        Dim strSQL As String
        Dim intUpdCnt As Integer
        Try
            'エラー番号初期化
            PO_ErrMsg = ""
            '--------------------------------------------------------
            'SQL文作成
            '--------------------------------------------------------
            strSQL = ""
            strSQL = "DELETE FROM C06_DENKU "
            strSQL += "WHERE "
            ' The company filter means only the current company's row can be deleted.
            strSQL += " DENKU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            '-------------------------------------------------------------------
            'レコード更新クエリ発行
            '-------------------------------------------------------------------
            'クエリ実行
            cErr = gcnnMain.RunSql(strSQL, intUpdCnt)
            'エラーチェック
            Select Case cErr
                ' A lock conflict is checked before the general non-zero case so that it gets
                ' -115.
                Case Com01Err.LockErr

                    'エラーメッセージセット
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg += "(伝区マスタ　伝区コード[" & PI_Cd & "])"

                    intReturn = -115

                    Exit Try

                ' Any other non-zero status returns -255.
                Case Is <> 0
                    'エラーメッセージセット
                    PO_ErrMsg = "伝区マスタの更新に失敗しました。"
                    PO_ErrMsg += "(伝区マスタ　伝区コード[" & PI_Cd & "])"
                    Exit Try

                ' intUpdCnt is not examined, so deleting a code that has no row still returns 0.
                Case Else
                    'なにもしない
            End Select


            ' Success depends only on the status RunSql returned.
            intReturn = 0

        Catch ex As Exception
            '-------------------------------------------------------------------
            'エラー時共通処理
            '-------------------------------------------------------------------
            'エラーメッセージセット
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        End Try
        Return intReturn
    End Function

    '********************************************************************************
    '               伝区マスタ カウンタ確認ロックがけ
    '********************************************************************************
    Public Function FncLockMyRec(ByVal PI_Cd As String,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Takes an update lock on the row for PI_Cd. It returns 0 when the row exists and the lock
        ' is granted, -150 when the row is gone and -255 on a lock conflict or any other failure.
        Dim intReturn As Integer = -255
        Dim cErr As Com01Err
        Dim strSQL As String
        Dim myDs As DataSet = Nothing

        Try
            'エラー番号初期化
            PO_ErrMsg = ""

            '-------------------------------------------------------------------
            'データ取得
            '-------------------------------------------------------------------
            'SQL文
            strSQL = ""
            ' On SQL Server, UPDLOCK holds the lock until the surrounding transaction ends. A
            ' caller that wants the row held through its later FncUpdate or FncDelete therefore
            ' runs all of them in one transaction on gcnnMain.
            strSQL = "SELECT CNTER FROM C06_DENKU WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " DENKU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & gstrKaiCd & "' "

            '-------------------------------------------------------------------
            'レコード参照クエリ発行
            '-------------------------------------------------------------------
            'データセットにテーブル取得
            myDs = New DataSet
            ' The same ExecuteAdapter call as in the reads; its status alone decides the result.
            cErr = gcnnMain.ExecuteAdapter(strSQL, myDs, "")
            'データ取得失敗ならエラー終了
            Select Case cErr
                ' This branch sets only a message and does not exit the Try, so intReturn stays
                ' -255 and control passes straight to the Finally block.
                Case Com01Err.LockErr

                    'エラーメッセージセット
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg += "(伝区マスタ　伝区コード[" & PI_Cd & "])"

                Case Is <> 0

                    ' Inv, meaning no row came back, is taken to mean another terminal deleted the
                    ' record, and returns the separate code -150.
                    If cErr = Com01Err.Inv Then
                        'エラーメッセージセット

                        PO_ErrMsg = "他の端末により削除されています。"
                        PO_ErrMsg += "(伝区マスタ　伝区コード[" & PI_Cd & "])"

                        intReturn = -150
                        Exit Try


                    Else
                        'エラーメッセージセット
                        PO_ErrMsg = "ロックに失敗しました。"
                        ' Any other non-zero status is treated as a failed lock and returns -255.
                        PO_ErrMsg += "(伝区マスタ　伝区コード[" & PI_Cd & "])"
                        Exit Try

                    End If
                ' The CNTER value read is not compared here; only the lock and the row's existence
                ' decide the result.
                Case Else
                    '終了
                    myDs.Dispose()
                    myDs = Nothing
                    intReturn = 0
            End Select

        Catch ex As Exception
            '-------------------------------------------------------------------
            'エラー時共通処理
            '-------------------------------------------------------------------
            'エラーメッセージセット
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name

        Finally
            '-------------------------------------------------------------------
            'データリソース開放
            '-------------------------------------------------------------------
            Try
                ' Disposes myDs on every path except success, where it was already set to Nothing.
                If myDs IsNot Nothing Then
                    myDs.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try
        ' 0 means locked, -150 means deleted, and -255 covers lock conflicts, other failures and
        ' exceptions.
        Return intReturn
    End Function

End Module
