' Reads the sales journal work table, totals its postable rows into one summary entry per distinct
' combination of department, voucher kind, tax and account attributes, and appends those entries
' to the shared g_UriSiwake array. Red (reversing) postings are read from rows whose DATA_KBN is
' non-zero and their totals are negated, while normal postings use rows with DATA_KBN zero.
' Entries are grouped into one voucher per department, or a single voucher when department
' journalising is off. Each voucher is dated from the period settings, numbered C_DEN_NO_TOTAL,
' and flagged through DENPYO_FL. Progress goes to the caller's processing form, which can cancel
' the load between rows.
Option Strict Off
Option Explicit On


Partial Module DepositJournalLoader

#Region " ※※Dlg仮焼き※※ "

#End Region

#Region " 共通 "

    '仕訳格納配列
    '処理ステップ情報（ワークデータ読み込み）
    ' パラメータバックアップ

#End Region

    ''' <summary>
    ''' Returns 0 on success, 15 when the query reports Com01Err.Inv, -100 when the user cancels,
    ''' and -255 on any other failure with PO_ErrMsg set. New entries go after the array's existing
    ''' last index, so entries from earlier loads stay in place.
    ''' </summary>
    Private Function ReadWkData_Uri_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, _
                                            ByVal PI_IsAkaTenki As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer

        Dim eExecRet As Com01Def.Com01Err
        Dim l_RS As DataSet = Nothing
        Dim strSQL As String

        Dim i As Integer
        Dim nDataCnt As Integer
        Dim nDenpyoCnt As Integer   ' 同一奉行部門伝票内仕訳件数

        Dim bIsDateBreak As Boolean ' 日付ブレーク判定
        Dim stBreakKey As typGrpKey    ' ブレークキー

        Dim bIsGyakuSiwake As Boolean   ' 逆仕訳反転
        Dim drRow As DataRow

        ' -255 stays the result on every path that leaves without assigning another value,
        ' including exceptions and the failed query.
        ReadWkData_Uri_4_Gokei = -255
        stBreakKey = New typGrpKey

        Try

            PO_ErrMsg = ""

            strSQL = ""

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "

            strSQL = strSQL & "FROM "

            ' The inner query sums amounts per group; the outer query only filters and orders
            ' those sums.
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            ' Without department journalising the column is a four-space constant and is left out
            ' of GROUP BY, so departments merge into the same groups and every row trims to an
            ' empty department.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            Else
                strSQL = strSQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.KAZEI_CD, "
            strSQL = strSQL & " SW.ZEIRIT, "
            strSQL = strSQL & " SW.BUGYO_I_ZEIKBN, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            ' A tax code with no match in M01_KAZEI_HD gives a null rate class, which is read as
            ' 0.
            strSQL = strSQL & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            '奉行定型摘要編集マスタ 
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "

            ' Red entries negate every summed amount, e.g. a group whose KIN sums to 1000 yields
            ' -1000.
            If PI_IsAkaTenki = True Then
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
            strSQL = strSQL & " WF23_SIWAKE_URI AS SW "
            ' The inner join drops any work row whose voucher kind has no C83_BUGYO entry for this
            ' company with TENKI_KBN 4.
            strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays one SQL string
            ' literal.
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & 4 & ") "
            strSQL = strSQL & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSQL = strSQL & "  (SW.KAZEI_CD = M01H.KAZEI ) "

            strSQL = strSQL & "WHERE "
            ' Only rows with KEIJO_FL 1 are read, and rows combining ZEIDEN_FL 1 with TAX_PROC_FL
            ' 1 or 3 are excluded.
            strSQL = strSQL & " SW.KEIJO_FL = " & 1 & " AND "
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
            ' Red entries come from non-zero DATA_KBN rows and normal entries from DATA_KBN 0, so
            ' the two modes never read the same row.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
            End If
            ' GROUP BY must list every non-aggregated select column; only the department column is
            ' conditional, matching the constant used when it is not grouped.
            strSQL = strSQL & "GROUP BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.KAZEI_CD, "
            strSQL = strSQL & " SW.ZEIRIT, "
            strSQL = strSQL & " SW.BUGYO_I_ZEIKBN, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " M01H.ZEIRIT_KBN, "
            strSQL = strSQL & " BSM.KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI "
            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' Groups whose debit and credit amounts and taxes all net to zero produce no entry,
            ' even if KIN or ZEI is non-zero.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL = strSQL & "ORDER BY "
            ' Sorting by department first lets the loop detect each department change by comparing
            ' with the previous row only.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.KARI_KMK, WK.DENKU_CD "
            End If


            l_RS = New DataSet
            eExecRet = FK01.gcnnMain.ExecuteAdapter(strSQL, l_RS, "")
            If eExecRet <> 0 Then
                ' Com01Err.Inv returns 15 without a message; the Finally block still disposes the
                ' data set and advances progress.
                If eExecRet = Com01Def.Com01Err.Inv Then
                    Return 15
                End If
                PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                Exit Function
            End If

            ' nDataCnt starts at the current last index and is incremented before each write, e.g.
            ' an array of length 5 and 3 rows is resized to index 7, with entries written at 5, 6
            ' and 7.
            nDataCnt = g_UriSiwake.Length - 1

            ReDim Preserve g_UriSiwake(nDataCnt + l_RS.Tables(0).Rows.Count)

            'ブレークキー初期化
            stBreakKey.BUKA_BUGYO_BMN = "*---Dummy---*"

            ' The dummy department in the break key makes the first row always break, and with
            ' nDenpyoCnt at 0 no flag fix-up touches entries from earlier loads.
            nDenpyoCnt = 0
            bIsDateBreak = False

            'ここでループ!
            For i = 0 To l_RS.Tables(0).Rows.Count - 1 Step 1

                drRow = l_RS.Tables(0).Rows(i)
                With drRow
                    '日付ブレーク判定
                    If CStr(.Item("M28_BUGYO_BMN")).Trim <> stBreakKey.BUKA_BUGYO_BMN Then

                        ' A department change starts a new voucher: data number 0, the total
                        ' voucher number, and a date from VoucherDateTo when g_nSyutuKjn is 0,
                        ' otherwise VoucherDateFrom converted by Com06_99toDD.
                        bIsDateBreak = True

                        stBreakKey.DATA_NO = 0
                        stBreakKey.DEN_NO = C_DEN_NO_TOTAL
                        If g_nSyutuKjn = 0 Then
                            stBreakKey.DEN_YMD = VoucherDateTo.Trim
                        Else
                            stBreakKey.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                        End If
                        stBreakKey.TORISK_CD = ""
                        stBreakKey.TORISK_RM = ""
                        ' TAX_PROC_FL is reset to -1 at each break and never changed, so every
                        ' entry passes -1 to GetKasiZeiKeisan.
                        stBreakKey.TAX_PROC_FL = -1
                        stBreakKey.TOKSK_BUGYO_TORISK = ""    '特殊仕訳部門登録取引先
                        stBreakKey.SIRSK_BUGYO_TORISK = ""    '仕入部門登録取引先

                        stBreakKey.BUKA_BUGYO_BMN = CStr(.Item("M28_BUGYO_BMN")).Trim

                        ''ブレーク時集計行
                        If nDenpyoCnt > 0 Then
                            ' Before switching, the previous voucher's last entry is flagged: "*"
                            ' when it had one entry, since its first and last entry coincide,
                            ' otherwise blank.
                            If nDenpyoCnt = 1 Then
                                g_UriSiwake(nDataCnt).DENPYO_FL = "*"
                            Else
                                g_UriSiwake(nDataCnt).DENPYO_FL = " "
                            End If
                        End If
                        nDenpyoCnt = 0

                    End If

                    '逆仕訳の反転判定
                    If CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO")) = -1 OrElse _
                       (CInt(.Item("SUR_FUGO")) = 0 AndAlso CInt(.Item("TANKA_FUGO")) = 0 AndAlso CInt(.Item("KNG_FUGO")) = -1) Then
                        ' Reversal applies when the quantity and unit-price signs multiply to -1
                        ' (SUR_FUGO 1, TANKA_FUGO -1), or when both are 0 and KNG_FUGO is -1;
                        ' signs -1 and -1 give 1 and are not reversed.
                        bIsGyakuSiwake = True
                    Else
                        bIsGyakuSiwake = False
                    End If

                    nDataCnt = nDataCnt + 1
                    nDenpyoCnt = nDenpyoCnt + 1

                    With g_UriSiwake(nDataCnt)
                        ' Only the first entry of each voucher gets "*"; later entries get a
                        ' blank.
                        If bIsDateBreak = True Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = " "
                        End If
                        .DATA_NO = stBreakKey.DATA_NO
                        .DENPYO_YMD = stBreakKey.DEN_YMD
                        .DENPYO_NO = stBreakKey.DEN_NO

                        .KARI_KMK = CStr(drRow.Item("KARI_KMK")).Trim

                        .KARI_HJO = ""
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then

                            ' Flag 1 in C83 takes the debit department from the current group's
                            ' department; otherwise the fixed department stored in C83 is used.
                            If CInt(drRow.Item("C83_KARI_BMN_FL")) = 1 Then
                                .KARI_BMN = stBreakKey.BUKA_BUGYO_BMN
                            Else
                                .KARI_BMN = CStr(drRow.Item("C83_KARI_BMN")).Trim
                            End If
                        Else
                            .KARI_BMN = ""
                        End If

                        .KARI_GAK = CDec(drRow.Item("KARI_GAK"))
                        .KARI_ZEI = CDec(drRow.Item("KARI_ZEI"))
                        ' Debit tax fields are constant; only the credit side gets a tax kind,
                        ' rate class and rate from the data.
                        .KARI_ZEIKEISAN = "1"
                        .KARI_ZEIKBN = "    "

                        .KARI_ZEISYUBETSU = ""
                        .KARI_ZEIRIT = ""

                        .KARI_TORISK = ""

                        .KASI_KMK = CStr(drRow.Item("KASI_KMK")).Trim
                        .KASI_HJO = ""
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then

                            If CInt(drRow.Item("C83_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = stBreakKey.BUKA_BUGYO_BMN
                            Else
                                .KASI_BMN = CStr(drRow.Item("C83_KASI_BMN")).Trim
                            End If
                        Else
                            .KASI_BMN = ""
                        End If
                        .KASI_GAK = CDec(drRow.Item("KASI_GAK"))
                        .KASI_ZEI = CDec(drRow.Item("KASI_ZEI"))
                        ' 貸方金額、貸方税額の共通計算
                        .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, _
                                                           stBreakKey.TAX_PROC_FL, _
                                                           CType(CInt(drRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), _
                                                           bIsGyakuSiwake)

                        ' The tax kind is copied untrimmed, but the rate class and rate are filled
                        ' only when it is non-blank after trimming.
                        .KASI_ZEIKBN = CStr(drRow.Item("BUGYO_I_ZEIKBN"))
                        If Trim(CStr(drRow.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                            .KASI_ZEISYUBETSU = CStr(drRow.Item("ZEIRIT_KBN"))
                            .KASI_ZEIRIT = CStr(drRow.Item("ZEIRIT"))
                        Else
                            .KASI_ZEISYUBETSU = ""
                            .KASI_ZEIRIT = ""
                        End If

                        .KASI_TORISK = ""

                        .TEKIYOU = CStr(drRow.Item("C83_TEKIYOU")).Trim

                        ' A blank C83 description is built from the last four characters of the
                        ' period dates plus the voucher kind name: "from～to name" when g_nSyutuKjn
                        ' is 0, else "from name" with the converted from-date, matching the
                        ' voucher date choice.
                        If .TEKIYOU = "" Then

                            If g_nSyutuKjn = 0 Then
                                .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CStr(drRow.Item("DENKU_RM")).Trim
                            Else
                                .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(drRow.Item("DENKU_RM")).Trim
                            End If
                        End If

                        .FUSEN_COLOR = CInt(drRow.Item("C83_FUSEN_COLOR"))
                        .FUSEN_MOJI = CStr(drRow.Item("C83_FUSEN_MOJI")).Trim

                        .GyakuSiwakeFlg = bIsGyakuSiwake
                        ' The reversal routine receives the entry only after every field, amounts
                        ' included, has been filled.
                        If g_UriSiwake(nDataCnt).GyakuSiwakeFlg = True Then
                            '反転
                            GyakuSiwake(g_UriSiwake(nDataCnt))
                        End If

                    End With

                    ' 日付ブレークはデータが無い場合あり
                    bIsDateBreak = False

                    ' Progress adds this call's share to the step base: row index i of n rows adds
                    ' (i+1)*100/n, e.g. index 24 of 50 adds 50; the loop only runs when n is at
                    ' least 1.
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                             m_Step_ReadWk.PbrVal + _
                                             CInt(((i + 1) * 100) / l_RS.Tables(0).Rows.Count), _
                                             m_Step_ReadWk.PbrMax)

                    ' DoEvents lets the form handle a cancel click; cancelling returns -100,
                    ' leaving the entries already written plus unwritten default slots in
                    ' g_UriSiwake.
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        ReadWkData_Uri_4_Gokei = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End With
            Next i

            '' 最後の集計行
            If nDenpyoCnt > 0 Then
                ' The last voucher needs the same flag fix-up, since no later break triggers it.
                If nDenpyoCnt = 1 Then
                    g_UriSiwake(nDataCnt).DENPYO_FL = "*"
                Else
                    g_UriSiwake(nDataCnt).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Uri_4_Gokei = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message adds its type and name
            ' after the exception text; the result stays -255.
            Dim stFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message.
            Try
                If Not l_RS Is Nothing Then
                    l_RS.Dispose()
                    l_RS = Nothing
                End If
            Catch ex As Exception
                ' 何もしない
            End Try
            ' This runs on every exit path, so each call advances the step base by 100 whatever
            ' its outcome.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                     m_Step_ReadWk.PbrVal, _
                                     m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
