' Builds summarised receipt journal entries. One function aggregates the WF24_SIWAKE_NYK work rows
' with their C84_DAIJIN settings in SQL, then appends one entry per aggregated row to the shared
' g_NykSiwake array. Rows arrive sorted by department, and each change of department opens a new
' voucher by incrementing the shared _journalSlipNo counter, so numbering continues from any
' earlier read. Progress is reported through m_Step_ReadWk on the calling form, which can cancel
' between rows. The result is a status code, with any message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

#Region "定数"

#End Region

#Region "変数"

#End Region

#Region "帳票出力用 使用項目"

#End Region

#Region "起票済データ表示画面関連"

#Region "大臣仕訳ワークより読込 [入金]"
    ''' <summary>
    ''' Returns 0 when every row has been appended, 15 when ExecuteAdapter reports Inv (with no
    ''' message), -100 on cancel, and -255 for other query failures or exceptions. PI_IsAkaTenki
    ''' switches the read to the non-real data rows and negates their sums.
    ''' </summary>
    Private Function ReadWkData_Nyk_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        Const subname As String = "ReadWkData_Nyk_4_Gokei"

        ' Stays -255 unless a path below sets it, so a failed query or a caught exception reports
        ' this value.
        Dim procStatus As Integer = -255

        Dim userSQL As String
        Dim rsWkData As DataSet = Nothing
        Dim udt As Com01Def.Com01Err
        Dim recCnt As Integer
        Dim outCnt As Integer
        Dim sySprgVal As Integer
        ' Holds the current group's department, voucher number and date, which are copied into
        ' every entry until the department changes.
        Dim grpKey As typGrpKey = New typGrpKey
        Dim kngFugo As Boolean

        Try
            PO_ErrMsg = ""

            userSQL = ""
            userSQL = userSQL & "SELECT "
            userSQL = userSQL & " WK.* "
            userSQL = userSQL & "FROM "
            userSQL = userSQL & " ("

            userSQL = userSQL & "SELECT "
            ' Without department mode every row gets the same four-space department, which trims
            ' to an empty string, so the whole read forms one group and one voucher.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                userSQL = userSQL & " SW.M28_DAIJIN_BMN, "
            Else
                '無しの場合は、Space(4)を設定する
                userSQL = userSQL & " SPACE(4) AS M28_DAIJIN_BMN, "
            End If
            userSQL = userSQL & " SW.DENKU_CD, "
            userSQL = userSQL & " SW.DENKU_RM, "
            userSQL = userSQL & " SW.KNG_FUGO, "
            userSQL = userSQL & " SW.M24_DAIJIN_HJO, "
            userSQL = userSQL & " SW.M24_BANK_KM, "
            ' Bill number and date are not grouping columns, so each aggregated row carries the
            ' largest value found among its work rows.
            userSQL = userSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            userSQL = userSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "

            userSQL = userSQL & " SW.KARI_KMK, "
            userSQL = userSQL & " SW.KASI_KMK, "
            userSQL = userSQL & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            userSQL = userSQL & " DSM.KARI_BMN AS C84_KARI_BMN, "
            userSQL = userSQL & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            userSQL = userSQL & " DSM.KARI_HJO AS C84_KARI_HJO, "
            userSQL = userSQL & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            userSQL = userSQL & " DSM.KASI_BMN AS C84_KASI_BMN, "
            userSQL = userSQL & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            userSQL = userSQL & " DSM.KASI_HJO AS C84_KASI_HJO, "
            userSQL = userSQL & " DSM.TEKIYOU AS C84_TEKIYOU, "
            userSQL = userSQL & " DSM.FUSEN AS C84_FUSEN, "
            userSQL = userSQL & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            ' 赤黒伝票反転評価
            If PI_IsAkaTenki = True Then
                ' For red-transfer reads the three sums are negated, e.g. work rows of 1000 and
                ' 500 give KIN -1500.
                userSQL = userSQL & " SUM(SW.KIN) * -1 AS KIN, "
                userSQL = userSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                userSQL = userSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                userSQL = userSQL & " SUM(SW.KIN) AS KIN, "
                userSQL = userSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                userSQL = userSQL & " SUM(SW.ZEI) AS ZEI "
            End If
            userSQL = userSQL & "FROM "
            userSQL = userSQL & " WF24_SIWAKE_NYK AS SW "
            ' Because this is an inner join, work rows whose slip code has no C84_DAIJIN row for
            ' this company and the Total transfer class are left out.
            userSQL = userSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            userSQL = userSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the literal stays intact inside the
            ' SQL text.
            userSQL = userSQL & "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            userSQL = userSQL & "   DSM.TENKI_KBN = " & CType(genmTenkiKbn.Total, Integer).ToString & ") "
            userSQL = userSQL & "WHERE "
            ' A normal pass reads only real data and a red-transfer pass every other data class,
            ' so the two kinds of call never read the same rows.
            If PI_IsAkaTenki = True Then
                userSQL = userSQL & " SW.DATA_KBN <> " & CType(enmDataKbn.Real, Integer).ToString & " "
            Else
                userSQL = userSQL & " SW.DATA_KBN = " & CType(enmDataKbn.Real, Integer).ToString & " "
            End If

            ' Department is grouped only in department mode, matching the select list; the
            ' remaining columns mirror the non-aggregated select items.
            userSQL = userSQL & "GROUP BY "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                userSQL = userSQL & " SW.M28_DAIJIN_BMN, "
            End If
            userSQL = userSQL & " SW.DENKU_CD, "
            userSQL = userSQL & " SW.DENKU_RM, "
            userSQL = userSQL & " SW.KNG_FUGO, "
            userSQL = userSQL & " SW.M24_DAIJIN_HJO, "
            userSQL = userSQL & " SW.M24_BANK_KM, "

            userSQL = userSQL & " SW.KARI_KMK, "
            userSQL = userSQL & " SW.KASI_KMK, "
            userSQL = userSQL & " DSM.KARI_BMN_FL, "
            userSQL = userSQL & " DSM.KARI_BMN, "
            userSQL = userSQL & " DSM.KARI_HJO_FL, "
            userSQL = userSQL & " DSM.KARI_HJO, "
            userSQL = userSQL & " DSM.KASI_BMN_FL, "
            userSQL = userSQL & " DSM.KASI_BMN, "
            userSQL = userSQL & " DSM.KASI_HJO_FL, "
            userSQL = userSQL & " DSM.KASI_HJO, "
            userSQL = userSQL & " DSM.TEKIYOU, "
            userSQL = userSQL & " DSM.FUSEN, "
            userSQL = userSQL & " DSM.DENSI_BUNSYO "
            userSQL = userSQL & ") AS WK "
            userSQL = userSQL & "WHERE "
            ' Groups whose amount, tax-excluded amount and tax all sum to zero are dropped, so
            ' fully offsetting rows produce no entry.
            userSQL = userSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            userSQL = userSQL & "ORDER BY "

            ' Department comes first in the ordering so all rows of one department are adjacent;
            ' the key-break loop relies on this to give each department a single voucher.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                userSQL = userSQL & " WK.M28_DAIJIN_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                userSQL = userSQL & " WK.KASI_KMK, WK.DENKU_CD "
            End If

            rsWkData = New DataSet
            udt = gcnnMain.ExecuteAdapter(userSQL, rsWkData, "")

            ' Inv sets status 15 without a message; any other failure leaves -255 with a
            ' read-failure message.
            If udt <> Com01Def.Com01Err.Ok Then
                If udt = Com01Def.Com01Err.Inv Then
                    procStatus = 15
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(入金)の読み込みに失敗しました。"
                End If

                Exit Try
            End If

            ' 未集計仕訳情報格納領域の確保
            sySprgVal = g_NykSiwake.Length - 1
            ' Grows the array by the row count while keeping existing entries: with 3 existing
            ' entries and 5 rows, sySprgVal is 2, the new upper bound 7, and the new rows fill
            ' indices 3 to 7.
            ReDim Preserve g_NykSiwake(sySprgVal + rsWkData.Tables(0).Rows.Count)

            ' ダミーキーの設定
            grpKey.BUKA_DAIJIN_BMN = "*---Dummy---*"

            outCnt = 0

            ' grpKey starts with a dummy department text, so the first row starts a new group
            ' unless its trimmed department equals that text.
            For recCnt = 0 To rsWkData.Tables(0).Rows.Count - 1

                With rsWkData.Tables(0).Rows(recCnt)

                    ' キーの判定
                    If CType(.Item("M28_DAIJIN_BMN"), String).Trim <> grpKey.BUKA_DAIJIN_BMN Then

                        ' キーのブレイク
                        grpKey.DATA_NO = 0  ' 0:解除

                        ' Each department break takes the next number from the shared counter, so
                        ' voucher numbers continue across calls.
                        _journalSlipNo += 1

                        grpKey.VoucherNo = _journalSlipNo

                        ' Voucher output dates every voucher with the end of the extraction range;
                        ' otherwise the start date is passed through Com06_99toDD.
                        If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                            grpKey.VoucherDate = VoucherDateTo.Trim
                        Else
                            grpKey.VoucherDate = Com06_99toDD(VoucherDateFrom.Trim)
                        End If

                        grpKey.TORISK_CD = ""
                        grpKey.TORISK_DAIJIN_HJO = ""
                        grpKey.BUKA_DAIJIN_BMN = CType(.Item("M28_DAIJIN_BMN"), String).Trim

                        outCnt = 0

                    End If

                    ' 貸借符号
                    If CType(.Item("KNG_FUGO"), Integer) = CType(True, Integer) Then
                        kngFugo = True
                    Else
                        kngFugo = False
                    End If

                    ' Moves to the next slot reserved by the ReDim; one slot was added per row, so
                    ' it stays within the new upper bound.
                    sySprgVal += 1

                    outCnt += 1

                    With g_NykSiwake(sySprgVal)

                        ' 未集計キー情報の転送
                        .DATA_NO = grpKey.DATA_NO           ' データ№
                        .DENPYO_YMD = grpKey.VoucherDate    ' 伝票日付
                        .DENPYO_NO = grpKey.VoucherNo       ' 伝票№

                        ' 借方勘定科目コード
                        .KARI_KMK = CType(rsWkData.Tables(0).Rows(recCnt).Item("KARI_KMK"), String)

                        ' 借方補助コード
                        If CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_KARI_HJO_FL"), Integer) = 1 Then
                            ' When the C84 flag is 1 the row's own auxiliary code is used,
                            ' right-aligned to four characters, e.g. "12" becomes "  12";
                            ' otherwise four spaces.
                            .KARI_HJO = CType(rsWkData.Tables(0).Rows(recCnt).Item("M24_DAIJIN_HJO"), String).Trim.PadLeft(4)
                        Else
                            .KARI_HJO = Space(4)
                        End If

                        ' 借方税込勘定科目・補助コード
                        .KARI_ZEI_KMK = CType(rsWkData.Tables(0).Rows(recCnt).Item("KARI_KMK"), String)   ' 借方税込勘定科目コード
                        ' The tax-inclusive account and auxiliary simply copy the plain debit
                        ' values.
                        .KARI_ZEI_HJO = .KARI_HJO               ' 借方税込補助コード

                        ' 借方部門コード
                        If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                            ' Flag 1 takes the current group's department right-aligned to four
                            ' characters; otherwise the fixed department from C84_DAIJIN is used.
                            If CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_KARI_BMN_FL"), Integer) = 1 Then
                                .KARI_BMN = CType(grpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4), String)
                            Else
                                .KARI_BMN = CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_KARI_BMN"), String)
                            End If
                        Else
                            .KARI_BMN = Space(4)
                        End If

                        ' 借方消費税区分
                        .KARI_ZEIKBN = C_ZEIKBN_BLANK

                        ' 借方金額
                        .KARI_GAK = rsWkData.Tables(0).Rows(recCnt).Item("KIN")

                        ' 消費税額有無
                        Select Case CType(rsWkData.Tables(0).Rows(recCnt).Item("DENKU_CD"), String).Trim

                            ' Only the listed slip codes carry the summed tax on the debit side,
                            ' flagged Komi; all others get zero tax flagged Exclude. Debit and
                            ' credit both take the summed KIN, and the credit side always has zero
                            ' tax.
                            Case "611", "617", "618", "681", "687", "61Y", "61Z"
                                .KARI_ZEI = rsWkData.Tables(0).Rows(recCnt).Item("ZEI")
                                .KARI_ZEI_FL = JournalTaxFlag.Komi  ' 消費税額:込

                            Case Else
                                .KARI_ZEI = 0
                                .KARI_ZEI_FL = JournalTaxFlag.Exclude  ' 消費税額:抜
                        End Select

                        ' 貸方勘定科目コード
                        .KASI_KMK = CType(rsWkData.Tables(0).Rows(recCnt).Item("KASI_KMK"), String)

                        ' 貸方補助コード
                        If CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_KASI_HJO_FL"), Integer) = 1 Then
                            .KASI_HJO = CType(rsWkData.Tables(0).Rows(recCnt).Item("M24_DAIJIN_HJO"), String).Trim.PadLeft(4)
                        Else
                            .KASI_HJO = Space(4)
                        End If

                        ' 貸方税込勘定科目・補助コード
                        .KASI_ZEI_KMK = CType(rsWkData.Tables(0).Rows(recCnt).Item("KASI_KMK"), String)   ' 貸方税込勘定科目コード
                        .KASI_ZEI_HJO = .KASI_HJO               ' 貸方税込補助コード

                        ' 貸方部門コード
                        If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                            If CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_KASI_BMN_FL"), Integer) = 1 Then
                                .KASI_BMN = CType(grpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4), String)
                            Else
                                .KASI_BMN = CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_KASI_BMN"), String)
                            End If
                        Else
                            .KASI_BMN = Space(4)
                        End If

                        ' 貸方消費税区分
                        .KASI_ZEIKBN = C_ZEIKBN_BLANK

                        ' 貸方金額
                        .KASI_GAK = rsWkData.Tables(0).Rows(recCnt).Item("KIN")
                        ' 消費税額
                        .KASI_ZEI = 0

                        .KASI_ZEI_FL = JournalTaxFlag.Exclude  ' 消費税額:抜

                        ' 摘要
                        .Summary = CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_TEKIYOU"), String).Trim
                        ' An empty C84 summary is replaced by the last four characters of the
                        ' period dates plus the slip name: both From and To for voucher output,
                        ' otherwise only the converted From date.
                        If .Summary = "" Then
                            If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                                ' 抽出期間(月日～月日) と伝票区分名称
                                .Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CType(rsWkData.Tables(0).Rows(recCnt).Item("DENKU_RM"), String).Trim
                            Else
                                ' 伝票日付(月日) と伝票区分名称
                                .Summary = Right(Com06_99toDD(VoucherDateFrom), 4) & " " & CType(rsWkData.Tables(0).Rows(recCnt).Item("DENKU_RM"), String).Trim
                            End If
                        End If

                        ' 付箋
                        .FUSEN = CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_FUSEN"), Integer)

                        ' 電子文書添字
                        .DENSI_BUNSYO = CType(rsWkData.Tables(0).Rows(recCnt).Item("C84_DENSI_BUNSYO"), String).Trim

                        ' 手形情報
                        Select Case CType(rsWkData.Tables(0).Rows(recCnt).Item("DENKU_CD"), String).Trim
                            ' Bill details are filled only for these slip codes, typed as
                            ' promissory notes, with the bank name from the work row; other codes
                            ' clear every bill field.
                            Case "614", "684", "61D", "61F"
                                .BillNo = CType(rsWkData.Tables(0).Rows(recCnt).Item("TEG_NO"), String).Trim
                                .TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                                .BillDate = CType(rsWkData.Tables(0).Rows(recCnt).Item("TEG_YMD"), String).Trim
                                .TORISK_NM = ""
                                .BANK_NM = CType(rsWkData.Tables(0).Rows(recCnt).Item("M24_BANK_KM"), String).Trim

                            Case Else
                                .BillNo = ""
                                .TEG_SYUBETU = genmDjnTegSyubetu.None
                                .BillDate = ""
                                .TORISK_NM = ""
                                .BANK_NM = ""
                        End Select

                        ' Set before the check below, which reads it back from the array element
                        ' to decide whether GyakuSiwake is applied to the finished entry.
                        .GyakuSiwakeFlg = kngFugo

                        If g_NykSiwake(sySprgVal).GyakuSiwakeFlg Then
                            GyakuSiwake(g_NykSiwake(sySprgVal))
                        End If

                    End With

                    ' 進捗表示
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((recCnt + 1) * 100 / rsWkData.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                    '処理経過の表示
                    Application.DoEvents()

                    ' Progress adds the share of rows done to PbrVal, e.g. 4 rows give 25, 50, 75,
                    ' 100. Cancel is checked after each row, so rows already appended stay in
                    ' g_NykSiwake when -100 is returned.
                    If PI_frmSyori.CancelClicked Then
                        procStatus = -100
                        PO_ErrMsg = "処理を中止しました。"

                        Exit Try
                    End If

                End With

            Next

            procStatus = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message adds its reflected type and name after the
            ' exception text; the status stays -255.
            Dim thisMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
            thisMethod.GetMethod().ReflectedType.ToString() & vbNewLine &
            thisMethod.GetMethod().Name

        Finally
            ' Errors while disposing are swallowed so they cannot replace the status or message
            ' already set.
            Try
                If rsWkData IsNot Nothing Then
                    rsWkData.Dispose()
                    rsWkData = Nothing
                End If
            Catch ex As Exception
            End Try

            ' PbrVal advances by 100 on every exit, matching the 0 to 100 range used inside the
            ' loop, so the next step's progress starts from the right base.
            m_Step_ReadWk.PbrVal += 100

            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

        Return procStatus

    End Function

#End Region

#End Region

End Module
