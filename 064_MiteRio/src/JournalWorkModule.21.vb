' Builds journal records for payments from the payment journal work table and appends them to the
' shared g_ShaSiwake array, grouped by voucher date and, when department output is enabled, by
' department. ReadWkData_Sha_2_DayGrp runs one aggregate query joined to the C84_DAIJIN settings
' and walks the sorted rows. Each change of date or department starts a new voucher number from
' the module-level _journalSlipNo counter. When a group ends with a nonzero unpaid total,
' SetMiharaiSiwake_Sha_2_DayGrp fills one extra closing record for it. Progress is shown on the
' form, and a cancel request is checked after every row.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Events

Partial Module JournalWorkModule

    '**********************************************************************
    '                   定数定義
    '**********************************************************************
    '** 税区分(仕訳出力用) "0"(税込),"1"(税抜),"3"(非課税),"4"(その他),"5"(対象外),"-1"(空白)

    '**********************************************************************
    '                   広域変数定義
    '**********************************************************************

#Region "大臣仕訳(支払)の読込処理"
    '''=========================================================================
    ''' <summary>
    ''' 大臣仕訳(支払)の読込
    ''' </summary>
    '''=========================================================================
    Private Function ReadWkData_Sha_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String,
                                             Optional PI_MiharaiKariKmk As String = "",
                                             Optional PI_MiharaiKasiKmk As String = "") As Integer

        Dim dtsWk As DataSet = Nothing
        Dim rsWk As DataRow
        Dim strSQL As String
        Dim cmErr As Com01Def.Com01Err
        ' Result codes: 0 on success, 15 when the query returns Inv, and -100 on cancel. On any
        ' other failure it stays -255 and PO_ErrMsg holds the reason.
        Dim rtn As Integer = -255
        ' Starts at the last index already in g_ShaSiwake, so new records are appended after
        ' earlier ones. An empty array gives -1, so the first new record lands at index 0.
        Dim nShaCnt As Integer = g_ShaSiwake.Length - 1
        ' nShaGrpCnt counts records added for the current date/department group, and
        ' nGrpMiahraiTotal sums that group's MIHA_KIN. Both decide whether a closing unpaid record
        ' is written.
        Dim nShaGrpCnt As Integer = 0
        Dim nGrpMiahraiTotal As Decimal = 0
        Dim keyDjnShaDayGrp As typGrpKey

        Try
            '初期化
            PO_ErrMsg = ""
            strSQL = ""

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DEN_YMD, "
            ' Without department output, a constant four-space column keeps the M28_DAIJIN_BMN
            ' name readable by the loop. Because it is constant, the GROUP BY below leaves it out.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            Else
                strSQL = strSQL & " SPACE(4) AS M28_DAIJIN_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M24_BANK_KM, "
            ' TEG_NO and TEG_YMD are aggregated with MAX, so they can stay out of GROUP BY. Only
            ' one bill number and date survive for each grouped row.
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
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
            ' In red-reversal mode every summed amount is negated, so a group summing to 1000 is
            ' output as -1000 and offsets the original entry.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL = strSQL & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "
                strSQL = strSQL & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF24_SIWAKE_SHA AS SW "
            strSQL = strSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' The company code is embedded as a quoted literal, with any single quote doubled so
            ' it stays inside the string.
            strSQL = strSQL & "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   DSM.TENKI_KBN = " & 2 & ") "

            strSQL = strSQL & "WHERE "
            ' Reversal mode reads only rows whose DATA_KBN is not Real. Normal mode reads only
            ' Real rows, so the two modes never read the same rows.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SW.DATA_KBN <> " & CType(enmDataKbn.Real, Integer) & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & CType(enmDataKbn.Real, Integer) & " "
            End If

            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DEN_YMD, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_DAIJIN_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_DAIJIN_HJO, "
            strSQL = strSQL & " SW.M24_BANK_KM, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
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
            '** 金額・消費税・税金額が全て"0"の時、対象外とする
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            ' Sorting by DEN_YMD, then department when present, keeps each group's rows
            ' contiguous. The break detection in the loop depends on this order.
            strSQL = strSQL & "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                '** ソート順："伝票日付","部科大臣分類名称","借方科目コード","伝区コード"
                strSQL = strSQL & " WK.DEN_YMD, WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            dtsWk = New DataSet

            ' Inv sets result 15 without a message. Any other non-Ok result sets the message and
            ' leaves -255. Both skip the loop, and the Finally block still advances the progress
            ' bar.
            cmErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dtsWk, "")
            Select Case cmErr
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    rtn = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "大臣仕訳ワーク(支払)の読み込みに失敗しました。"
                    Exit Try
            End Select

            ' The placeholder key cannot match a trimmed date or department, so the first row
            ' always opens a new group.
            With keyDjnShaDayGrp
                .VoucherDate = "*---Dummy---*"
                .BUKA_DAIJIN_BMN = "*---Dummy---*"
            End With

            '** グループデータの集計
            '*********************************
            Dim IsGyaku As Boolean

            ' When no rows are returned the loop does nothing, nShaGrpCnt stays 0, no closing
            ' record is written, and the result is 0.
            For nRow As Integer = 0 To dtsWk.Tables(0).Rows.Count - 1
                rsWk = dtsWk.Tables(0).Rows(nRow)

                ' A new group starts whenever the date or the department differs from the previous
                ' row.
                If CType(rsWk.Item("DEN_YMD"), String).Trim <> keyDjnShaDayGrp.VoucherDate OrElse
                   CType(rsWk.Item("M28_DAIJIN_BMN"), String).Trim <> keyDjnShaDayGrp.BUKA_DAIJIN_BMN Then

                    ' Before switching keys, the previous group gets its closing record, but only
                    ' if it had rows and a nonzero total. For example, MIHA_KIN values of 500 and
                    ' -500 sum to 0, so no closing record is written.
                    If nShaGrpCnt > 0 AndAlso nGrpMiahraiTotal <> 0 Then
                        '*--------------------------------------------------------------
                        '** グループの未払計上が終了したので、計上する
                        '*--------------------------------------------------------------
                        nShaCnt += 1
                        ReDim Preserve g_ShaSiwake(nShaCnt)
                        ' This increment is discarded right away, because the count is reset to 0
                        ' a few lines below.
                        nShaGrpCnt += 1
                        SetMiharaiSiwake_Sha_2_DayGrp(g_ShaSiwake(nShaCnt), keyDjnShaDayGrp,
                                                      PI_MiharaiKariKmk, "",
                                                      PI_MiharaiKasiKmk, "",
                                                      nGrpMiahraiTotal)
                    End If

                    ' Every record here gets DATA_NO 0. The voucher number comes from the
                    ' module-level counter, so numbers continue across calls and across other
                    ' readers that share _journalSlipNo.
                    keyDjnShaDayGrp.DATA_NO = 0
                    _journalSlipNo += 1
                    keyDjnShaDayGrp.VoucherNo = _journalSlipNo
                    keyDjnShaDayGrp.VoucherDate = CType(rsWk.Item("DEN_YMD"), String).Trim
                    keyDjnShaDayGrp.TORISK_CD = ""
                    keyDjnShaDayGrp.TORISK_DAIJIN_HJO = ""
                    keyDjnShaDayGrp.BUKA_DAIJIN_BMN = CType(rsWk.Item("M28_DAIJIN_BMN"), String).Trim
                    '*--------------------------------------------------------------
                    '** 件数、未払金額を初期化
                    '*--------------------------------------------------------------
                    nShaGrpCnt = 0
                    nGrpMiahraiTotal = 0
                End If

                ' A KNG_FUGO of -1 marks the row for reverse-entry handling once its record is
                ' filled.
                If CType(rsWk.Item("KNG_FUGO"), Integer) = -1 _
                    Then
                    IsGyaku = True
                Else
                    IsGyaku = False
                End If

                ' One element is appended to g_ShaSiwake for each row read, and its MIHA_KIN is
                ' added to the group total.
                nShaCnt += 1
                ReDim Preserve g_ShaSiwake(nShaCnt)
                nShaGrpCnt += 1
                nGrpMiahraiTotal += CType(rsWk.Item("MIHA_KIN"), Decimal)

                ' 伝票番号
                With g_ShaSiwake(nShaCnt)
                    .DATA_NO = keyDjnShaDayGrp.DATA_NO
                    .DENPYO_YMD = keyDjnShaDayGrp.VoucherDate
                    .DENPYO_NO = keyDjnShaDayGrp.VoucherNo

                    ' 仕訳データの作成
                    .KARI_KMK = CType(rsWk.Item("KARI_KMK"), String)
                    ' A flag of 1 takes the sub-code from M24_DAIJIN_HJO, right-aligned in four
                    ' characters. Otherwise the sub-code is four spaces. The tax sub-code copies
                    ' it.
                    If CType(rsWk.Item("C84_KARI_HJO_FL"), Integer) = 1 Then
                        .KARI_HJO = CType(rsWk.Item("M24_DAIJIN_HJO"), String).Trim.PadLeft(4)
                    Else
                        .KARI_HJO = Space(4)
                    End If
                    .KARI_ZEI_KMK = CType(rsWk.Item("KARI_KMK"), String)
                    .KARI_ZEI_HJO = .KARI_HJO
                    ' With department output on, a flag of 1 uses the group's department and any
                    ' other value uses the fixed department from the settings. With output off,
                    ' the department is blank.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(rsWk.Item("C84_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = keyDjnShaDayGrp.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CType(rsWk.Item("C84_KARI_BMN"), String)
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    ' The debit side never carries tax: blank tax class, zero tax and the Exclude
                    ' flag.
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK

                    .KARI_GAK = CType(rsWk.Item("KIN"), Decimal)
                    .KARI_ZEI = 0
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude

                    .KASI_KMK = CType(rsWk.Item("KASI_KMK"), String)
                    If CType(rsWk.Item("C84_KASI_HJO_FL"), Integer) = 1 Then
                        .KASI_HJO = CType(rsWk.Item("M24_DAIJIN_HJO"), String).Trim.PadLeft(4)
                    Else
                        .KASI_HJO = Space(4)
                    End If
                    .KASI_ZEI_KMK = CType(rsWk.Item("KASI_KMK"), String)
                    .KASI_ZEI_HJO = .KASI_HJO
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(rsWk.Item("C84_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = keyDjnShaDayGrp.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CType(rsWk.Item("C84_KASI_BMN"), String)
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_ZEIKBN = C_ZEIKBN_BLANK

                    .KASI_GAK = CType(rsWk.Item("KIN"), Decimal)
                    ' Only the listed DENKU_CD values put the row's ZEI on the credit side,
                    ' flagged Komi. Every other code leaves credit tax at zero with Exclude.
                    Select Case CType(rsWk.Item("DENKU_CD"), String).Trim
                        Case "311", "317", "318", _
                             "381", "387"
                            .KASI_ZEI = CType(rsWk.Item("ZEI"), Decimal)
                            .KASI_ZEI_FL = JournalTaxFlag.Komi
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEI_FL = JournalTaxFlag.Exclude
                    End Select

                    ' When the settings give no description, it becomes the voucher date in slash
                    ' format, a space, and the DENKU_RM name.
                    .Summary = CType(rsWk.Item("C84_TEKIYOU"), String).Trim
                    If .Summary = "" Then
                        '** 摘要が空白なら、伝票日付＋伝区名称から設定する
                        .Summary = Com06.ToYMDFormat(keyDjnShaDayGrp.VoucherDate, Com06.FORMAT_DATE_TYPE.SLASH_YMD) _
                                   & " " & CType(rsWk.Item("DENKU_RM"), String).Trim
                    End If
                    .FUSEN = CType(rsWk.Item("C84_FUSEN"), Integer)
                    .DENSI_BUNSYO = CType(rsWk.Item("C84_DENSI_BUNSYO"), String).Trim

                    ' 手形NO、手形種別、手形期日、取引先名称、銀行名称の設定
                    Select Case CType(rsWk.Item("DENKU_CD"), String).Trim
                        ' Only codes 314 and 384 carry bill data: the bill number, bill date and
                        ' bank name, with the promissory-note kind. All others clear these fields.
                        Case "314", "384"
                            .BillNo = CType(rsWk.Item("TEG_NO"), String).Trim
                            .TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                            .BillDate = CType(rsWk.Item("TEG_YMD"), String).Trim
                            .TORISK_NM = ""
                            .BANK_NM = CType(rsWk.Item("M24_BANK_KM"), String).Trim
                        Case Else
                            .BillNo = ""
                            .TEG_SYUBETU = genmDjnTegSyubetu.None
                            .BillDate = ""
                            .TORISK_NM = ""
                            .BANK_NM = ""
                    End Select

                    ' GyakuSiwake runs only after every field is set, so it receives the complete
                    ' record.
                    .GyakuSiwakeFlg = IsGyaku
                    If g_ShaSiwake(nShaCnt).GyakuSiwakeFlg = True Then
                        '*---------------------------------------------------------
                        '** 逆仕訳生成
                        '*---------------------------------------------------------
                        GyakuSiwake(g_ShaSiwake(nShaCnt))
                    End If
                End With
                ' プログレスバー
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                         m_Step_ReadWk.PbrVal + CInt(((nRow + 1) * 100) / dtsWk.Tables(0).Rows.Count),
                                         m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form repaint and register a cancel click before the check
                ' below. The progress is PbrVal plus the share done, so with 50 rows, the 25th row
                ' (nRow 24) shows PbrVal+50.
                Application.DoEvents()

                ' On cancel, the current group gets no closing record. Records already appended
                ' stay in g_ShaSiwake.
                If PI_frmSyori.CancelClicked = True Then
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next nRow

            ' The last group has no following key change, so its closing record is written here
            ' under the same nonzero-total rule.
            If nShaGrpCnt > 0 AndAlso nGrpMiahraiTotal <> 0 Then
                '*--------------------------------------------------------------
                '** グループの未払計上が終了したので、計上する
                '*--------------------------------------------------------------
                nShaCnt += 1
                ReDim Preserve g_ShaSiwake(nShaCnt)
                nShaGrpCnt += 1
                SetMiharaiSiwake_Sha_2_DayGrp(g_ShaSiwake(nShaCnt), keyDjnShaDayGrp,
                                              PI_MiharaiKariKmk, "",
                                              PI_MiharaiKasiKmk, "",
                                              nGrpMiahraiTotal)
            End If

            '** 戻り値の設定
            rtn = 0

        Catch ex As Exception
            ' The error text adds the declaring type and name of the method at stack frame 0 to
            ' the exception message.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message
            ' already set.
            Try
                If Not dtsWk Is Nothing Then
                    dtsWk.Dispose()
                    dtsWk = Nothing
                End If
            Catch ex As Exception
            End Try
            ' The step's base value advances by a full 100 on every exit path, so the next step's
            ' progress starts past this one's range.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                     m_Step_ReadWk.PbrVal,
                                     m_Step_ReadWk.PbrMax)
        End Try
        ' Success sets rtn to 0 only after the loop and the last closing record finish. Earlier
        ' exits keep their own code.
        ReadWkData_Sha_2_DayGrp = rtn
    End Function

    ''' <summary>
    ''' Fills one closing unpaid record for a group. Both sides use the given accounts and
    ''' sub-codes, with blank departments and no tax, and both amounts equal the group's unpaid
    ''' total. The caller passes empty sub-codes.
    ''' </summary>
    Private Sub SetMiharaiSiwake_Sha_2_DayGrp(ByRef P_ShaSiwake As gtypSiwakeRec,
                                              ByRef PI_GrpKey As typGrpKey,
                                              ByVal PI_MiharaiKariKmk As String,
                                              ByVal PI_MiharaiKariHjo As String,
                                              ByVal PI_MiharaiKasiKmk As String,
                                              ByVal PI_MiharaiKasiHjo As String,
                                              ByVal PI_MihaKin As Decimal)

        ' 仕訳データの作成
        With P_ShaSiwake
            ' The date and voucher number come from the group key, so the closing record shares
            ' the voucher of the rows it totals.
            .DATA_NO = PI_GrpKey.DATA_NO
            .DENPYO_YMD = PI_GrpKey.VoucherDate
            .DENPYO_NO = PI_GrpKey.VoucherNo
            .KARI_KMK = PI_MiharaiKariKmk
            .KARI_HJO = PI_MiharaiKariHjo
            .KARI_ZEI_KMK = .KARI_KMK
            .KARI_ZEI_HJO = .KARI_HJO
            .KARI_BMN = Space(4)
            .KARI_ZEIKBN = C_ZEIKBN_BLANK
            .KARI_GAK = PI_MihaKin
            .KARI_ZEI = 0
            .KARI_ZEI_FL = JournalTaxFlag.Exclude

            .KASI_KMK = PI_MiharaiKasiKmk
            .KASI_HJO = PI_MiharaiKasiHjo
            .KASI_ZEI_KMK = .KASI_KMK
            .KASI_ZEI_HJO = .KASI_HJO
            .KASI_BMN = Space(4)
            .KASI_ZEIKBN = C_ZEIKBN_BLANK

            .KASI_GAK = PI_MihaKin
            .KASI_ZEI = 0
            .KASI_ZEI_FL = JournalTaxFlag.Exclude

            ' The description is only the voucher date in slash format. Sticky-note, document and
            ' bill fields are cleared.
            .Summary = Com06.ToYMDFormat(PI_GrpKey.VoucherDate, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            .FUSEN = 0
            .DENSI_BUNSYO = ""

            .BillNo = ""
            .TEG_SYUBETU = genmDjnTegSyubetu.None
            .BillDate = ""
            .TORISK_NM = ""
            .BANK_NM = ""
        End With
    End Sub
#End Region

End Module
