' Reads the sales journal work table for one pass, either normal or red reversal, and totals its
' lines into groups. Each group becomes one entry appended to the shared g_UriSiwake array, ready
' for the Yayoi journal export. Sub-account, department, tax class and description come from the
' C81_YAYOI settings joined per DENKU_CD. The credit tax class comes from GetKasiZeiKbn, and
' sign-reversed entries are passed to GyakuSiwake. Entries of one DATA_NO are tagged first,
' middle, last or alone, so slip boundaries survive in the flat array. New entries go after
' whatever earlier calls left in the array, and every run adds 100 to the read step's progress
' value in m_Step_ReadWk.
Partial Module JournalExportModule

#Region "定数・構造体"

    '---------------------------------------------------------------- 定数 BEGIN ----
    '識別FLag

    '---------------------------------------------------------------- 定数 END ------
#End Region
#Region "変数"

#End Region
#Region "関数・プロシージャ"

    '-------------------------------------------------------------------------------
    ' 機能：弥生仕訳ワーク(売上)読込み・枝番トリム(1伝票単位)
    '-------------------------------------------------------------------------------
    ' 引数：PI_frmSyori     ：(I)メイン画面
    '       PI_IsAkaTenki   ：(I)赤転処理フラグ(TRUE=赤転処理)
    '       PO_ErrMsg      ：(O)エラーメッセージ
    ' 戻値：0      = 正常
    '       0以外  = エラー
    '-------------------------------------------------------------------------------
    Private Function ReadWkData_Uri_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, _
                                             ByVal PI_IsAkaTenki As Boolean, _
                                             ByRef PO_ErrMsg As String) As Integer


        Dim vntErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Dim lngZenkaiNumRows As Integer

        Dim GrpKey As typGrpKey
        GrpKey = New typGrpKey()

        ' Starts as -255, so any exit before the final assignment reports failure; that covers a
        ' non-overflow query error and a caught exception. Only overflow (15), cancel (-100) and
        ' success (0) set other values.
        ReadWkData_Uri_1_Denpyo = -255

        Try
            PO_ErrMsg = ""
            strSQL = ""

            ' The inner query groups work lines that share every slip, tax and C81 setting column,
            ' and sums their amounts. The outer query then filters on those sums, which a WHERE
            ' clause in the inner query could not do.
            strSQL &= "SELECT "
            strSQL &= " WK.* "
            strSQL &= "FROM "

            strSQL &= " ("
            strSQL &= "SELECT "
            strSQL &= " SW.DATA_NO, "
            strSQL &= " SW.DEN_YMD, "
            strSQL &= " SW.TEKI_NM1, "
            strSQL &= " SW.TEKI_NM2, "
            strSQL &= " SW.DEN_NO, "
            strSQL &= " SW.TOKSK_CD, "
            strSQL &= " SW.TAX_PROC_FL, "
            strSQL &= " SW.M32_YAYOI_HJO, "
            strSQL &= " SW.M28_YAYOI_BMN, "
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.ZEIDEN_FL, "
            strSQL &= " SW.GENKAKE_FL, "
            strSQL &= " SW.SUR_FUGO, "
            strSQL &= " SW.TANKA_FUGO, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.KAZEI_CD, "
            strSQL &= " SW.ZEIRIT, "
            strSQL &= " SW.KARI_KMK, "
            strSQL &= " SW.KASI_KMK, "
            strSQL &= " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "

            strSQL &= " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            strSQL &= " YSM.KARI_HJO AS C81_KARI_HJO, "
            strSQL &= " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            strSQL &= " YSM.KARI_BMN AS C81_KARI_BMN, "
            strSQL &= " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            strSQL &= " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            strSQL &= " YSM.KASI_HJO AS C81_KASI_HJO, "
            strSQL &= " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            strSQL &= " YSM.KASI_BMN AS C81_KASI_BMN, "
            strSQL &= " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            strSQL &= " YSM.TEKIYOU AS C81_TEKIYOU, "
            strSQL &= " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            strSQL &= " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            strSQL &= " YSM.MEMO AS C81_MEMO, "
            strSQL &= " YSM.FUSEN1 AS C81_FUSEN1, "
            strSQL &= " YSM.FUSEN2 AS C81_FUSEN2, "
            strSQL &= " YSM.TYOUSEI AS C81_TYOUSEI, "

            strSQL &= " YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, "
            strSQL &= " YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, "

            ' The smallest LINE_NO of each group is used in the sort below, so groups keep their
            ' original line order within a slip.
            strSQL &= " MIN(SW.LINE_NO) AS MIN_LINE_NO, "

            ' In the red reversal pass every total is negated, so a line of 1,000 is exported as
            ' -1,000.
            If PI_IsAkaTenki = True Then
                strSQL &= " SUM(SW.KIN) * -1 AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL &= " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL &= " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL &= " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL &= " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL &= " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL &= " SUM(SW.KIN) AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) AS ZEI, "
                strSQL &= " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL &= " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL &= " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL &= " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL &= " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If

            strSQL &= "FROM "
            strSQL &= " WF21_SIWAKE_URI AS SW "

            strSQL &= " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL &= "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the code stays one SQL string
            ' literal. Only the current company's settings with TENKI_KBN 1 are joined, and
            ' because this is an inner join, lines with no matching setting are dropped.
            strSQL &= "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL &= "   YSM.TENKI_KBN = " & 1 & ") "

            ' Left join, so lines whose KAZEI_CD has no header row are kept; ISNULL turns their
            ' ZEIRIT_KBN into 0.
            strSQL &= " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSQL &= "  (SW.KAZEI_CD = M01H.KAZEI ) "


            strSQL &= "WHERE "
            ' Only lines with KEIJO_FL 1 are read. Lines with ZEIDEN_FL 1 are also excluded when
            ' TAX_PROC_FL is 1 or 3.
            strSQL &= " SW.KEIJO_FL = " & 1 & " AND "

            strSQL &= " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "

            ' DATA_NO filtering aside, DATA_KBN 0 selects the lines of the normal pass and any
            ' other value selects the lines of the red reversal pass.
            If PI_IsAkaTenki = True Then
                strSQL &= " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL &= " SW.DATA_KBN = " & 0 & " "
            End If


            ' Every non-aggregated column of the select list must appear here; a column added
            ' above but not here makes the query fail.
            strSQL &= "GROUP BY "
            strSQL &= " SW.DATA_NO, "
            strSQL &= " SW.DEN_YMD, "
            strSQL &= " SW.TEKI_NM1, "
            strSQL &= " SW.TEKI_NM2, "
            strSQL &= " SW.DEN_NO, "
            strSQL &= " SW.TOKSK_CD, "
            strSQL &= " SW.TAX_PROC_FL, "
            strSQL &= " SW.M32_YAYOI_HJO, "
            strSQL &= " SW.M28_YAYOI_BMN, "
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.ZEIDEN_FL, "
            strSQL &= " SW.GENKAKE_FL, "
            strSQL &= " SW.SUR_FUGO, "
            strSQL &= " SW.TANKA_FUGO, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.KAZEI_CD, "
            strSQL &= " SW.ZEIRIT, "
            strSQL &= " SW.KARI_KMK, "
            strSQL &= " SW.KASI_KMK, "
            strSQL &= " M01H.ZEIRIT_KBN, "

            strSQL &= " YSM.KARI_ZEI_ZERO_FL, "
            strSQL &= " YSM.KASI_ZEI_ZERO_FL, "

            strSQL &= " YSM.KARI_HJO_FL, "
            strSQL &= " YSM.KARI_HJO, "
            strSQL &= " YSM.KARI_BMN_FL, "
            strSQL &= " YSM.KARI_BMN, "
            strSQL &= " YSM.KARI_ZEIKBN, "
            strSQL &= " YSM.KASI_HJO_FL, "
            strSQL &= " YSM.KASI_HJO, "
            strSQL &= " YSM.KASI_BMN_FL, "
            strSQL &= " YSM.KASI_BMN, "
            strSQL &= " YSM.KASI_ZEIKBN, "
            strSQL &= " YSM.TEKIYOU, "
            strSQL &= " YSM.TORI_TYPE, "
            strSQL &= " YSM.SEISEIMOTO, "
            strSQL &= " YSM.MEMO, "
            strSQL &= " YSM.FUSEN1, "
            strSQL &= " YSM.FUSEN2, "
            strSQL &= " YSM.TYOUSEI "

            strSQL &= ") AS WK "


            strSQL &= "WHERE "
            ' Groups whose four debit and credit totals are all zero produce no journal entry.
            strSQL &= " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            ' Rows of one DATA_NO must be adjacent for the break check in the loop. Within a
            ' DATA_NO, MIN_LINE_NO keeps the source line order.
            strSQL &= "ORDER BY "
            strSQL &= " WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KARI_KMK, WK.DENKU_CD "

            ds = New DataSet

            vntErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            ' Any nonzero code is a failure. Inv returns 15 with no message; every other code
            ' keeps -255 and sets a message.
            If vntErr <> 0 Then
                If vntErr = Com01Def.Com01Err.Inv Then
                    ReadWkData_Uri_1_Denpyo = 15 'データ件数オーバーフロー
                    Exit Function
                End If

                PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                Exit Function
            End If

            '------------------------------------------------------------------------------
            '配列展開
            '------------------------------------------------------------------------------
            lngZenkaiNumRows = g_UriSiwake.Length - 1

            ' lngZenkaiNumRows first holds the last index already used, and the array then grows
            ' by exactly the number of rows read while keeping earlier entries. For example,
            ' length 11 (upper bound 10) plus 5 rows gives upper bound 15, with new entries at 11
            ' to 15.
            ReDim Preserve g_UriSiwake(lngZenkaiNumRows + ds.Tables(0).Rows.Count)

            '------------------------------------------------------------------------------
            'クエリー読込み処理
            '------------------------------------------------------------------------------
            Dim lngNoInUkeNo As Integer
            Dim intGyousuu As Integer
            Dim blnFlgAddNewData As Boolean

            ' The sentinel -32768 makes the first row count as a break unless its DATA_NO equals
            ' that value.
            GrpKey.DATA_NO = -32768
            ' Counts the entries written for the current DATA_NO. Zero means no group has started
            ' yet, so the first break never retags an entry left by an earlier call.
            lngNoInUkeNo = 0

            intGyousuu = 0
            ' Set true on each break and reset after the entry is written, so only the first entry
            ' of a DATA_NO gets the first tag.
            blnFlgAddNewData = False

            For intLoopCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim blnGyakuSiwake As Boolean
                Dim drRow As DataRow = ds.Tables(0).Rows(intLoopCnt)

                With drRow
                    '------------------------------------------------------------------------------
                    'ブレイクしたら伝票集計データに書き込む
                    '------------------------------------------------------------------------------
                    If CInt(.Item("DATA_NO")) <> GrpKey.DATA_NO Then
                        ' A break happens whenever DATA_NO differs from the previous row's. The
                        ' group key is then taken from this first row and used for every entry of
                        ' the slip.
                        blnFlgAddNewData = True

                        '------------------------------------------------------------------------------
                        'グループキー変更
                        '------------------------------------------------------------------------------
                        GrpKey.DATA_NO = CInt(.Item("DATA_NO"))
                        GrpKey.DEN_NO = CInt(.Item("DEN_NO"))
                        ' Text fields are trimmed as they enter the key; DEN_NO is held as an
                        ' integer and turned back into text for DENPYO_NO.
                        GrpKey.DEN_YMD = CStr(.Item("DEN_YMD")).Trim
                        GrpKey.TEKI_NM1 = CStr(.Item("TEKI_NM1")).Trim
                        GrpKey.TEKI_NM2 = CStr(.Item("TEKI_NM2")).Trim
                        GrpKey.TORISK_CD = CStr(.Item("TOKSK_CD")).Trim
                        GrpKey.TAX_PROC_FL = CType(CInt(.Item("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                        GrpKey.TORISK_YAYOI_HJO = CStr(.Item("M32_YAYOI_HJO")).Trim
                        GrpKey.BUKA_YAYOI_BMN = CStr(.Item("M28_YAYOI_BMN")).Trim

                        ' The index has not been advanced yet, so lngZenkaiNumRows still points at
                        ' the previous group's last entry, and its first or middle tag is
                        ' overwritten here.
                        If lngNoInUkeNo > 0 Then
                            If lngNoInUkeNo = 1 Then
                                '1行だけなら「単行」とする
                                g_UriSiwake(lngZenkaiNumRows).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                            Else
                                '最後だけの時は、最後のレコードをさわる
                                g_UriSiwake(lngZenkaiNumRows).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                            End If
                        End If
                        lngNoInUkeNo = 0

                    End If

                    '------------------------------------------------------------------------------
                    '逆仕訳かどうか判定
                    '------------------------------------------------------------------------------
                    If CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO")) = -1 Then
                        ' 数量と単価が異符号なら逆仕訳
                        blnGyakuSiwake = True
                    ElseIf CInt(.Item("SUR_FUGO")) = 0 AndAlso _
                           CInt(.Item("TANKA_FUGO")) = 0 AndAlso _
                           CInt(.Item("KNG_FUGO")) = -1 Then
                        ' When the quantity and unit price signs are both 0, the amount sign
                        ' decides on its own, and -1 marks a reversed entry.
                        blnGyakuSiwake = True
                    Else
                        ' Every other combination gives a normal entry, e.g. 1 and 1, or -1 and
                        ' -1. By contrast, -1 and 1 multiply to -1 and are caught above as
                        ' reversed.
                        blnGyakuSiwake = False
                    End If

                    '------------------------------------------------------------------------------
                    '集計明細データ(売上)レコードカウントアップ
                    '------------------------------------------------------------------------------
                    lngZenkaiNumRows = lngZenkaiNumRows + 1
                    ' The index is advanced first, so it always points at the entry being written.
                    ' It stays within the bound set by ReDim because exactly one entry is written
                    ' per row.
                    lngNoInUkeNo = lngNoInUkeNo + 1
                    With g_UriSiwake(lngZenkaiNumRows)

                        If blnFlgAddNewData = True Then
                            ' A three-row slip is first tagged first, middle, middle; the last of
                            ' these becomes last at the next break or after the loop. A single-row
                            ' slip ends up tagged alone.
                            .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                        Else
                            .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                        End If

                        .DATA_NO = GrpKey.DATA_NO
                        .DENPYO_NO = CStr(GrpKey.DEN_NO)
                        .KESSAN = Space(4)
                        .DENPYO_YMD = GrpKey.DEN_YMD
                        .KARI_KMK = CStr(drRow.Item("KARI_KMK")).Trim

                        ' Flag 1 takes the customer's Yayoi sub-account from the group key;
                        ' otherwise the fixed sub-account from C81_YAYOI is used. The department
                        ' below follows the same rule with its own flag.
                        If CInt(drRow.Item("C81_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = Trim(GrpKey.TORISK_YAYOI_HJO)
                        Else
                            .KARI_HJO = CStr(drRow.Item("C81_KARI_HJO")).Trim
                        End If

                        If CInt(drRow.Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(GrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(drRow.Item("C81_KARI_BMN")).Trim
                        End If

                        '借方の税区分は必ず対象外にする
                        .KARI_ZEIKBN = "対象外"

                        .KARI_GAK = CDec(drRow.Item("KARI_GAK"))
                        .KARI_ZEI = CDec(drRow.Item("KARI_ZEI"))

                        .KASI_KMK = CStr(drRow.Item("KASI_KMK")).Trim

                        ' The credit side resolves its sub-account and department the same way as
                        ' the debit side, using the credit flags.
                        If CInt(drRow.Item("C81_KASI_HJO_FL")) = 1 Then
                            .KASI_HJO = Trim(GrpKey.TORISK_YAYOI_HJO)
                        Else
                            .KASI_HJO = CStr(drRow.Item("C81_KASI_HJO")).Trim
                        End If

                        If CInt(drRow.Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(GrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(drRow.Item("C81_KASI_BMN")).Trim
                        End If

                        ' The credit tax class depends on the sales pass setting g_nUriTenkiKbn,
                        ' the slip's tax processing flag, the rate class, the rate, the tax slip
                        ' flag and the reversal flag. A rate class missing from M01_KAZEI_HD
                        ' arrives here as 0.
                        .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn, GrpKey.TAX_PROC_FL, CType(CInt(drRow.Item("ZEIRIT_KBN")), FKDef.genmZeiRitKbn), CInt(drRow.Item("ZEIRIT")), CType(CInt(drRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), blnGyakuSiwake)

                        .KASI_GAK = CDec(drRow.Item("KASI_GAK"))

                        ' Any nonzero C81 flag forces the credit tax to zero while the credit
                        ' amount is kept.
                        If CInt(drRow.Item("C81_KASI_ZEI_ZERO_FL")) <> 0 Then
                            .KASI_ZEI = 0
                        Else
                            .KASI_ZEI = CDec(drRow.Item("KASI_ZEI"))
                        End If

                        ' A fixed description in C81_YAYOI takes precedence; only when it is empty
                        ' is one built from the g_nUriTekiyou setting.
                        .TEKIYOU = CStr(drRow.Item("C81_TEKIYOU")).Trim

                        If .TEKIYOU = "" Then
                            Select Case g_nUriTekiyou
                                Case genmTekiyou.DataNo
                                    ' For example, customer A01, sub-account X, slip 123 and data
                                    ' number 45 give "A01 X 123(45)".
                                    .TEKIYOU = Trim(GrpKey.TORISK_CD) & " " & (Trim(GrpKey.TORISK_YAYOI_HJO) & " " & CStr(GrpKey.DEN_NO) & "(" & CStr(GrpKey.DATA_NO) & ")")
                                Case genmTekiyou.TekiNm
                                    .TEKIYOU = Trim(GrpKey.TEKI_NM1) & Trim(GrpKey.TEKI_NM2)
                                Case Else
                                    .TEKIYOU = ""
                            End Select
                        End If

                        ' Number and due date are filled with ten spaces, just as the settlement
                        ' field gets four spaces above.
                        .BANGOU = Space(10)
                        .KIJITU = Space(10)

                        .TORI_TYPE = CInt(drRow.Item("C81_TORI_TYPE"))
                        .SEISEIMOTO = CStr(drRow.Item("C81_SEISEIMOTO")).Trim
                        .MEMO = CStr(drRow.Item("C81_MEMO")).Trim
                        .FUSEN1 = CInt(drRow.Item("C81_FUSEN1"))
                        .FUSEN2 = CInt(drRow.Item("C81_FUSEN2"))
                        .TYOUSEI = CStr(drRow.Item("C81_TYOUSEI")).Trim

                        .GyakuSiwakeFlg = blnGyakuSiwake

                        ' Reversed entries are handed to GyakuSiwake only after every field is
                        ' set, so it works on the final accounts and amounts.
                        If g_UriSiwake(lngZenkaiNumRows).GyakuSiwakeFlg = True Then
                            GyakuSiwake(g_UriSiwake(lngZenkaiNumRows))

                        End If

                        blnFlgAddNewData = False

                    End With
                    '------------------------------------------------------------------------------
                    'プログレスバー処理
                    '------------------------------------------------------------------------------
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, (m_Step_ReadWk.PbrVal + CInt((intLoopCnt + 1) * 100 / ds.Tables(0).Rows.Count)), m_Step_ReadWk.PbrMax)
                    ' The percentage of rows done is added to the step's base value; e.g. after 50
                    ' of 200 rows the bar shows base plus 25. DoEvents lets the form repaint and
                    ' register a cancel click.
                    Application.DoEvents()

                    If PI_frmSyori.CancelClicked Then
                        ' Cancel returns -100. Entries already written stay in the array, and the
                        ' Finally block still runs.
                        ReadWkData_Uri_1_Denpyo = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                End With
            Next

            ' The last group never meets a break inside the loop, so its final entry is tagged
            ' here with the same rule.
            If lngNoInUkeNo > 0 Then
                'グループキーが変わらない場合のラストをさわる
                If lngNoInUkeNo = 1 Then
                    '1行だけなら「単行」とする
                    g_UriSiwake(lngZenkaiNumRows).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(lngZenkaiNumRows).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ReadWkData_Uri_1_Denpyo = 0
        Catch ex As Exception
            '------------------------------------------------------------------------------
            'キャッチした例外をスロー
            '------------------------------------------------------------------------------
            Dim objFrame As StackFrame
            ' Frame 0 is this method, so the message carries the exception text plus this module's
            ' type and method name. The return value stays -255.
            objFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                      & objFrame.GetMethod().Name
        Finally
            ' Runs on every exit path, including errors and cancel. The dataset is released, and
            ' the base value grows by 100 so a later call using the same step continues from where
            ' this one ended.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            '------------------------------------------------------------------------------
            'プログレスバー処理進捗百分率＝100（固定）
            '------------------------------------------------------------------------------
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try
    End Function

#End Region

End Module
