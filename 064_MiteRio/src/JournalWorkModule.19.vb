' Reads the purchase journal work table and sums its amounts for each combination of department,
' slip category, debit and credit accounts and tax settings. It appends one journal line per
' resulting group to the shared g_SirSiwake array. Red reversal runs read the non-real data rows
' and negate every sum, while normal runs read only real rows. Voucher numbers come from the
' shared _journalSlipNo counter, which advances once per department group and keeps its value
' across calls. Progress is shown through the processing form, which also supplies the cancel
' request checked after each row.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text.RegularExpressions
Imports VB = Microsoft.VisualBasic

Partial Module JournalWorkModule
    '------------------------------------------------------------------------------------
    '   定数宣言
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    '   変数宣言
    '------------------------------------------------------------------------------------
    '振替伝票番号

    '大臣仕訳ワーク

    '抽出条件

    '------------------------------------------------------------------------------------
    '   大臣仕訳ワーク(仕入)の読み込み(合計)
    '------------------------------------------------------------------------------------
    '   振替伝票1行単位でまとめて集計し、相手勘定科目、相手補助科目、消費税区分毎にまとめる。
    Private Function ReadWkData_Sir_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' The return codes are -255 when the read fails or an exception is caught, 15 when the
        ' adapter reports Inv, -100 when the user cancels and 0 on success. PO_ErrMsg carries the
        ' text for the failure and cancel cases.
        ReadWkData_Sir_4_Gokei = -255   '戻り値初期化(未処理)

        Dim nRtn As Com01Def.Com01Err
        Dim sSQL As String
        Dim dsWk As DataSet = Nothing
        Dim nRecCnt As Integer
        Dim nRow As Integer
        Dim udtGrpKey As typGrpKey

        Try
            '変数初期化
            PO_ErrMsg = ""

            '大臣仕訳ワーク(仕入)読込
            sSQL = ""
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("
            sSQL = sSQL & "SELECT "
            ' When journals do not use departments, a four-space placeholder keeps the column name
            ' so the loop can read it either way. It is then left out of GROUP BY because it is
            ' constant.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_DAIJIN_BMN, "
            Else
                sSQL = sSQL & " SPACE(4) AS M28_DAIJIN_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.ZEIDEN_FL, "
            sSQL = sSQL & " SW.GENKAKE_FL, "
            sSQL = sSQL & " SW.SUR_FUGO, "
            sSQL = sSQL & " SW.TANKA_FUGO, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.DAIJIN_ZEIKBN, "
            sSQL = sSQL & " SW.M52_KARI_KMK, "
            sSQL = sSQL & " SW.M52_KARI_HJO_FL, "
            sSQL = sSQL & " SW.M52_KARI_HJO, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KARI_ZEI_KMK, "
            sSQL = sSQL & " SW.KARI_ZEI_HJO_FL, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " SW.KASI_ZEI_KMK, "
            sSQL = sSQL & " SW.KASI_ZEI_HJO_FL, "
            sSQL = sSQL & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            sSQL = sSQL & " DSM.KARI_BMN AS C84_KARI_BMN, "
            sSQL = sSQL & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            sSQL = sSQL & " DSM.KARI_HJO AS C84_KARI_HJO, "
            sSQL = sSQL & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            sSQL = sSQL & " DSM.KASI_BMN AS C84_KASI_BMN, "
            sSQL = sSQL & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            sSQL = sSQL & " DSM.KASI_HJO AS C84_KASI_HJO, "
            sSQL = sSQL & " DSM.TEKIYOU AS C84_TEKIYOU, "
            sSQL = sSQL & " DSM.FUSEN AS C84_FUSEN, "
            sSQL = sSQL & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            ' For red reversal each sum is multiplied by -1, so a group totalling 1000 is written
            ' as -1000 before any line-level reversal is applied.
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SUM(SW.KIN) * -1 AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSQL = sSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSQL = sSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSQL = sSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSQL = sSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSQL = sSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sSQL = sSQL & " SUM(SW.KIN) AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) AS ZEI, "
                sSQL = sSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sSQL = sSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sSQL = sSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sSQL = sSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sSQL = sSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " WF24_SIWAKE_SIR AS SW "
            sSQL = sSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            sSQL = sSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' The company code is concatenated straight into the text, so only C84 settings rows
            ' for the current company and the total transfer kind join each slip category.
            sSQL = sSQL & "   DSM.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            sSQL = sSQL & "   DSM.TENKI_KBN = " & genmTenkiKbn.Total & ") "
            sSQL = sSQL & "WHERE "
            ' Only rows already marked as posted are read. Tax lines of slip-level or detail-level
            ' external tax that carry zero tax are dropped before summing.
            sSQL = sSQL & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            sSQL = sSQL & " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND " &
                " " & " SW.ZEI = 0 AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            ' Red reversal takes every row whose DATA_KBN is not Real and the normal run takes
            ' only Real rows, so the two modes read disjoint sets.
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            ' The grouping keys must match the non-aggregated select list exactly or the database
            ' rejects the query. Any column added above needs the same column here.
            sSQL = sSQL & "GROUP BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_DAIJIN_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.ZEIDEN_FL, "
            sSQL = sSQL & " SW.GENKAKE_FL, "
            sSQL = sSQL & " SW.SUR_FUGO, "
            sSQL = sSQL & " SW.TANKA_FUGO, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.DAIJIN_ZEIKBN, "
            sSQL = sSQL & " SW.M52_KARI_KMK, "
            sSQL = sSQL & " SW.M52_KARI_HJO_FL, "
            sSQL = sSQL & " SW.M52_KARI_HJO, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KARI_ZEI_KMK, "
            sSQL = sSQL & " SW.KARI_ZEI_HJO_FL, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " SW.KASI_ZEI_KMK, "
            sSQL = sSQL & " SW.KASI_ZEI_HJO_FL, "
            sSQL = sSQL & " DSM.KARI_BMN_FL, "
            sSQL = sSQL & " DSM.KARI_BMN, "
            sSQL = sSQL & " DSM.KARI_HJO_FL, "
            sSQL = sSQL & " DSM.KARI_HJO, "
            sSQL = sSQL & " DSM.KASI_BMN_FL, "
            sSQL = sSQL & " DSM.KASI_BMN, "
            sSQL = sSQL & " DSM.KASI_HJO_FL, "
            sSQL = sSQL & " DSM.KASI_HJO, "
            sSQL = sSQL & " DSM.TEKIYOU, "
            sSQL = sSQL & " DSM.FUSEN, "
            sSQL = sSQL & " DSM.DENSI_BUNSYO "
            sSQL = sSQL & ") AS WK "
            sSQL = sSQL & "WHERE "
            ' Groups whose debit amount, debit tax, credit amount and credit tax are all zero
            ' after summing are discarded. Lines that cancel out, such as +500 and -500, therefore
            ' produce no journal entry.
            sSQL = sSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            sSQL = sSQL & "ORDER BY "
            ' Sorting by department first keeps each department's rows together. The break check
            ' in the loop relies on this order to give one voucher number per department.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSQL = sSQL & " WK.M28_DAIJIN_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.KASI_KMK, WK.DENKU_CD "
            End If
            dsWk = New DataSet
            nRtn = FK01.gcnnMain.ExecuteAdapter(sSQL, dsWk, "")
            ' An Inv result returns 15 without a message. Any other failure keeps -255 and sets
            ' the read error message.
            If nRtn <> Com01Def.Com01Err.Ok Then
                If nRtn = Com01Def.Com01Err.Inv Then
                    ReadWkData_Sir_4_Gokei = 15
                    Exit Function
                End If
                PO_ErrMsg = "大臣仕訳ワーク(仕入)の読み込みに失敗しました。"
                Exit Function
            End If

            ' The array grows by the row count while keeping existing entries. New lines are
            ' written from the old upper bound plus one, so lines from earlier reads stay in
            ' front.
            nRecCnt = g_SirSiwake.GetUpperBound(0)
            ReDim Preserve g_SirSiwake(nRecCnt + dsWk.Tables(0).Rows.Count)

            ' The dummy key can never equal a trimmed department code, so the first row always
            ' starts a new group. Without departments every code trims to empty, so exactly one
            ' group and one voucher number result.
            udtGrpKey.BUKA_DAIJIN_BMN = "*---Dummy---*"
            nRow = 0
            For i As Integer = 0 To dsWk.Tables(0).Rows.Count - 1
                Dim row As DataRow = dsWk.Tables(0).Rows(i)

                '部課ブレイク判定
                If CStr(row("M28_DAIJIN_BMN")).Trim <> udtGrpKey.BUKA_DAIJIN_BMN Then
                    ' Each group restarts the data number, takes the next slip number and resets
                    ' the customer and tax-processing keys. The date is the period end for
                    ' voucher-based output, or the converted start date otherwise.
                    udtGrpKey.DATA_NO = 0
                    _journalSlipNo += 1
                    udtGrpKey.VoucherNo = _journalSlipNo
                    If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                        udtGrpKey.VoucherDate = VoucherDateTo.Trim
                    Else
                        udtGrpKey.VoucherDate = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If
                    udtGrpKey.TORISK_CD = ""
                    udtGrpKey.TAX_PROC_FL = -1
                    udtGrpKey.TORISK_DAIJIN_HJO = ""
                    udtGrpKey.BUKA_DAIJIN_BMN = CStr(row("M28_DAIJIN_BMN")).Trim
                    nRow = 0
                End If

                Dim GyakuSiwakeFlg As Boolean
                ' A line is reversed when the quantity and unit price signs differ (for example, 1
                ' times -1 gives -1), or when both are zero and only the amount sign is -1.
                If CInt(row("SUR_FUGO")) * CInt(row("TANKA_FUGO")) = -1 Then
                    GyakuSiwakeFlg = True
                ElseIf CInt(row("SUR_FUGO")) = 0 AndAlso
                       CInt(row("TANKA_FUGO")) = 0 AndAlso
                       CInt(row("KNG_FUGO")) = -1 Then
                    GyakuSiwakeFlg = True
                Else
                    GyakuSiwakeFlg = False
                End If

                nRecCnt = nRecCnt + 1
                nRow = nRow + 1

                With g_SirSiwake(nRecCnt)
                    .DATA_NO = udtGrpKey.DATA_NO
                    .DENPYO_YMD = udtGrpKey.VoucherDate
                    .DENPYO_NO = udtGrpKey.VoucherNo
                    ' Slip category 114 takes its debit account and optional sub-account from the
                    ' M52 columns and reuses them for the debit tax account. Other categories use
                    ' the work row's accounts with a four-space sub-account.
                    If CStr(row("DENKU_CD")).Trim = "114" Then
                        .KARI_KMK = CStr(row("M52_KARI_KMK")).Trim
                        If CInt(row("M52_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(row("M52_KARI_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                        .KARI_ZEI_KMK = .KARI_KMK
                        .KARI_ZEI_HJO = .KARI_HJO
                    Else
                        .KARI_KMK = CStr(row("KARI_KMK"))
                        .KARI_HJO = Space(4)
                        .KARI_ZEI_KMK = CStr(row("KARI_ZEI_KMK"))
                        If CInt(row("KARI_ZEI_HJO_FL")) = 1 Then
                            .KARI_ZEI_HJO = .KARI_HJO
                        Else
                            .KARI_ZEI_HJO = Space(4)
                        End If
                    End If

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' With departments on, a flag of 1 puts the group's department on the
                        ' debit side, padded left to four characters, so "12" becomes "  12".
                        ' Otherwise the fixed department from the C84 settings is used.
                        If CInt(row("C84_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = udtGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CStr(row("C84_KARI_BMN"))
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If

                    .KARI_ZEIKBN = CStr(row("DAIJIN_ZEIKBN"))
                    .KARI_GAK = CDec(row("KARI_GAK"))
                    .KARI_ZEI = CDec(row("KARI_ZEI"))

                    ' The debit tax flag depends on the transfer kind, the group's tax-processing
                    ' key (reset to -1 at each break), the line's tax-line flag and whether the
                    ' line is reversed.
                    .KARI_ZEI_FL = GetKariZeiFl(g_nSirTenkiKbn, udtGrpKey.TAX_PROC_FL,
                                                 CType(row("ZEIDEN_FL"), FKDef.genmZeidenFl), GyakuSiwakeFlg)

                    .KASI_KMK = CStr(row("KASI_KMK"))
                    .KASI_HJO = Space(4)
                    .KASI_ZEI_KMK = CStr(row("KASI_ZEI_KMK"))
                    If CInt(row("KASI_ZEI_HJO_FL")) = 1 Then
                        .KASI_ZEI_HJO = .KASI_HJO
                    Else
                        .KASI_ZEI_HJO = Space(4)
                    End If

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(row("C84_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = udtGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CStr(row("C84_KASI_BMN"))
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If

                    ' The credit side always gets a blank tax class and the Exclude tax flag,
                    ' whatever the row holds.
                    .KASI_ZEIKBN = C_ZEIKBN_BLANK
                    .KASI_GAK = CDec(row("KASI_GAK"))
                    .KASI_ZEI = CDec(row("KASI_ZEI"))
                    .KASI_ZEI_FL = JournalTaxFlag.Exclude

                    .Summary = CStr(row("C84_TEKIYOU")).Trim
                    ' Without a summary in C84, voucher-based output uses the last four characters
                    ' of the period start and end joined by a wave dash, followed by the slip
                    ' category name. Other output uses only the last four characters of the
                    ' converted start date before the name.
                    If .Summary = "" Then
                        '摘要がない場合は期間と伝票区分名を設定
                        If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                            .Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CStr(row("DENKU_RM")).Trim
                        Else
                            .Summary = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(row("DENKU_RM")).Trim
                        End If
                    End If

                    .FUSEN = CInt(row("C84_FUSEN"))
                    .DENSI_BUNSYO = CStr(row("C84_DENSI_BUNSYO")).Trim
                    .BillNo = ""
                    .TEG_SYUBETU = genmDjnTegSyubetu.None
                    .BillDate = ""
                    .TORISK_NM = ""
                    .BANK_NM = ""

                    .GyakuSiwakeFlg = GyakuSiwakeFlg
                    '金額を逆仕訳する
                    If g_SirSiwake(nRecCnt).GyakuSiwakeFlg = True Then
                        GyakuSiwake(g_SirSiwake(nRecCnt))
                    End If
                End With

                '進捗状況を表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / dsWk.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form process pending clicks, so a cancel request can be seen
                ' by the check that follows.
                Windows.Forms.Application.DoEvents()

                '処理が中止がクリックされたら処理を中止
                If PI_frmSyori.CancelClicked = True Then
                    ' Cancelling leaves the lines already appended to g_SirSiwake, the enlarged
                    ' array and the advanced slip number in place.
                    ReadWkData_Sir_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            '戻り値セット
            ReadWkData_Sir_4_Gokei = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function, so the message names this module and
            ' method. The return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            '解放
            Try
                If dsWk IsNot Nothing Then
                    dsWk.Dispose()
                    dsWk = Nothing
                End If
            Catch ex As Exception
            End Try

            ' PbrVal advances by the full 100 even after a failure or cancel, so the next step's
            ' progress starts from the end of this step's range.
            m_Step_ReadWk.PbrVal += 100
            '進捗状況を表示
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
