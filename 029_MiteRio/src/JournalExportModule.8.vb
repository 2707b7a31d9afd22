' Reads the day-grouped sales journal work data and appends one summarized entry per grouped row
' to the shared g_UriSiwake array. It builds a single SQL query that totals posted sales rows from
' WF21_SIWAKE_URI per slip date (and per department when department journals are enabled) and per
' mapping in C81_YAYOI. It then walks the result in that order and marks each entry as first,
' middle, last or alone within its date/department group. A red-slip call negates every total and
' reads only non-real data, while a black-slip call reads only real data. Progress is shown on the
' processing form after each row, and the user can cancel between rows.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '--------------------------------------------------------------------------------
    '　機能：売上・仕入の「２－１ー０　売上」のワークを読込む
    '　引数：O PI_frmSyori   : (O)処理中フォーム
    ' 　　　：I PI_IsAkaTenki: (I)赤伝起債関数の場合 True:赤伝 False:黒伝
    '　　　：O PO_ErrMsg   : (O)ユーザーエラーメッセージ
    '　戻値：-100     : ユーザーキャンセル
    '　　　：0 : 正常終了
    '      ：-255    : キャッチエラー
    '　備考：
    '--------------------------------------------------------------------------------
    Private Function ReadWkData_Uri_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless the query reports Inv (15), the user cancels (-100) or
        ' every row is appended (0).
        ReadWkData_Uri_2_DayGrp = -255

        Dim iRtn As Com01Def.Com01Err
        Dim strErrMsg As String
        Dim dsGet As DataSet = Nothing

        Try

            Dim strSQL As String
            Dim iMaxNo As Integer
            Dim iLoopCnt1 As Integer
            Dim iLoopCnt2 As Integer
            Dim blnBreak_NoFlg As Boolean

            Dim typKey As typGrpKey = New typGrpKey

            PO_ErrMsg = ""
            strErrMsg = ""
            '取得データ項目すべてをListに詰める
            strSQL = ""
            ' The inner query totals the amounts and the outer query drops groups whose totals are
            ' all zero. For example, a sale of 1000 and a return of -1000 with the same keys add
            ' up to 0 and produce no entry.
            strSQL &= "SELECT "
            strSQL &= " WK.* "
            strSQL &= "FROM "
            strSQL &= " ("
            strSQL &= "SELECT "
            strSQL &= " SW.DEN_YMD, "
            ' When department journals are off, a 24-space constant keeps the M28_YAYOI_BMN column
            ' present for the loop. It trims to "", so groups then break on date alone, and the
            ' constant is left out of GROUP BY.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL &= " SW.M28_YAYOI_BMN, "
            Else
                strSQL &= " SPACE(24) AS M28_YAYOI_BMN, "
            End If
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
            ' A missing tax header row gives a tax-rate class of 0 rather than NULL, so the later
            ' CInt on ZEIRIT_KBN does not fail.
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
            ' For red-slip posting every total is multiplied by -1, so the exported entries
            ' reverse the black-slip amounts.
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
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            strSQL &= "   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL &= "   YSM.TENKI_KBN = " & genmTenkiKbn.DayGrp & ") "
            strSQL &= " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSQL &= "  (SW.KAZEI_CD = M01H.KAZEI ) "
            strSQL &= "WHERE "
            ' Only rows whose KEIJO_FL is Sumi are totalled.
            strSQL &= " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' Rows that are tax slips with a tax processing flag of DenSoto or DenMeisaiSoto are left out of
            ' the totals.
            strSQL &= " NOT (SW.TAX_PROC_FL IN ( " & genmTaxProcFl.DenSoto & ", " & genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND "
            ' A red-slip run reads every data class except Real, and a black-slip run reads only
            ' Real rows.
            If PI_IsAkaTenki = True Then
                strSQL &= " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL &= " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            ' Every non-aggregated column, including all the C81 mapping columns, must be listed
            ' here, or SQL Server rejects the query. Rows that share all these keys collapse into
            ' one journal entry.
            strSQL &= "GROUP BY "
            strSQL &= " SW.DEN_YMD, "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL &= " SW.M28_YAYOI_BMN, "
            End If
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
            strSQL &= " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL &= "ORDER BY "
            ' The order starts with the break keys, date then department, so that every row of a
            ' group is contiguous. The break detection in the loop depends on this order.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL &= " WK.DEN_YMD, WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL &= " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            dsGet = New DataSet
            ' On failure, Inv returns 15 with no message, and any other error sets a message and
            ' leaves -255. Exit Try still runs the Finally block, so the progress step is advanced
            ' either way.
            iRtn = gcnnMain.ExecuteAdapter(strSQL, dsGet, strErrMsg)

            If iRtn <> Com01Def.Com01Err.Ok Then
                If iRtn = Com01Def.Com01Err.Inv Then
                    ReadWkData_Uri_2_DayGrp = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' The array grows by the row count and keeps its existing entries. New entries are
            ' written from index iMaxNo+1 onward, so earlier reads stay in front of them.
            iMaxNo = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(iMaxNo + dsGet.Tables(0).Rows.Count)

            ' The sentinel key cannot match any real trimmed date, so the first row always starts
            ' a new group.
            typKey.DEN_YMD = "*---Dummy---*"
            typKey.BUKA_YAYOI_BMN = "*---Dummy---*"

            iLoopCnt2 = 0
            blnBreak_NoFlg = False

            For iLoopCnt1 = 0 To dsGet.Tables(0).Rows.Count - 1

                '２－１日付をブレイクする
                If CStr(dsGet.Tables(0).Rows(iLoopCnt1)("DEN_YMD")).Trim <> typKey.DEN_YMD OrElse
                    CStr(dsGet.Tables(0).Rows(iLoopCnt1)("M28_YAYOI_BMN")).Trim <> typKey.BUKA_YAYOI_BMN Then

                    ' On a break the key is reset for the new group: data number 0, the fixed
                    ' total slip number, no customer, and TAX_PROC_FL -1. The -1 is later passed
                    ' to GetKasiZeiKbn.
                    blnBreak_NoFlg = True
                    typKey.DATA_NO = 0
                    '合計仕訳は伝票Noを９９９９とする(2018/5/15仮対応) 関数でﾁｪｯｸするため'
                    typKey.DEN_NO = C_DEN_NO_TOTAL

                    typKey.DEN_YMD = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("DEN_YMD")).Trim

                    typKey.TORISK_CD = ""

                    typKey.TAX_PROC_FL = -1
                    typKey.TORISK_YAYOI_HJO = ""

                    typKey.BUKA_YAYOI_BMN = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("M28_YAYOI_BMN")).Trim

                    ' Closes the previous group by re-marking its last written entry: ALONE if the
                    ' group had one row, LAST otherwise. On the first break iLoopCnt2 is 0, so no
                    ' entry from an earlier read is touched.
                    If iLoopCnt2 > 0 Then
                        If iLoopCnt2 = 1 Then
                            g_UriSiwake(iMaxNo).SIKIBETU_FL = C_SIKIBETU_FL_ALONE  '（単数）
                        Else
                            g_UriSiwake(iMaxNo).SIKIBETU_FL = C_SIKIBETU_FL_LAST   '（最終）
                        End If
                    End If

                    iLoopCnt2 = 0

                End If

                Dim blnGyakuSiwake_JoritsuFlg As Boolean
                ' A row is treated as a reverse entry when quantity and unit-price signs are
                ' opposite (1 × -1 = -1). It is also treated as one when both of those signs are 0
                ' and the amount sign is -1.
                If CInt(dsGet.Tables(0).Rows(iLoopCnt1)("SUR_FUGO")) * CInt(dsGet.Tables(0).Rows(iLoopCnt1)("TANKA_FUGO")) = -1 Then
                    blnGyakuSiwake_JoritsuFlg = True
                ElseIf CInt(dsGet.Tables(0).Rows(iLoopCnt1)("SUR_FUGO")) = 0 AndAlso
                    CInt(dsGet.Tables(0).Rows(iLoopCnt1)("TANKA_FUGO")) = 0 AndAlso
                    CInt(dsGet.Tables(0).Rows(iLoopCnt1)("KNG_FUGO")) = -1 Then
                    blnGyakuSiwake_JoritsuFlg = True
                Else
                    blnGyakuSiwake_JoritsuFlg = False
                End If

                ' iMaxNo always points at the entry just written, which is the one the break and
                ' end-of-loop steps re-mark.
                iMaxNo += 1
                iLoopCnt2 += 1

                ' Each entry starts as FIRST after a break and MIDDLE otherwise. The group's last
                ' entry is corrected later, once the next break or the end of the data shows where
                ' the group ends.
                With g_UriSiwake(iMaxNo)

                    '識別フラグの設定
                    If blnBreak_NoFlg = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST     '（一語目）
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE    '（中間）
                    End If

                    ' DATA_NO is always 0 here, because typKey.DATA_NO is only set on a break.
                    ' Every entry carries the fixed total slip number as its slip number.
                    .DATA_NO = typKey.DATA_NO
                    .DENPYO_NO = CStr(typKey.DEN_NO)

                    .KESSAN = Space(4)

                    .DENPYO_YMD = typKey.DEN_YMD

                    .KARI_KMK = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("KARI_KMK")).Trim

                    '借手科目補助
                    .KARI_HJO = ""

                    '借手・部門一致時にはブレイクレベル１の弥生部門を出力
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' A C81 flag of 1 takes the group's department from the current break key.
                        ' Any other value takes the fixed department stored in the C81 mapping.
                        If CInt(dsGet.Tables(0).Rows(iLoopCnt1)("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(typKey.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("C81_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' The debit tax class is always the fixed out-of-scope text. Only the credit
                    ' side gets a computed tax class.
                    .KARI_ZEIKBN = "対象外"

                    .KARI_GAK = CDec(dsGet.Tables(0).Rows(iLoopCnt1)("KARI_GAK"))
                    .KARI_ZEI = CDec(dsGet.Tables(0).Rows(iLoopCnt1)("KARI_ZEI"))

                    .KASI_KMK = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("KASI_KMK")).Trim

                    '複合仕訳対応不要

                    '貸手科目補助
                    .KASI_HJO = ""

                    '貸手・部門一致時にはブレイクレベル１の弥生部門を出力
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(dsGet.Tables(0).Rows(iLoopCnt1)("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(typKey.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    ' The credit tax class depends on the transfer class, the tax-rate class, the
                    ' rate, the tax-line flag and the reverse-entry flag. TAX_PROC_FL is always -1
                    ' for these grouped rows.
                    .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn, CInt(typKey.TAX_PROC_FL),
                                                        CInt(dsGet.Tables(0).Rows(iLoopCnt1)("ZEIRIT_KBN")), CInt(dsGet.Tables(0).Rows(iLoopCnt1)("ZEIRIT")),
                                                        CInt(dsGet.Tables(0).Rows(iLoopCnt1)("ZEIDEN_FL")), blnGyakuSiwake_JoritsuFlg)

                    .KASI_GAK = CDec(dsGet.Tables(0).Rows(iLoopCnt1)("KASI_GAK"))
                    ' A nonzero C81 zero-tax flag forces the credit tax to 0 whatever the summed
                    ' KASI_ZEI is.
                    If CInt(dsGet.Tables(0).Rows(iLoopCnt1)("C81_KASI_ZEI_ZERO_FL")) <> 0 Then
                        .KASI_ZEI = 0
                    Else
                        .KASI_ZEI = CDec(dsGet.Tables(0).Rows(iLoopCnt1)("KASI_ZEI"))
                    End If

                    .TEKIYOU = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("C81_TEKIYOU")).Trim
                    ' If the mapping has no description, a default is built from the slip date
                    ' formatted with slashes, a space and the slip-class name.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = Com06.ToYMDFormat(typKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(dsGet.Tables(0).Rows(iLoopCnt1)("DENKU_RM")).Trim
                    End If

                    .BANGOU = Space(10)
                    .KIJITU = Space(10)
                    .TORI_TYPE = CInt(dsGet.Tables(0).Rows(iLoopCnt1)("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("C81_MEMO")).Trim

                    .FUSEN1 = CInt(dsGet.Tables(0).Rows(iLoopCnt1)("C81_FUSEN1"))
                    .FUSEN2 = CInt(dsGet.Tables(0).Rows(iLoopCnt1)("C81_FUSEN2"))
                    .TYOUSEI = CStr(dsGet.Tables(0).Rows(iLoopCnt1)("C81_TYOUSEI")).Trim

                    '税区分抜き

                    .GyakuSiwakeFlg = blnGyakuSiwake_JoritsuFlg

                    ' GyakuSiwake is called only after every field is filled, so it receives the
                    ' complete entry.
                    If .GyakuSiwakeFlg = True Then GyakuSiwake(g_UriSiwake(iMaxNo))

                End With
                ' Clearing the flag makes every later row of the same group MIDDLE until the next
                ' break.
                blnBreak_NoFlg = False

                'プログレスバーの表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                         m_Step_ReadWk.PbrVal + CInt(((iLoopCnt1 + 1) * 100) / dsGet.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)

                ' Pending window messages are processed so that a click on the cancel button is
                ' seen before the next row.
                Application.DoEvents()

                'キャンセルボタン押下チェック
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel the array has already been enlarged, so slots after the last
                    ' written entry keep default values. The final group is also left without its
                    ' LAST or ALONE mark.
                    ReadWkData_Uri_2_DayGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next iLoopCnt1

            ' Closes the final group in the same way as a break, since no further row will trigger
            ' one. If there were no rows, iLoopCnt2 is 0 and nothing is changed.
            If iLoopCnt2 > 0 Then
                If iLoopCnt2 = 1 Then
                    g_UriSiwake(iMaxNo).SIKIBETU_FL = C_SIKIBETU_FL_ALONE  '（単数）
                Else
                    g_UriSiwake(iMaxNo).SIKIBETU_FL = C_SIKIBETU_FL_LAST   '（最終）
                End If
            End If

            ' Set only after every row has been appended.
            ReadWkData_Uri_2_DayGrp = 0

        Catch ex As Exception

            ' Frame 0 of a new stack trace is this function, so the message ends with this
            ' module's type and method name. The result stays -255.
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' Any failure while disposing is swallowed so that the progress update below still
                ' runs.
                If (dsGet IsNot Nothing) Then
                    dsGet.Dispose()
                    dsGet = Nothing
                End If
            Catch ex As Exception
                ' Dispose例外は無視
            End Try

            ' This step always advances the bar by a full 100 units, whether it succeeds, fails or
            ' is cancelled. The per-row display adds 0–100 on top of the same base, for example 50
            ' of 200 rows done adds 25.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                     m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function

End Module
