' Reads the sales journal work table, totalled per grouping key, and appends one total line per
' result row to the shared g_UriSiwake array. A SQL query sums WF21_SIWAKE_URI amounts joined to
' the C81_YAYOI settings for the total transfer type, negating them for red transfer runs, and
' drops groups whose amounts are all zero. The loop then groups rows by department and marks each
' entry's SIKIBETU_FL as first, middle, last or alone within its group. The loop also applies
' reverse journal handling, reports progress and honours cancellation. The result is 0 on success,
' 15 when the adapter reports Inv, -100 on cancel and -255 on other failures.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule

    '弥生仕訳ワーク項目位置
    '2110:最初の行かつまとめてない
    '2100:まとめてる最初の行でない
    '2101:まとめの最後の行
    '2111:まとめてない最初で最後の行

    Private Function ReadWkData_Uri_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless a path below sets it, so every GoTo or exception without its own code
        ' reports a general failure.
        Dim rtn As Integer = -255
        Dim eErr As Com01Def.Com01Err
        Dim sSql As String
        Dim dsTmp As DataSet = Nothing
        Dim TmpGrpKey As typGrpKey
        Dim i As Integer
        Dim iRow As Integer
        Dim blnNewKey As Boolean
        Dim iSiwakeRow As Integer
        Dim blnIsGyakuSiwake As Boolean

        '合計レコードグルーピング項目&計算値項目の初期化
        TmpGrpKey = New typGrpKey

        Try
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql & "SELECT "
            sSql = sSql & " WK.* "
            sSql = sSql & "FROM "
            sSql = sSql & " ("
            sSql = sSql & "SELECT "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_YAYOI_BMN, "
            Else
                ' Without per-department journals every row gets 24 spaces here, which trims to an
                ' empty string in the loop, so all rows fall into a single group.
                sSql = sSql & " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.ZEIDEN_FL, "
            sSql = sSql & " SW.GENKAKE_FL, "
            sSql = sSql & " SW.SUR_FUGO, "
            sSql = sSql & " SW.TANKA_FUGO, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.KAZEI_CD, "
            sSql = sSql & " SW.ZEIRIT, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            sSql = sSql & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            sSql = sSql & " YSM.KARI_HJO AS C81_KARI_HJO, "
            sSql = sSql & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            sSql = sSql & " YSM.KARI_BMN AS C81_KARI_BMN, "
            sSql = sSql & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            sSql = sSql & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            sSql = sSql & " YSM.KASI_HJO AS C81_KASI_HJO, "
            sSql = sSql & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            sSql = sSql & " YSM.KASI_BMN AS C81_KASI_BMN, "
            sSql = sSql & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            sSql = sSql & " YSM.TEKIYOU AS C81_TEKIYOU, "
            sSql = sSql & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            sSql = sSql & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            sSql = sSql & " YSM.MEMO AS C81_MEMO, "
            sSql = sSql & " YSM.FUSEN1 AS C81_FUSEN1, "
            sSql = sSql & " YSM.FUSEN2 AS C81_FUSEN2, "
            sSql = sSql & " YSM.TYOUSEI AS C81_TYOUSEI, "
            sSql = sSql & " YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, "
            sSql = sSql & " YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, "
            If PI_IsAkaTenki Then
                sSql = sSql & " SUM(SW.KIN) * -1 AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSql = sSql & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSql = sSql & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSql = sSql & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSql = sSql & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSql = sSql & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sSql = sSql & " SUM(SW.KIN) AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) AS ZEI, "
                sSql = sSql & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sSql = sSql & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sSql = sSql & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sSql = sSql & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sSql = sSql & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If

            sSql = sSql & "FROM "
            sSql = sSql & " WF21_SIWAKE_URI AS SW "
            sSql = sSql & " INNER JOIN C81_YAYOI AS YSM ON "
            sSql = sSql & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            sSql = sSql & "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            ' Only C81 settings of the total transfer type join, so each voucher type takes its
            ' total-line settings.
            sSql = sSql & "   YSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") "

            ' LEFT JOIN keeps rows with no M01 tax master; their ZEIRIT_KBN comes back as 0
            ' through the ISNULL above.
            sSql = sSql & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            sSql = sSql & "  (SW.KAZEI_CD = M01H.KAZEI ) "

            sSql = sSql & "WHERE "
            sSql = sSql & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' Skips rows with TAX_PROC_FL DenSoto or DenMeisaiSoto whose ZEIDEN_FL is ZeiLine.
            sSql = sSql & " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            If PI_IsAkaTenki Then
                sSql = sSql & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            ' Every non-aggregate SELECT column must appear here; adding a column above without
            ' adding it here makes the query fail.
            sSql = sSql & "GROUP BY "

            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_YAYOI_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.ZEIDEN_FL, "
            sSql = sSql & " SW.GENKAKE_FL, "
            sSql = sSql & " SW.SUR_FUGO, "
            sSql = sSql & " SW.TANKA_FUGO, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.KAZEI_CD, "
            sSql = sSql & " SW.ZEIRIT, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " M01H.ZEIRIT_KBN, "
            sSql = sSql & " YSM.KARI_ZEI_ZERO_FL, "
            sSql = sSql & " YSM.KASI_ZEI_ZERO_FL, "
            sSql = sSql & " YSM.KARI_HJO_FL, "
            sSql = sSql & " YSM.KARI_HJO, "
            sSql = sSql & " YSM.KARI_BMN_FL, "
            sSql = sSql & " YSM.KARI_BMN, "
            sSql = sSql & " YSM.KARI_ZEIKBN, "
            sSql = sSql & " YSM.KASI_HJO_FL, "
            sSql = sSql & " YSM.KASI_HJO, "
            sSql = sSql & " YSM.KASI_BMN_FL, "
            sSql = sSql & " YSM.KASI_BMN, "
            sSql = sSql & " YSM.KASI_ZEIKBN, "
            sSql = sSql & " YSM.TEKIYOU, "
            sSql = sSql & " YSM.TORI_TYPE, "
            sSql = sSql & " YSM.SEISEIMOTO, "
            sSql = sSql & " YSM.MEMO, "
            sSql = sSql & " YSM.FUSEN1, "
            sSql = sSql & " YSM.FUSEN2, "
            sSql = sSql & " YSM.TYOUSEI "
            sSql = sSql & ") AS WK "
            sSql = sSql & "WHERE "
            ' Drops groups whose four debit and credit totals are all zero, for example where
            ' sales and returns cancel out.
            sSql = sSql & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            ' Department must come first, because the loop finds group boundaries only by a change
            ' in M28_YAYOI_BMN between neighbouring rows.
            sSql = sSql & "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                sSql = sSql & " WK.KARI_KMK, WK.DENKU_CD "
            End If

            dsTmp = New DataSet()
            eErr = FK01.gcnnMain.ExecuteAdapter(sSql, dsTmp, "")
            If eErr <> Com01Def.Com01Err.Ok Then
                ' An Inv result returns 15 with no message; any other error leaves -255 and sets
                ' the message.
                If eErr = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                End If
                GoTo PROC_EXIT
            End If

            ' New entries start after the existing last index. For example, UBound 5 with 3 rows
            ' resizes to 8 and fills 6, 7 and 8.
            iRow = UBound(g_UriSiwake)
            ReDim Preserve g_UriSiwake(iRow + dsTmp.Tables(0).Rows.Count)

            ' Sentinel department, so the first row always opens a new group.
            TmpGrpKey.BUKA_YAYOI_BMN = "*---Dummy---*"
            iSiwakeRow = 0

            blnNewKey = False
            For i = 0 To dsTmp.Tables(0).Rows.Count - 1
                '部門で合計レコードを作ります
                If CStr(dsTmp.Tables(0).Rows(i).Item("M28_YAYOI_BMN")).Trim() <> TmpGrpKey.BUKA_YAYOI_BMN Then
                    blnNewKey = True
                    ' Every total line in this group shares data number 0 and the total voucher
                    ' number.
                    TmpGrpKey.DATA_NO = 0
                    TmpGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    If g_nSyutuKjn = genmSyutuKjn.Den Then
                        ' A voucher-date run dates the total line with the end date. Otherwise
                        ' it uses the day form of the start date.
                        TmpGrpKey.DEN_YMD = VoucherDateTo.Trim()
                    Else
                        TmpGrpKey.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim())
                    End If
                    TmpGrpKey.TORISK_CD = ""
                    TmpGrpKey.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
                    TmpGrpKey.TORISK_YAYOI_HJO = ""
                    TmpGrpKey.BUKA_YAYOI_BMN = CStr(dsTmp.Tables(0).Rows(i).Item("M28_YAYOI_BMN")).Trim()

                    ' Closes the previous group. iRow still points at its last written entry: one
                    ' row becomes alone, more rows make it the last.
                    If iSiwakeRow > 0 Then
                        If iSiwakeRow = 1 Then
                            g_UriSiwake(iRow).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_UriSiwake(iRow).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If
                    ' Restarts the row count for the group just opened.
                    iSiwakeRow = 0
                End If

                '逆仕訳のデータであるか?
                If (CInt(dsTmp.Tables(0).Rows(i).Item("SUR_FUGO")) * CInt(dsTmp.Tables(0).Rows(i).Item("TANKA_FUGO"))) = -1 Then
                    blnIsGyakuSiwake = True
                Else
                    If CInt(dsTmp.Tables(0).Rows(i).Item("SUR_FUGO")) = 0 AndAlso
                     CInt(dsTmp.Tables(0).Rows(i).Item("TANKA_FUGO")) = 0 AndAlso
                     CInt(dsTmp.Tables(0).Rows(i).Item("KNG_FUGO")) = -1 Then
                        blnIsGyakuSiwake = True
                    Else
                        blnIsGyakuSiwake = False
                    End If
                End If

                ' Both counters advance before the entry is written, so iRow is the slot for this
                ' row and iSiwakeRow counts it.
                iRow = iRow + 1
                iSiwakeRow = iSiwakeRow + 1

                With g_UriSiwake(iRow)
                    If blnNewKey = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If
                    .DATA_NO = TmpGrpKey.DATA_NO
                    .DENPYO_NO = CStr(TmpGrpKey.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = TmpGrpKey.DEN_YMD
                    .KARI_KMK = CStr(dsTmp.Tables(0).Rows(i).Item("KARI_KMK")).Trim()
                    .KARI_HJO = ""
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' A flag of 1 takes the group's own department. Otherwise the fixed
                        ' department from the C81 setting is used.
                        If CInt(dsTmp.Tables(0).Rows(i).Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(TmpGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(dsTmp.Tables(0).Rows(i).Item("C81_KARI_BMN")).Trim()
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' The debit tax class is always the fixed text; only the credit class is
                    ' computed below.
                    .KARI_ZEIKBN = "対象外"
                    .KARI_GAK = CDec(dsTmp.Tables(0).Rows(i).Item("KARI_GAK"))
                    .KARI_ZEI = CDec(dsTmp.Tables(0).Rows(i).Item("KARI_ZEI"))
                    .KASI_KMK = CStr(dsTmp.Tables(0).Rows(i).Item("KASI_KMK")).Trim()
                    .KASI_HJO = ""
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(dsTmp.Tables(0).Rows(i).Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(TmpGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(dsTmp.Tables(0).Rows(i).Item("C81_KASI_BMN")).Trim()
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    ' The credit tax class depends on the transfer type, the total-line
                    ' TAX_PROC_FL, the rate class, the rate, the tax line flag and the reverse
                    ' flag.
                    .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn, TmpGrpKey.TAX_PROC_FL, CInt(dsTmp.Tables(0).Rows(i).Item("ZEIRIT_KBN")), CInt(dsTmp.Tables(0).Rows(i).Item("ZEIRIT")), CInt(dsTmp.Tables(0).Rows(i).Item("ZEIDEN_FL")), blnIsGyakuSiwake)
                    .KASI_GAK = CDec(dsTmp.Tables(0).Rows(i).Item("KASI_GAK"))
                    ' A nonzero zero-tax flag in the C81 setting forces the credit tax to 0
                    ' whatever the summed amount.
                    If CInt(dsTmp.Tables(0).Rows(i).Item("C81_KASI_ZEI_ZERO_FL")) <> 0 Then
                        .KASI_ZEI = 0
                    Else
                        .KASI_ZEI = CDec(dsTmp.Tables(0).Rows(i).Item("KASI_ZEI"))
                    End If

                    .TEKIYOU = CStr(dsTmp.Tables(0).Rows(i).Item("C81_TEKIYOU")).Trim()
                    ' An empty C81 summary is replaced by the last four characters of the date
                    ' range, or of the start date's day form, followed by the voucher type name.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CStr(dsTmp.Tables(0).Rows(i).Item("DENKU_RM")).Trim()
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(dsTmp.Tables(0).Rows(i).Item("DENKU_RM")).Trim()
                        End If
                    End If

                    .BANGOU = Space(10)
                    .KIJITU = Space(10)
                    .TORI_TYPE = CInt(dsTmp.Tables(0).Rows(i).Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(dsTmp.Tables(0).Rows(i).Item("C81_SEISEIMOTO")).Trim()
                    .MEMO = CStr(dsTmp.Tables(0).Rows(i).Item("C81_MEMO")).Trim()
                    .FUSEN1 = CInt(dsTmp.Tables(0).Rows(i).Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(dsTmp.Tables(0).Rows(i).Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(dsTmp.Tables(0).Rows(i).Item("C81_TYOUSEI")).Trim()

                    '逆仕訳フラグ
                    .GyakuSiwakeFlg = blnIsGyakuSiwake

                    'SW_URIで設定された逆仕訳情報で逆仕訳処理
                    If g_UriSiwake(iRow).GyakuSiwakeFlg = True Then
                        Call GyakuSiwake(g_UriSiwake(iRow))
                    End If
                End With

                blnNewKey = False

                ' Adds this step's share of the bar to its base. For example, with 4 rows, row i =
                ' 0 adds 25 and the last row adds 100.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / dsTmp.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form handle a cancel click before the flag is checked.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    ' Cancelling returns -100 with a message; the finally block still advances the
                    ' progress bar.
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next i
            ' Closes the final group after the loop, using the same alone or last rule as a group
            ' change. With no rows nothing is marked.
            If iSiwakeRow > 0 Then
                If iSiwakeRow = 1 Then
                    g_UriSiwake(iRow).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(iRow).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            rtn = 0
PROC_EXIT:
            Return rtn
        Catch Ex As Exception
            ' Frame 0 is this method, so the message carries the exception text plus this method's
            ' type and name; the return stays -255.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                & objStackFrame.GetMethod().Name
            Return rtn
        Finally
            ' Errors while disposing are swallowed so they cannot replace the result already
            ' chosen.
            Try
                If Not dsTmp Is Nothing Then
                    dsTmp.Dispose()
                    dsTmp = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on every exit, so this step always moves the bar base by exactly 100, whether
            ' the read succeeded, failed or was cancelled.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
