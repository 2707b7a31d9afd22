' Reads the sales journal work table, totals its amounts per voucher date, department (only when
' journal departments are enabled), voucher division and account settings joined with the
' C84_DAIJIN master for transfer kind 2, and appends one journal line per total to the shared
' g_UriSiwake array. Rows are grouped into vouchers: each change of date or department advances
' the shared _journalSlipNo counter, so the query's ORDER BY must keep those keys together.
' PI_IsAkaTenki switches between normal rows and reversal rows with negated totals. Progress and
' cancellation are handled through the passed form after each row.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    ''' <summary>
    ''' Returns 0 on success, 15 when the adapter reports Inv (PO_ErrMsg left empty), -100 when the
    ''' user cancels, and -255 for any other failure with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function ReadWkData_Uri_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' The default is the failure code, so every early Exit Function before the end of the loop
        ' reports -255 unless a specific code was set.
        ReadWkData_Uri_2_DayGrp = -255

        Dim nErr As Com01Def.Com01Err
        Dim strSQL As String

        Dim ds As DataSet = Nothing

        Try

            Dim nLoopCnt As Integer
            Dim nIdx As Integer
            Dim nBrkRowCnt As Integer
            Dim typGrpKeyPre As typGrpKey
            Dim IsGyakusiwake As Boolean
            Dim drRow As DataRow

            typGrpKeyPre = Nothing

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DEN_YMD, "

            ' Without departments a constant four-space column is selected instead, so the loop
            ' below can still read M28_DAIJIN_BMN and its trimmed value is the same for every row.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            Else
                strSQL = strSQL & " SPACE(4) AS M28_DAIJIN_BMN, "
            End If

            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.DAIJIN_ZEIKBN, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_HJO_FL, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_HJO_FL, "

            strSQL = strSQL & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            strSQL = strSQL & " DSM.KARI_BMN AS C84_KARI_BMN, "
            strSQL = strSQL & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_HJO AS C84_KARI_HJO, "
            strSQL = strSQL & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            strSQL = strSQL & " DSM.KASI_BMN AS C84_KASI_BMN, "
            strSQL = strSQL & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            strSQL = strSQL & " DSM.KASI_HJO AS C84_KASI_HJO, "
            strSQL = strSQL & " DSM.TEKIYOU AS C84_TEKIYOU, "
            strSQL = strSQL & " DSM.FUSEN AS C84_FUSEN, "
            strSQL = strSQL & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "

            ' Reversal rows are summed and negated so they post with the opposite sign, e.g.
            ' stored KIN values 600 and 400 give KIN = -1000.
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF24_SIWAKE_URI AS SW "

            '大臣科目マスタ(売上課税)
            strSQL = strSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' literal.
            strSQL = strSQL & "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   DSM.TENKI_KBN = " & 2 & ") "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SW.KEIJO_FL = " & 1 & " AND "
            ' Drops rows whose TAX_PROC_FL is 1 or 3 while ZEIDEN_FL is 1; other tax-processing
            ' values pass regardless of ZEIDEN_FL.
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
            If PI_IsAkaTenki Then
                strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
            End If

            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DEN_YMD, "

            ' The real department column is grouped only when it was selected; the SPACE(4) alias
            ' is a constant and needs no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            End If

            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "

            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.DAIJIN_ZEIKBN, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_KMK, "
            strSQL = strSQL & " SW.KARI_ZEI_HJO_FL, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_KMK, "
            strSQL = strSQL & " SW.KASI_ZEI_HJO_FL, "

            strSQL = strSQL & " DSM.KARI_BMN_FL, "
            strSQL = strSQL & " DSM.KARI_BMN, "
            strSQL = strSQL & " DSM.KARI_HJO_FL, "
            strSQL = strSQL & " DSM.KARI_HJO, "
            strSQL = strSQL & " DSM.KASI_BMN_FL, "
            strSQL = strSQL & " DSM.KASI_BMN, "
            strSQL = strSQL & " DSM.KASI_HJO_FL, "
            strSQL = strSQL & " DSM.KASI_HJO, "
            strSQL = strSQL & " DSM.TEKIYOU, "
            strSQL = strSQL & " DSM.FUSEN, "
            strSQL = strSQL & " DSM.DENSI_BUNSYO "

            strSQL = strSQL & ") AS WK "

            strSQL = strSQL & "WHERE "
            ' Removes groups whose debit and credit amounts all total zero, e.g. a +500 row and a
            ' -500 row sharing the same key.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            strSQL = strSQL & "ORDER BY "
            ' Sorting by date, then department, matches the break test in the loop, so all rows of
            ' one voucher are contiguous and receive one voucher number.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.DEN_YMD, WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            ds = New DataSet
            ' The result set replaces nothing in g_UriSiwake; its rows are only appended below.
            nErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If CInt(nErr) <> 0 Then
                If nErr = Com01Def.Com01Err.Inv Then
                    ReadWkData_Uri_2_DayGrp = 15
                    Exit Function
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Function
                End If
            End If


            ' g_UriSiwake must already be allocated because its Length is read; new lines go after
            ' the existing ones, e.g. Length 3 and 5 rows give upper bound 7 and fill indices 3 to
            ' 7.
            nIdx = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(nIdx + ds.Tables(0).Rows.Count)

            ' The sentinel values cannot match a trimmed date or department, so the first row
            ' always starts a new voucher.
            typGrpKeyPre.VoucherDate = "*---Dummy---*"
            typGrpKeyPre.BUKA_DAIJIN_BMN = "*---Dummy---*"

            nBrkRowCnt = 0

            For nLoopCnt = 0 To ds.Tables(0).Rows.Count - 1

                drRow = ds.Tables(0).Rows(nLoopCnt)

                ' Both keys are trimmed before comparing; a change in either one starts a new
                ' voucher.
                If CStr(drRow.Item("DEN_YMD")).Trim <> typGrpKeyPre.VoucherDate OrElse
                    CStr(drRow.Item("M28_DAIJIN_BMN")).Trim <> typGrpKeyPre.BUKA_DAIJIN_BMN Then

                    ' DATA_NO is reset here and never raised in this loop, so every line written
                    ' carries 0.
                    typGrpKeyPre.DATA_NO = 0

                    ' The counter lives at module level, so voucher numbers continue from earlier
                    ' reads rather than restarting at 1.
                    _journalSlipNo += 1

                    typGrpKeyPre.VoucherNo = _journalSlipNo
                    typGrpKeyPre.VoucherDate = CStr(drRow.Item("DEN_YMD")).Trim
                    typGrpKeyPre.TORISK_CD = ""
                    ' TAX_PROC_FL stays -1 for the whole voucher and is passed as-is to
                    ' GetKasiZeiFl below.
                    typGrpKeyPre.TAX_PROC_FL = -1
                    typGrpKeyPre.TORISK_DAIJIN_HJO = ""
                    typGrpKeyPre.BUKA_DAIJIN_BMN = CStr(drRow.Item("M28_DAIJIN_BMN")).Trim

                    nBrkRowCnt = 0

                End If

                ' Reverse journal when exactly one of the quantity and price signs is -1, e.g. 1 ×
                ' -1 = -1, or when both are 0 and the amount sign is -1; -1 × -1 = 1 stays normal.
                If CInt(drRow.Item("SUR_FUGO")) * CInt(drRow.Item("TANKA_FUGO")) = -1 Then
                    IsGyakusiwake = True
                ElseIf CInt(drRow.Item("SUR_FUGO")) = 0 AndAlso CInt(drRow.Item("TANKA_FUGO")) = 0 AndAlso CInt(drRow.Item("KNG_FUGO")) = -1 Then
                    IsGyakusiwake = True
                Else
                    IsGyakusiwake = False
                End If

                nIdx += 1
                nBrkRowCnt += 1

                With g_UriSiwake(nIdx)

                    .DATA_NO = typGrpKeyPre.DATA_NO
                    .DENPYO_YMD = typGrpKeyPre.VoucherDate
                    .DENPYO_NO = typGrpKeyPre.VoucherNo

                    .KARI_KMK = drRow.Item("KARI_KMK")

                    '科目補助
                    .KARI_HJO = Space(4)

                    .KARI_ZEI_KMK = drRow.Item("KARI_ZEI_KMK")

                    If CInt(drRow.Item("KARI_ZEI_HJO_FL")) = 1 Then

                        .KARI_ZEI_HJO = .KARI_HJO

                    Else

                        .KARI_ZEI_HJO = Space(4)

                    End If

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then

                        'メインの[借方部門]を使用する?
                        If CInt(drRow.Item("C84_KARI_BMN_FL")) = 1 Then

                            ' With the master flag set to 1 the row's own department is used,
                            ' right-aligned to four characters, e.g. "12" becomes "  12".
                            .KARI_BMN = typGrpKeyPre.BUKA_DAIJIN_BMN.Trim.PadLeft(4)

                        Else
                            .KARI_BMN = drRow.Item("C84_KARI_BMN")
                        End If

                    Else

                        .KARI_BMN = Space(4)

                    End If

                    ' The debit side always gets a blank tax category and the Exclude flag; the
                    ' row's tax category is applied only to the credit side.
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK

                    .KARI_GAK = CDec(drRow.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(drRow.Item("KARI_ZEI"))
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude

                    .KASI_KMK = drRow.Item("KASI_KMK")

                    '科目補助
                    .KASI_HJO = Space(4)

                    .KASI_ZEI_KMK = drRow.Item("KASI_ZEI_KMK")

                    If CInt(drRow.Item("KASI_ZEI_HJO_FL")) = 1 Then

                        .KASI_ZEI_HJO = .KASI_HJO

                    Else

                        .KASI_ZEI_HJO = Space(4)

                    End If

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then

                        'メインの[貸方部門]を使用する?
                        If CInt(drRow.Item("C84_KASI_BMN_FL")) = 1 Then

                            .KASI_BMN = typGrpKeyPre.BUKA_DAIJIN_BMN.Trim.PadLeft(4)

                        Else
                            .KASI_BMN = drRow.Item("C84_KASI_BMN")
                        End If

                    Else

                        .KASI_BMN = Space(4)

                    End If

                    .KASI_ZEIKBN = drRow.Item("DAIJIN_ZEIKBN")

                    .KASI_GAK = CDec(drRow.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(drRow.Item("KASI_ZEI"))
                    .KASI_ZEI_FL = GetKasiZeiFl(g_nUriTenkiKbn, typGrpKeyPre.TAX_PROC_FL, CType(CInt(drRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), IsGyakusiwake)

                    ' When the master has no summary text, the formatted voucher date followed by
                    ' the voucher division remark is used instead.
                    .Summary = CStr(drRow.Item("C84_TEKIYOU")).Trim
                    If .Summary = "" Then
                        .Summary = Com06.ToYMDFormat(typGrpKeyPre.VoucherDate, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(drRow.Item("DENKU_RM")).Trim
                    End If

                    .FUSEN = CInt(drRow.Item("C84_FUSEN"))

                    .DENSI_BUNSYO = CStr(drRow.Item("C84_DENSI_BUNSYO")).Trim


                    .BillNo = "" ' 手形NO

                    .TEG_SYUBETU = genmDjnTegSyubetu.None

                    .BillDate = ""

                    ' 取引先名称＝空

                    .TORISK_NM = ""

                    ' 銀行名称

                    .BANK_NM = ""


                    .GyakuSiwakeFlg = IsGyakusiwake

                    ' GyakuSiwake is called only after every field of the line is filled, so it
                    ' receives the completed entry.
                    If g_UriSiwake(nIdx).GyakuSiwakeFlg = True Then

                        Call GyakuSiwake(g_UriSiwake(nIdx))

                    End If

                End With

                'プログレスバーの更新
                PI_frmSyori.ShowProgress( _
                        m_Step_ReadWk.StepNo, _
                        m_Step_ReadWk.PbrVal + CInt((nLoopCnt + 1) * 100 / ds.Tables(0).Rows.Count), _
                        m_Step_ReadWk.PbrMax _
                )

                ' DoEvents lets the form repaint and register a cancel click between rows; the
                ' progress shown is the step base plus the share done, e.g. with 4 rows 25, 50, 75
                ' and 100 above the base.
                System.Windows.Forms.Application.DoEvents()

                ' On cancel the lines already written stay in g_UriSiwake and the array keeps its
                ' enlarged size.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Uri_2_DayGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            '正常終了
            ReadWkData_Uri_2_DayGrp = 0

        Catch ex As Exception
            ' The message adds the declaring type and name of the method at the current stack
            ' frame to the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            Exit Function

        Finally

            Try

                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try

            ' This runs on every exit path, including errors and cancellation, so the step base
            ' always advances by 100 and the bar is redrawn at that value.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try
    End Function
End Module
