' Builds payable-side journal records from the WF24_SIWAKE_SHA work table for the C84_DAIJIN
' master entries with TENKI_KBN 4, and appends them to the shared g_ShaSiwake array.
' ReadWkData_Sha_4_Gokei runs one grouped SQL query, walks the rows in department order, and gives
' each department one voucher number taken from the module counter _journalSlipNo. Each department
' group ends with a balancing record built by SetMiharaiSiwake_Sha_4_Gokei. Rows flagged for
' reversal are passed through GyakuSiwake. GetKasiZeiFl and GetKariZeiFl choose the credit-side
' and debit-side tax flags from the transfer kind, the tax handling mode and the line/voucher tax
' setting. The code reads module state: VoucherDateFrom, VoucherDateTo, g_nSyutuKjn, and the
' m_Step_ReadWk progress step.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    '-------------------------------------------- 
    '   仕訳ワークデータ読込（支払）：車系（確定済金額で集計）
    '
    '   PI_IsAkaTenki : 赤転対象か(True/False)
    '
    'Return= 0   :正常
    '        -100:処理を中止した
    '       -255:パラメタエラー 

    Private Function ReadWkData_Sha_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001,
                                       ByVal PI_IsAkaTenki As Boolean,
                                       ByRef PO_ErrMsg As String,
                                       Optional ByVal PI_MiharaiKariKmk As String = "",
                                       Optional ByVal PI_MiharaiKasiKmk As String = "") As Integer

        Dim strSQL As String
        Dim dsList As DataSet = Nothing
        Dim i As Integer

        ' MAX_CNT starts at the array's current upper bound, so new records go after whatever
        ' g_ShaSiwake already holds. Each append grows the array by exactly one element with ReDim
        ' Preserve.
        Dim MAX_CNT As Integer = g_ShaSiwake.Length - 1
        ' CNT counts the records added for the current department group. It is only tested for
        ' being above zero before a group's balancing record is written.
        Dim CNT As Integer = 0
        ' Running total of MIHA_KIN for the current department group. It becomes the amount on
        ' both sides of that group's balancing record.
        Dim sBukaDaimonKin As Decimal = 0
        ' GrpKey carries the voucher number, voucher date and department that every record of a
        ' group shares. SetMiharaiSiwake_Sha_4_Gokei reads it when it fills the balancing record.
        Dim GrpKey As New typGrpKey
        Dim execResult As Com01Def.Com01Err

        Try

            ' The return value is preset to -255, so an exception or an early exit returns -255
            ' unless a later line overwrites it.
            ReadWkData_Sha_4_Gokei = -255
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("   '-- 大臣仕訳を作成

            strSQL = strSQL & "SELECT "

            ' The real department column is selected only when department-level journals are on.
            ' Otherwise a four-space constant is selected, which trims to an empty string in the
            ' loop, so all rows fall into a single group and share one voucher number.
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
            ' TEG_NO and TEG_YMD are not in the GROUP BY, so MAX picks one bill number and one
            ' bill date per group.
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
            ' For a red transfer (赤転) all four sums are negated inside the SQL, so every record
            ' and group total built below carries the opposite sign without other code changes.
            ' For example, SUM(KIN) of 5000 becomes -5000.
            If PI_IsAkaTenki Then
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
            ' Single quotes in the company code are doubled before it is embedded in the SQL.
            ' Because this is an inner join on DENKU_CD, company and TENKI_KBN 4, work rows with
            ' no matching master row are left out.
            strSQL = strSQL & "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   DSM.TENKI_KBN = " & 4 & ") "
            strSQL = strSQL & "WHERE "

            ' A red transfer reads only rows whose DATA_KBN is non-zero. A normal run reads only
            ' rows where it is zero, so the two modes never read the same rows.
            If PI_IsAkaTenki = True Then
                '-- 赤転時
                strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                '-- 通常時
                strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
            End If

            strSQL = strSQL & "GROUP BY "

            ' The department column appears in GROUP BY only when it was selected from SW. In the
            ' other mode the select list holds a constant, which needs no grouping.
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
            ' A group is dropped when KIN, ZEIOFF and ZEI all net to zero. MIHA_KIN is not tested,
            ' so a group whose only non-zero sum is MIHA_KIN is dropped and never reaches the
            ' department total.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            strSQL = strSQL & "ORDER BY "

            ' Sorting by department first keeps each department's rows together, which the control
            ' break in the loop depends on. A department that reappeared later in the order would
            ' get a second voucher number.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.KARI_KMK, WK.DENKU_CD "
            End If

            dsList = New DataSet

            ' When the call returns Com01Err.Inv, the function returns 15 with an empty message.
            ' Any other non-zero result keeps -255 and sets a read-failure message.
            execResult = FK01.gcnnMain.ExecuteAdapter(strSQL, dsList, "")
            If execResult <> 0 Then
                If execResult = Com01Def.Com01Err.Inv Then
                    ReadWkData_Sha_4_Gokei = 15
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(支払)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ' The sentinel makes the first row compare unequal, so that row opens the first group.
            GrpKey.BUKA_DAIJIN_BMN = "*---Dummy---*"

            For i = 0 To dsList.Tables(0).Rows.Count - 1

                Dim wkRow As DataRow = dsList.Tables(0).Rows(i)

                ' Control break: a change in the trimmed department code closes the previous group
                ' and starts a new voucher.
                If CStr(wkRow.Item("M28_DAIJIN_BMN")).Trim <> GrpKey.BUKA_DAIJIN_BMN Then

                    ' The balancing record is written only when the closing group had rows and its
                    ' MIHA_KIN total is not zero. For example, rows with MIHA_KIN 3000 and -3000
                    ' total 0, so no record is added.
                    If CNT > 0 AndAlso sBukaDaimonKin <> 0 Then
                        '-- 部門計が0円でない場合

                        MAX_CNT = MAX_CNT + 1
                        ReDim Preserve g_ShaSiwake(MAX_CNT)
                        CNT = CNT + 1
                        ' This must run before GrpKey is overwritten below, so the balancing
                        ' record takes the closing group's voucher number and date. It writes the
                        ' given debit and credit accounts, empty sub-accounts, no department and
                        ' no tax, the group total on both sides, and a summary made from the date
                        ' range.
                        SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(MAX_CNT), GrpKey, PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "", sBukaDaimonKin)

                    End If

                    GrpKey.DATA_NO = 0
                    ' Each department group takes the next number from the module-level counter.
                    ' For example, a counter at 10 and three departments give vouchers 11, 12 and
                    ' 13, and each group's balancing record shares its group's number. Next the
                    ' voucher date is chosen: VoucherDateTo when g_nSyutuKjn is 0, otherwise
                    ' VoucherDateFrom converted by Com06_99toDD.
                    _journalSlipNo = _journalSlipNo + 1
                    GrpKey.VoucherNo = _journalSlipNo

                    '-- 伝票日付のセット
                    If g_nSyutuKjn = 0 Then
                        '-- 末日出力がONなら締日を渡す
                        GrpKey.VoucherDate = VoucherDateTo.Trim
                    Else
                        '-- 末日出力がONでないなら開始日から締日を求める
                        GrpKey.VoucherDate = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If

                    ' The customer fields are cleared because this query does not group by
                    ' customer.
                    GrpKey.TORISK_CD = ""
                    GrpKey.TORISK_DAIJIN_HJO = ""
                    GrpKey.BUKA_DAIJIN_BMN = CStr(wkRow.Item("M28_DAIJIN_BMN")).Trim

                    ' The count and total are reset only after the previous group has been flushed
                    ' above.
                    CNT = 0
                    sBukaDaimonKin = 0

                End If

                Dim it_GyakuSiwakeFlg As Boolean
                ' A KNG_FUGO of -1 marks the row for reversal. The flag is acted on only after all
                ' fields are filled.
                If CInt(wkRow.Item("KNG_FUGO")) = -1 Then
                    it_GyakuSiwakeFlg = True
                Else
                    it_GyakuSiwakeFlg = False
                End If

                ' Each result row produces exactly one record, appended at the new upper bound.
                MAX_CNT = MAX_CNT + 1
                ReDim Preserve g_ShaSiwake(MAX_CNT)
                CNT = CNT + 1

                ' The group total adds MIHA_KIN, while the record's own amounts below use KIN.
                sBukaDaimonKin = sBukaDaimonKin + CDec(wkRow.Item("MIHA_KIN"))

                With g_ShaSiwake(MAX_CNT)

                    .DATA_NO = GrpKey.DATA_NO
                    .DENPYO_YMD = GrpKey.VoucherDate
                    .DENPYO_NO = GrpKey.VoucherNo

                    .KARI_KMK = CStr(wkRow.Item("KARI_KMK"))

                    ' When the master's sub-account flag is 1, the work row's sub-account is
                    ' right-aligned in four characters, so "12" becomes "  12". Any other flag
                    ' value gives four spaces.
                    If CInt(wkRow.Item("C84_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = CStr(wkRow.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                    Else
                        .KARI_HJO = Space(4)
                    End If

                    ' The tax account and tax sub-account copy the main debit fields. GyakuSiwake
                    ' swaps only these tax copies between the two sides.
                    .KARI_ZEI_KMK = CStr(wkRow.Item("KARI_KMK"))
                    .KARI_ZEI_HJO = .KARI_HJO

                    ' With department journals on, flag 1 takes the group's department
                    ' right-aligned to four characters, and any other value takes the master's
                    ' fixed department. With department journals off, the department is four
                    ' spaces.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(wkRow.Item("C84_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = GrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CStr(wkRow.Item("C84_KARI_BMN"))
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If

                    .KARI_ZEIKBN = C_ZEIKBN_BLANK
                    ' The debit side carries KIN with no tax and the Exclude flag.
                    .KARI_GAK = CDec(wkRow.Item("KIN"))
                    .KARI_ZEI = 0
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude

                    .KASI_KMK = CStr(wkRow.Item("KASI_KMK"))

                    If CInt(wkRow.Item("C84_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(wkRow.Item("M24_DAIJIN_HJO")).Trim.PadLeft(4)
                    Else
                        .KASI_HJO = Space(4)
                    End If

                    .KASI_ZEI_KMK = CStr(wkRow.Item("KASI_KMK"))
                    .KASI_ZEI_HJO = .KASI_HJO

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(wkRow.Item("C84_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = GrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CStr(wkRow.Item("C84_KASI_BMN"))
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_ZEIKBN = C_ZEIKBN_BLANK

                    ' The credit side carries the same KIN as the debit side, so the record
                    ' balances.
                    .KASI_GAK = CDec(wkRow.Item("KIN"))

                    ' Only these five slip codes put ZEI on the credit side with the Komi flag.
                    ' Every other code leaves the credit tax at 0 with Exclude.
                    Select Case CStr(wkRow.Item("DENKU_CD")).Trim
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = CDec(wkRow.Item("ZEI"))
                            .KASI_ZEI_FL = JournalTaxFlag.Komi
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEI_FL = JournalTaxFlag.Exclude
                    End Select

                    ' The master's description is used first. The fallback below applies only when
                    ' it trims to empty.
                    .Summary = CStr(wkRow.Item("C84_TEKIYOU")).Trim


                    If .Summary = "" Then
                        '-- マスタの摘要が空の場合
                        If g_nSyutuKjn = 0 Then
                            ' This fallback is the last four characters of VoucherDateFrom and of
                            ' VoucherDateTo joined by ～, then a space and the slip name. The other
                            ' branch uses only the converted start date, which matches how the
                            ' voucher date was chosen.
                            .Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CStr(wkRow.Item("DENKU_RM")).Trim
                        Else
                            .Summary = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(wkRow.Item("DENKU_RM")).Trim
                        End If

                    End If

                    .FUSEN = CInt(wkRow.Item("C84_FUSEN"))
                    .DENSI_BUNSYO = CStr(wkRow.Item("C84_DENSI_BUNSYO")).Trim

                    '
                    '手形番号 
                    Select Case CStr(wkRow.Item("DENKU_CD")).Trim
                        ' Only slip codes 314 and 384 carry bill data: the grouped bill number and
                        ' date, the bank name from M24_BANK_KM, and a bill type of PromissoryNote.
                        ' The customer name stays empty.
                        Case "314", "384"
                            .BillNo = CStr(wkRow.Item("TEG_NO")).Trim
                            .TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                            .BillDate = CStr(wkRow.Item("TEG_YMD")).Trim
                            .TORISK_NM = ""
                            .BANK_NM = CStr(wkRow.Item("M24_BANK_KM")).Trim
                        Case Else
                            .BillNo = ""
                            .TEG_SYUBETU = genmDjnTegSyubetu.None
                            .BillDate = ""
                            .TORISK_NM = ""
                            .BANK_NM = ""
                    End Select

                    '-- 逆仕訳フラグ
                    .GyakuSiwakeFlg = it_GyakuSiwakeFlg

                    '-- 逆仕訳
                    If g_ShaSiwake(MAX_CNT).GyakuSiwakeFlg = True Then
                        ' Reversal runs last so that it swaps the fully filled debit and credit
                        ' fields.
                        GyakuSiwake(g_ShaSiwake(MAX_CNT))
                    End If

                End With

                'プログレスバー更新
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / dsList.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' The progress value is the step base plus the share of rows done. For example,
                ' with 200 rows at i = 49 it is PbrVal + 25. DoEvents lets the form repaint and
                ' register a cancel click before the check below.
                Application.DoEvents()
                ' On cancel the function returns -100. Records already appended stay in
                ' g_ShaSiwake, and the Finally block still runs.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sha_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' The loop writes a group's balancing record only when the next group starts, so the
            ' last group is flushed here under the same non-zero rule.
            If CNT > 0 AndAlso sBukaDaimonKin <> 0 Then
                '-- 部門計が0円でない場合

                MAX_CNT = MAX_CNT + 1
                ReDim Preserve g_ShaSiwake(MAX_CNT)
                CNT = CNT + 1
                SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(MAX_CNT), GrpKey, PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "", sBukaDaimonKin)

            End If

            ReadWkData_Sha_4_Gokei = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and the method. The return value stays at its preset -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf +
                        sf.GetMethod().Name
        Finally
            ' Any failure while disposing the DataSet is swallowed, so the progress update below
            ' still runs.
            Try
                If dsList IsNot Nothing Then
                    dsList.Dispose()
                    dsList = Nothing
                End If
            Catch ex As Exception
            End Try
            ' This runs on every exit path, including success, cancel, error and the early exit
            ' after a failed query. It moves the step's base forward by its full 100 so later
            ' steps start from the right point.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function

    '-------------------------------------------- 
    '   支払仮払金・買掛金の設定（大臣科目・部門別）
    '
    '   P_ShaSiwake  : 対象の車系仕訳レコード
    '   PI_GrpKey    : グループキー
    '   PI_MiharaiKariKmk: 支払仮払金・買掛金の借方科目コード
    '   PI_MiharaiKariHjo: 支払仮払金・買掛金の借方補助科目コード
    '   PI_MiharaiKasiKmk: 支払仮払金・買掛金の貸方科目コード
    '   PI_MiharaiKasiHjo: 支払仮払金・買掛金の貸方補助科目コード
    '   PI_MihaKin   : 支払仮払金・買掛金
    '
    '戻り値：なし

    Private Sub SetMiharaiSiwake_Sha_4_Gokei(ByRef P_ShaSiwake As gtypSiwakeRec,
                                             ByRef PI_GrpKey As typGrpKey,
                                             ByVal PI_MiharaiKariKmk As String,
                                             ByVal PI_MiharaiKariHjo As String,
                                             ByVal PI_MiharaiKasiKmk As String,
                                             ByVal PI_MiharaiKasiHjo As String,
                                             ByVal PI_MihaKin As Decimal)

        '-- データNo
        P_ShaSiwake.DATA_NO = PI_GrpKey.DATA_NO

        '-- 日付      
        P_ShaSiwake.DENPYO_YMD = PI_GrpKey.VoucherDate

        '-- 伝票番号  
        P_ShaSiwake.DENPYO_NO = PI_GrpKey.VoucherNo

        '-- 借方科目  
        P_ShaSiwake.KARI_KMK = PI_MiharaiKariKmk

        '-- 借方補助科目
        P_ShaSiwake.KARI_HJO = PI_MiharaiKariHjo

        '-- 借(科目)消費税目（常に借方科目と同じ）
        P_ShaSiwake.KARI_ZEI_KMK = P_ShaSiwake.KARI_KMK

        '-- 借(科目)消費税目（常に借方科目と同じ）
        P_ShaSiwake.KARI_ZEI_HJO = P_ShaSiwake.KARI_HJO

        '-- 借方部門  
        P_ShaSiwake.KARI_BMN = Space(4)

        '-- 借方税区分  
        P_ShaSiwake.KARI_ZEIKBN = C_ZEIKBN_BLANK

        '-- 借方金額  
        P_ShaSiwake.KARI_GAK = PI_MihaKin

        '-- 借方消費税額
        P_ShaSiwake.KARI_ZEI = 0

        '-- 借(仮払金)消費税分離フラグ
        P_ShaSiwake.KARI_ZEI_FL = JournalTaxFlag.Exclude

        '-- 貸方科目  
        P_ShaSiwake.KASI_KMK = PI_MiharaiKasiKmk

        '-- 貸方補助科目  
        P_ShaSiwake.KASI_HJO = PI_MiharaiKasiHjo

        '-- 貸(科目)消費税目（常に貸方科目と同じ）
        P_ShaSiwake.KASI_ZEI_KMK = P_ShaSiwake.KASI_KMK

        '-- 貸(科目)消費税目（常に貸方科目と同じ）
        P_ShaSiwake.KASI_ZEI_HJO = P_ShaSiwake.KASI_HJO

        '-- 貸方部門  
        P_ShaSiwake.KASI_BMN = Space(4)  '部門なし

        '-- 貸方税区分  
        P_ShaSiwake.KASI_ZEIKBN = C_ZEIKBN_BLANK

        '-- 貸方金額  
        P_ShaSiwake.KASI_GAK = PI_MihaKin

        '-- 貸方消費税額
        P_ShaSiwake.KASI_ZEI = 0

        '-- 貸(仮払金)消費税分離フラグ
        P_ShaSiwake.KASI_ZEI_FL = JournalTaxFlag.Exclude

        '-- 摘要
        P_ShaSiwake.Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4)

        '-- 附箋  
        P_ShaSiwake.FUSEN = 0

        '-- 電子帳簿仕訳事由
        P_ShaSiwake.DENSI_BUNSYO = ""


        '-- 手形番号
        P_ShaSiwake.BillNo = ""

        '-- 手形種別
        P_ShaSiwake.TEG_SYUBETU = genmDjnTegSyubetu.None

        '-- 手形期日
        P_ShaSiwake.BillDate = ""

        '-- 取引先(手形)
        P_ShaSiwake.TORISK_NM = ""

        '-- 銀行
        P_ShaSiwake.BANK_NM = ""

    End Sub
    '-------------------------------------------- 
    '   貸方消費税分離フラグ
    '
    '   PI_TenkiKbn : 電移区分(0:個別作成,1:伝票グループ,2:取引先グループ)
    '   PI_TaxProcFl: 税処理区分
    '   PI_ZeidenFl : 明細ー伝票消費税区分
    '   PI_IsGyakuSiwake  : 逆仕訳なら True)
    '
    '戻り値：JournalTaxFlag - 分離
    Private Function GetKasiZeiFl(ByVal PI_TenkiKbn As genmTenkiKbn, _
                                    ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                    ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                    ByVal PI_IsGyakuSiwake As Boolean) As JournalTaxFlag

        ' None is only a starting value. Every branch below assigns a flag.
        GetKasiZeiFl = JournalTaxFlag.None

        Select Case PI_TenkiKbn
            ' Only voucher-group and customer-group transfers look at the tax mode. Any other
            ' transfer kind falls to Case Else, which always returns Komi.
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    '-- 外税時は明細ー伝票消費税区分に従う
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        ' Both calculation modes give the same result: Komi when the tax is on its
                        ' own line (ZeiLine), otherwise Exclude. In every branch of this function
                        ' the reversal flag leaves the result unchanged.
                        If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            '-- 行別計算時
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                GetKasiZeiFl = JournalTaxFlag.Komi
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    '--  逆仕訳時
                                    GetKasiZeiFl = JournalTaxFlag.Exclude
                                Else
                                    '-- 通常時
                                    GetKasiZeiFl = JournalTaxFlag.Exclude
                                End If
                            End If

                        Else
                            '-- 伝票別計算時

                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                GetKasiZeiFl = JournalTaxFlag.Komi
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    '--  逆仕訳時
                                    GetKasiZeiFl = JournalTaxFlag.Exclude
                                Else
                                    '-- 通常時
                                    GetKasiZeiFl = JournalTaxFlag.Exclude
                                End If
                            End If
                        End If


                        '-- 外伝税時は消費税分離
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                        ' For DenSoto and DenMeisaiSoto the credit side is always Exclude.
                        ' GetKariZeiFl instead returns Komi here when the setting is ZeiLine.
                        If PI_IsGyakuSiwake = True Then
                            '--  逆仕訳時
                            GetKasiZeiFl = JournalTaxFlag.Exclude
                        Else
                            '-- 通常時
                            GetKasiZeiFl = JournalTaxFlag.Exclude

                        End If


                        '-- 内税時は消費税込
                    Case FKDef.genmTaxProcFl.DenUti
                        ' Tax-inclusive handling always returns Komi.
                        If PI_IsGyakuSiwake = True Then
                            '--  逆仕訳時
                            GetKasiZeiFl = JournalTaxFlag.Komi

                            '最終出力については 消費税ソート（支払手形の為）のみを行う
                        Else
                            '-- 通常時
                            GetKasiZeiFl = JournalTaxFlag.Komi

                        End If

                    ' Any other tax mode returns Exclude.
                    Case Else
                        If PI_IsGyakuSiwake = True Then
                            '--  逆仕訳時
                            GetKasiZeiFl = JournalTaxFlag.Exclude
                        Else
                            '-- 通常時
                            GetKasiZeiFl = JournalTaxFlag.Exclude
                        End If
                End Select

                '-- 個別作成時は必ず消費税込
            Case Else
                ' Both branches return Komi, so individually created transfers are always
                ' tax-inclusive on the credit side.
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    GetKasiZeiFl = JournalTaxFlag.Komi
                Else
                    If PI_IsGyakuSiwake = True Then
                        '--  逆仕訳時
                        GetKasiZeiFl = JournalTaxFlag.Komi
                    Else
                        '-- 通常時
                        GetKasiZeiFl = JournalTaxFlag.Komi
                    End If
                End If
        End Select

    End Function

    '-------------------------------------------- 
    '   借方消費税分離フラグ
    '
    '   PI_TenkiKbn : 電移区分(0:個別作成,1:伝票グループ,2:取引先グループ)
    '   PI_TaxProcFl: 税処理区分
    '   PI_ZeidenFl : 明細ー伝票消費税区分
    '   PI_IsGyakuSiwake  : 逆仕訳なら True
    '
    '戻り値：JournalTaxFlag - 分離 
    Private Function GetKariZeiFl(ByVal PI_TenkiKbn As genmTenkiKbn, _
                                    ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                    ByVal PI_ZeidenFl As FKDef.genmZeidenFl, _
                                    ByVal PI_IsGyakuSiwake As Boolean) As JournalTaxFlag

        ' This mirrors GetKasiZeiFl. The only difference in result is in the DenSoto/DenMeisaiSoto
        ' case.
        GetKariZeiFl = JournalTaxFlag.None

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    '-- 外税時は明細ー伝票消費税区分に従う
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        ' As on the credit side, the two calculation modes return the same flags.
                        If FK01.gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            '-- 行別計算時
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                '-- 一般伝票の場合：込み
                                '-- 逆仕訳を行わない　：込み
                                '-- 逆仕訳を行う　　　：込み
                                GetKariZeiFl = JournalTaxFlag.Komi
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    '--  逆仕訳時
                                    GetKariZeiFl = JournalTaxFlag.Exclude
                                Else
                                    '-- 通常時
                                    GetKariZeiFl = JournalTaxFlag.Exclude
                                End If
                            End If

                        Else
                            '-- 伝票別計算時
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                GetKariZeiFl = JournalTaxFlag.Komi
                            Else
                                If PI_IsGyakuSiwake = True Then
                                    '--  逆仕訳時
                                    GetKariZeiFl = JournalTaxFlag.Exclude
                                Else
                                    '-- 通常時
                                    GetKariZeiFl = JournalTaxFlag.Exclude
                                End If
                            End If
                        End If

                        '-- 外伝税時は消費税分離
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                        ' Unlike the credit side, the debit side returns Komi here when the tax is
                        ' on its own line.
                        If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                            GetKariZeiFl = JournalTaxFlag.Komi
                        Else
                            If PI_IsGyakuSiwake = True Then
                                '--  逆仕訳時
                                GetKariZeiFl = JournalTaxFlag.Exclude
                            Else
                                '-- 通常時
                                GetKariZeiFl = JournalTaxFlag.Exclude
                            End If
                        End If

                        '-- 内税時は消費税込
                    Case FKDef.genmTaxProcFl.DenUti
                        If PI_IsGyakuSiwake = True Then
                            '--  逆仕訳時
                            '最終出力については 消費税ソート（支払手形の為）のみを行う
                            GetKariZeiFl = JournalTaxFlag.Komi
                        Else
                            '-- 通常時
                            GetKariZeiFl = JournalTaxFlag.Komi
                        End If
                    Case Else
                        If PI_IsGyakuSiwake = True Then
                            '--  逆仕訳時
                            GetKariZeiFl = JournalTaxFlag.Exclude
                        Else
                            '-- 通常時
                            GetKariZeiFl = JournalTaxFlag.Exclude
                        End If
                End Select
                '-- 個別作成時は必ず消費税込
            Case Else
                ' Individually created transfers are always Komi whatever the other arguments are.
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    GetKariZeiFl = JournalTaxFlag.Komi
                Else
                    If PI_IsGyakuSiwake = True Then
                        '--  逆仕訳時
                        GetKariZeiFl = JournalTaxFlag.Komi
                    Else
                        '-- 通常時
                        GetKariZeiFl = JournalTaxFlag.Komi
                    End If
                End If
        End Select

    End Function

    '-------------------------------------------- 
    '   支払月度額（車系）の逆仕訳
    '
    '   P_SiwakeRec  : 対象の車仕訳一時レコード
    '
    '戻り値：なし
    Private Sub GyakuSiwake(ByRef P_SiwakeRec As gtypSiwakeRec)

        Dim tmpKMK As String
        Dim tmpHJO As String
        Dim tmpGAK As Decimal
        Dim tmpZEI As Decimal
        Dim tmpZEI_FL As JournalTaxFlag

        ' The signs are negated first and the two sides swapped afterwards. For example, debit
        ' 1000/tax 0 and credit 1000/tax 100 with Komi on the credit side become debit -1000/tax
        ' -100 with Komi, and credit -1000/tax 0 with Exclude.
        P_SiwakeRec.KARI_GAK *= -1
        P_SiwakeRec.KASI_GAK *= -1
        P_SiwakeRec.KARI_ZEI *= -1
        P_SiwakeRec.KASI_ZEI *= -1

        '-- 借方金額の編集
        tmpGAK = P_SiwakeRec.KARI_GAK
        ' Only amounts, taxes, tax flags, tax accounts and tax sub-accounts are swapped. KARI_KMK,
        ' KASI_KMK and the main sub-account and department fields stay on their original sides.
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KASI_GAK
        P_SiwakeRec.KASI_GAK = tmpGAK

        '-- 借方税額の編集
        tmpZEI = P_SiwakeRec.KARI_ZEI
        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KASI_ZEI
        P_SiwakeRec.KASI_ZEI = tmpZEI

        '-- 借方税分離フラグの編集
        tmpZEI_FL = P_SiwakeRec.KARI_ZEI_FL
        P_SiwakeRec.KARI_ZEI_FL = P_SiwakeRec.KASI_ZEI_FL
        P_SiwakeRec.KASI_ZEI_FL = tmpZEI_FL

        '-- 借方税科目の編集
        tmpKMK = P_SiwakeRec.KARI_ZEI_KMK
        P_SiwakeRec.KARI_ZEI_KMK = P_SiwakeRec.KASI_ZEI_KMK
        P_SiwakeRec.KASI_ZEI_KMK = tmpKMK

        '-- 借方税補助科目の編集
        tmpHJO = P_SiwakeRec.KARI_ZEI_HJO
        P_SiwakeRec.KARI_ZEI_HJO = P_SiwakeRec.KASI_ZEI_HJO
        P_SiwakeRec.KASI_ZEI_HJO = tmpHJO

    End Sub

End Module
