' Reads the posted purchase journal work rows, sums them per slip and per ledger-mapping key, and
' appends one entry per resulting row to the shared g_SirSiwake array. ReadWkData_Sir_1_Denpyo
' builds one SQL query, joins each work row to its C84_DAIJIN mapping for the company, and reads
' the grouped totals into a DataSet. It then walks the rows in date and DATA_NO order, giving each
' new DATA_NO the next value of the module counter _journalSlipNo. The module counter and progress
' band carry over between calls, so the order in which readers run affects voucher numbers and
' progress values.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    Private Function ReadWkData_Sir_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim dtRow As DataRow
        Dim Cnt As Integer
        Dim n As Integer, m As Integer
        Dim GrpSave As typGrpKey
        Dim bGyakuSiwakeFlg As Boolean

        Try
            PO_ErrMsg = ""
            ' The default result is -255 and is returned on any exception. Other results are 15
            ' when the adapter reports Inv, -100 when the user cancels, and 0 when all rows are
            ' processed.
            ReadWkData_Sir_1_Denpyo = -255

            GrpSave = New typGrpKey()

            strSQL = ""
            strSQL += "SELECT "
            strSQL += " WK.* "

            strSQL += "FROM "
            strSQL += " ("

            strSQL += "SELECT "
            strSQL += " SW.DATA_NO, "
            strSQL += " SW.DEN_YMD, "
            strSQL += " SW.TEKI_NM1, "
            strSQL += " SW.TEKI_NM2, "
            strSQL += " SW.DEN_NO, "
            strSQL += " SW.SIRSK_CD, "
            strSQL += " SW.TAX_PROC_FL, "
            strSQL += " SW.M42_DAIJIN_HJO, "
            strSQL += " SW.M28_DAIJIN_BMN, "
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.ZEIDEN_FL, "
            strSQL += " SW.GENKAKE_FL, "
            strSQL += " SW.SUR_FUGO, "
            strSQL += " SW.TANKA_FUGO, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.DAIJIN_ZEIKBN, "
            strSQL += " SW.M52_KARI_KMK, "
            strSQL += " SW.M52_KARI_HJO_FL, "
            strSQL += " SW.M52_KARI_HJO, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KARI_ZEI_KMK, "
            strSQL += " SW.KARI_ZEI_HJO_FL, "
            strSQL += " SW.KASI_KMK, "
            strSQL += " SW.KASI_ZEI_KMK, "
            strSQL += " SW.KASI_ZEI_HJO_FL, "

            strSQL += " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            strSQL += " DSM.KARI_BMN AS C84_KARI_BMN, "
            strSQL += " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            strSQL += " DSM.KARI_HJO AS C84_KARI_HJO, "
            strSQL += " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            strSQL += " DSM.KASI_BMN AS C84_KASI_BMN, "
            strSQL += " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            strSQL += " DSM.KASI_HJO AS C84_KASI_HJO, "
            strSQL += " DSM.TEKIYOU AS C84_TEKIYOU, "
            strSQL += " DSM.FUSEN AS C84_FUSEN, "
            strSQL += " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "

            If PI_IsAkaTenki Then
                ' For the red-entry pass, every summed amount is negated, so the entries reverse
                ' the original postings. A KIN total of 1000 is read as -1000.
                strSQL += " SUM(SW.KIN) * -1 AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL += " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL += " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL += " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL += " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL += " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL += " SUM(SW.KIN) AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) AS ZEI, "
                strSQL += " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL += " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL += " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL += " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL += " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If

            strSQL += "FROM "
            strSQL += " WF24_SIWAKE_SIR AS SW "
            strSQL += " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL += "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays a single SQL string
            ' literal.
            strSQL += "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL += "   DSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "

            strSQL += "WHERE "
            strSQL += " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            ' Drops lines whose tax-process flag is DenSoto or DenMeisaiSoto and that are ZeiLine
            ' rows with zero tax. These rows would only add empty tax lines.
            strSQL += " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND " _
                   & " SW.ZEI = 0 AND" _
                   & " SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "

            'AkaFlg(1:赤ﾃﾞｰﾀ含む,0:含まない)
            If PI_IsAkaTenki Then
                ' The red-entry pass reads every DATA_KBN except Real. The normal pass reads only
                ' Real rows.
                strSQL += " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL += " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            ' Each C84 column in the select list must also appear here, because the query groups
            ' by every non-summed column.
            strSQL += "GROUP BY "

            strSQL += " SW.DATA_NO, "
            strSQL += " SW.DEN_YMD, "
            strSQL += " SW.TEKI_NM1, "
            strSQL += " SW.TEKI_NM2, "
            strSQL += " SW.DEN_NO, "
            strSQL += " SW.SIRSK_CD, "
            strSQL += " SW.TAX_PROC_FL, "
            strSQL += " SW.M42_DAIJIN_HJO, "
            strSQL += " SW.M28_DAIJIN_BMN, "

            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.ZEIDEN_FL, "
            strSQL += " SW.GENKAKE_FL, "
            strSQL += " SW.SUR_FUGO, "
            strSQL += " SW.TANKA_FUGO, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.DAIJIN_ZEIKBN, "
            strSQL += " SW.M52_KARI_KMK, "
            strSQL += " SW.M52_KARI_HJO_FL, "
            strSQL += " SW.M52_KARI_HJO, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KARI_ZEI_KMK, "
            strSQL += " SW.KARI_ZEI_HJO_FL, "
            strSQL += " SW.KASI_KMK, "
            strSQL += " SW.KASI_ZEI_KMK, "
            strSQL += " SW.KASI_ZEI_HJO_FL, "

            strSQL += " DSM.KARI_BMN_FL, "
            strSQL += " DSM.KARI_BMN, "
            strSQL += " DSM.KARI_HJO_FL, "
            strSQL += " DSM.KARI_HJO, "
            strSQL += " DSM.KASI_BMN_FL, "
            strSQL += " DSM.KASI_BMN, "
            strSQL += " DSM.KASI_HJO_FL, "
            strSQL += " DSM.KASI_HJO, "
            strSQL += " DSM.TEKIYOU, "
            strSQL += " DSM.FUSEN, "
            strSQL += " DSM.DENSI_BUNSYO "
            strSQL += ") AS WK "

            strSQL += "WHERE "
            ' A grouped row is dropped only when all four debit and credit amounts are zero. A row
            ' with just a nonzero tax amount is kept.
            strSQL += " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            strSQL += "ORDER BY "
            ' Rows that share a DATA_NO come out next to each other as long as they share one
            ' DEN_YMD. The voucher numbering below depends on that.
            strSQL += " WK.DEN_YMD, WK.DATA_NO, WK.KASI_KMK, WK.DENKU_CD "

            ds = New DataSet()

            Select Case gcnnMain.ExecuteAdapter(strSQL, ds, "")
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    ' In this case PO_ErrMsg stays empty.
                    ReadWkData_Sir_1_Denpyo = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Try
            End Select

            '仮ファイルの項目数 設定
            Cnt = g_SirSiwake.Length - 1
            ' Makes room for the new rows after the existing entries. With an array of length 5
            ' and 3 rows, Cnt starts at 4, the upper bound becomes 7, and the loop fills slots 5
            ' to 7. With no rows, the size stays the same and the result is 0.
            ReDim Preserve g_SirSiwake(Cnt + ds.Tables(0).Rows.Count)

            ' Short.MinValue makes the first row start a new group, provided no DATA_NO has that
            ' value.
            GrpSave.DATA_NO = Short.MinValue

            m = 0

            For n = 0 To ds.Tables(0).Rows.Count - 1
                dtRow = ds.Tables(0).Rows(n)
                With dtRow

                    '仮ファイルの項目数のカウント
                    Cnt += 1

                    ' A change in DATA_NO starts a new voucher. The header values are captured
                    ' once per group and reused for each of the group's lines.
                    If CInt(.Item("DATA_NO")) <> GrpSave.DATA_NO Then
                        '### 09/29/2011 CHG 伝票番号カウント方法変更(明細) START ####
                        GrpSave.DATA_NO = CInt(.Item("DATA_NO"))
                        ' The counter lives at module level, so numbering continues from whatever
                        ' earlier readers left in it.
                        _journalSlipNo += 1

                        GrpSave.VoucherNo = _journalSlipNo
                        '### 09/29/2011 CHG 伝票番号カウント方法変更(明細) END ####

                        GrpSave.VoucherDate = CStr(.Item("DEN_YMD")).Trim
                        GrpSave.TEKI_NM1 = CStr(.Item("TEKI_NM1")).Trim
                        GrpSave.TEKI_NM2 = CStr(.Item("TEKI_NM2")).Trim
                        GrpSave.TORISK_CD = CStr(.Item("SIRSK_CD")).Trim
                        '### 09/13/2011 ADD その他・現金売上対応 START ####
                        GrpSave.TAX_PROC_FL = CType(.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)

                        GrpSave.TORISK_DAIJIN_HJO = CStr(.Item("M42_DAIJIN_HJO")).Trim
                        GrpSave.BUKA_DAIJIN_BMN = CStr(.Item("M28_DAIJIN_BMN")).Trim
                        '### 09/13/2011 ADD その他・現金売上対応 END ####
                        m = 0
                    End If

                    '反対仕訳かチェック
                    If (CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO"))) = -1 Then  '数量単価のﾏｲﾅｽの決定
                        bGyakuSiwakeFlg = True
                    ElseIf (CInt(.Item("SUR_FUGO")) = 0 AndAlso CInt(.Item("TANKA_FUGO")) = 0 AndAlso CInt(.Item("KNG_FUGO")) = -1) Then   '数量単価がない（入力移送伝票）_20090407
                        bGyakuSiwakeFlg = True
                    Else
                        bGyakuSiwakeFlg = False
                    End If

                    m += 1
                    With g_SirSiwake(Cnt)
                        .DATA_NO = GrpSave.DATA_NO
                        .DENPYO_YMD = GrpSave.VoucherDate
                        .DENPYO_NO = GrpSave.VoucherNo

                        '消費税額入力サポート対応_20110809
                        If CStr(dtRow.Item("DENKU_CD")).Trim = "114" Then     '仕入値引返品軽減_20110914
                            .KARI_KMK = CStr(dtRow.Item("M52_KARI_KMK")).Trim
                            If CInt(dtRow.Item("M52_KARI_HJO_FL")) = 1 Then
                                .KARI_HJO = CStr(dtRow.Item("M52_KARI_HJO")).Trim
                            Else
                                .KARI_HJO = ""
                            End If
                            .KARI_ZEI_KMK = .KARI_KMK
                            .KARI_ZEI_HJO = .KARI_HJO
                        Else
                            .KARI_KMK = CStr(dtRow.Item("KARI_KMK"))
                            If CInt(dtRow.Item("C84_KARI_HJO_FL")) = 1 Then
                                ' Flag 1 takes the supplier's auxiliary code, right-aligned to
                                ' four characters ("12" becomes "  12"). Any other flag uses the
                                ' fixed code from the mapping row.
                                .KARI_HJO = GrpSave.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                            Else
                                .KARI_HJO = dtRow.Item("C84_KARI_HJO")
                            End If
                            .KARI_ZEI_KMK = dtRow.Item("KARI_ZEI_KMK")
                            If CInt(dtRow.Item("KARI_ZEI_HJO_FL")) = 1 Then
                                .KARI_ZEI_HJO = .KARI_HJO
                            Else
                                ' Without the flag, the tax auxiliary is four blanks, not the
                                ' debit auxiliary.
                                .KARI_ZEI_HJO = Space(4)
                            End If
                        End If
                        If CInt(dtRow.Item("C84_KARI_BMN_FL")) = 1 Then
                            ' The same flag rule applies to the department: the department code
                            ' right-aligned to four characters, or else the mapping's fixed
                            ' department.
                            .KARI_BMN = GrpSave.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = dtRow.Item("C84_KARI_BMN")
                        End If

                        '消費税率_20120922
                        .KARI_ZEIKBN = CStr(dtRow.Item("DAIJIN_ZEIKBN"))           '消費税マスタより取得
                        .KARI_GAK = CDec(dtRow.Item("KARI_GAK"))
                        .KARI_ZEI = CDec(dtRow.Item("KARI_ZEI"))
                        '売上値引処分対応_20140304
                        .KARI_ZEI_FL = GetKariZeiFl(g_nSirTenkiKbn, GrpSave.TAX_PROC_FL, CType(dtRow.Item("ZEIDEN_FL"), FKDef.genmZeidenFl), bGyakuSiwakeFlg)

                        .KASI_KMK = CStr(dtRow.Item("KASI_KMK"))
                        If CInt(dtRow.Item("C84_KASI_HJO_FL")) = 1 Then
                            ' Credit auxiliary and department follow the same flag rules as the
                            ' debit side.
                            .KASI_HJO = GrpSave.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                        Else
                            .KASI_HJO = dtRow.Item("C84_KASI_HJO")
                        End If
                        .KASI_ZEI_KMK = CStr(dtRow.Item("KASI_ZEI_KMK"))
                        If CInt(dtRow.Item("KASI_ZEI_HJO_FL")) = 1 Then
                            .KASI_ZEI_HJO = .KASI_HJO
                        Else
                            .KASI_ZEI_HJO = Space(4)
                        End If
                        If CInt(dtRow.Item("C84_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = GrpSave.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = dtRow.Item("C84_KASI_BMN")
                        End If
                        .KASI_ZEIKBN = C_ZEIKBN_BLANK      '貸方にもセットされてしまうため
                        .KASI_GAK = CDec(dtRow.Item("KASI_GAK"))
                        .KASI_ZEI = CDec(dtRow.Item("KASI_ZEI"))
                        ' The credit side never carries a tax class or tax flag here, whatever the
                        ' row holds.
                        .KASI_ZEI_FL = JournalTaxFlag.Exclude

                        .Summary = CStr(dtRow.Item("C84_TEKIYOU")).Trim      '大臣用摘要マスタより取得する
                        If .Summary = "" Then
                            ' When the mapping gives no summary, PurchaseRemark chooses the
                            ' fallback. DataNo with supplier "A01", auxiliary "12", voucher 7 and
                            ' DATA_NO 305 gives "A01 12 7(305)". TekiNm joins the two trimmed note
                            ' fields.
                            Select Case PurchaseRemark
                                Case genmTekiyou.DataNo 'データNo.
                                    .Summary = Trim(GrpSave.TORISK_CD) & " " & Trim(GrpSave.TORISK_DAIJIN_HJO) & " " & CStr(GrpSave.VoucherNo) & "(" & CStr(GrpSave.DATA_NO) & ")"
                                Case genmTekiyou.TekiNm '摘要欄１＋２
                                    .Summary = Trim(GrpSave.TEKI_NM1) & Trim(GrpSave.TEKI_NM2)
                                Case Else
                                    .Summary = ""
                            End Select
                        End If

                        .FUSEN = CInt(dtRow.Item("C84_FUSEN"))
                        .DENSI_BUNSYO = CStr(dtRow.Item("C84_DENSI_BUNSYO")).Trim

                        ' Bill-related fields are cleared for every entry, since purchase slips
                        ' carry none.
                        .BillNo = ""                                    '手形項目
                        .TEG_SYUBETU = genmDjnTegSyubetu.None           '手形項目
                        .BillDate = ""                                  '手形項目

                        .TORISK_NM = ""                                 '手形項目
                        .BANK_NM = ""                                   '手形項目

                        .GyakuSiwakeFlg = bGyakuSiwakeFlg
                    End With
                    ' GyakuSiwake is called only after every field of the entry is filled.
                    If g_SirSiwake(Cnt).GyakuSiwakeFlg Then
                        GyakuSiwake(g_SirSiwake(Cnt))
                    End If

                    ' Progress moves within a 100-wide band starting at PbrVal. With 4 rows, the
                    ' first row adds 25 and the last adds 100.
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(CDbl((n + 1) * 100) / CDbl(ds.Tables(0).Rows.Count)), m_Step_ReadWk.PbrMax)
                    ' DoEvents lets the form process the cancel button before CancelClicked is
                    ' checked.
                    System.Windows.Forms.Application.DoEvents()

                    If PI_frmSyori.CancelClicked Then
                        ' On cancel, entries already written stay in g_SirSiwake. Slots reserved
                        ' for later rows keep their default values.
                        ReadWkData_Sir_1_Denpyo = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End With

            Next

            ReadWkData_Sir_1_Denpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this function and
            ' its module.
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        stkTrace.GetMethod.Name

        Finally
            Try
                If Not (ds Is Nothing) Then
                    ' Disposal errors are swallowed so they cannot replace the result or message
                    ' already set.
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try

            ' The band is advanced in Finally, so the next step starts 100 further on, whether
            ' this one succeeded, failed or was cancelled.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
