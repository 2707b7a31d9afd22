' Reads the receipt journal work table, totals its rows per customer, department, slip type, sign
' and accounts, and appends one journal record per total to the shared array g_NykSiwake.
' Consecutive rows for the same customer, and the same department when the department split
' setting is Ari, share one voucher number taken from the module-level counter _journalSlipNo. For
' this to work, the query's ORDER BY and the loop's group-break test must agree. In red-reversal
' mode the sums are negated and only non-Real data is read. Progress goes to the processing form
' after each row, and a cancel request there ends the read early.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic.ControlChars
Imports GrapeCity.Win.Editors.Fields
Imports VBReport.CellReport
Imports System.Runtime.InteropServices

Partial Module JournalWorkModule

    '------------------------------------------------------------------
    '   共通定数定義
    '------------------------------------------------------------------

    '------------------------------------------------------------------
    '   共通変数定義
    '------------------------------------------------------------------
    '入金仕訳レコード（集約後）

    Private Function ReadWkData_Nyk_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Com01Def.Com01Err               'COM関数戻り値
        Dim sSql As String                          'SQL文
        Dim dsWorkAdp As DataSet = Nothing          '取得データセット
        Dim nNewMax As Integer
        Dim nRecCnt As Integer
        Dim udtGrp As New typGrpKey
        Dim nFurikaeNo As Integer

        ' -255 remains the result for any exception and for a non-Inv adapter failure; an Inv
        ' result returns 15, a cancel returns -100, and 0 is set only after every row is
        ' processed.
        ReadWkData_Nyk_3_ToriskGrp = -255

        Try
            PO_ErrMsg = ""

            'SQL文の作成
            sSql = ""
            ' The outer query wraps the totalled subquery WK so that groups whose totals are zero
            ' can be removed after summing.
            sSql = sSql & "SELECT "
            sSql = sSql & " WK.* "

            sSql = sSql & "FROM "
            sSql = sSql & " ("
            sSql = sSql & "SELECT "
            sSql = sSql & " SW.TOKSK_CD, "            '得意先コード
            sSql = sSql & " SW.M32_DAIJIN_HJO, "      '得意先大臣補助科目
            sSql = sSql & " SW.M32_TOKSK_RM, "        '得意先略名
            ' With the split set to Ari, the department is selected and grouped. Otherwise a
            ' constant four spaces is selected instead and left out of GROUP BY, so all
            ' departments of a customer fall into one row and one voucher.
            If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                sSql = sSql & " SW.M28_DAIJIN_BMN, "      '大臣部門コード
            Else
                sSql = sSql & " SPACE(4) AS M28_DAIJIN_BMN, "      '大臣部門コード
            End If
            sSql = sSql & " SW.DENKU_CD, "            '伝区コード
            sSql = sSql & " SW.DENKU_RM, "            '伝区略名
            sSql = sSql & " SW.KNG_FUGO, "            '符号
            sSql = sSql & " SW.M24_DAIJIN_HJO, "      '銀行大臣補助科目
            sSql = sSql & " SW.M24_BANK_KM, "         '銀行名
            ' Bill number and date are not grouped, so MAX keeps one value per group; when several
            ' bills fall into one group, only the largest number and date survive.
            sSql = sSql & " MAX(SW.TEG_NO) AS TEG_NO, "          '手形番号
            sSql = sSql & " MAX(SW.TEG_YMD) AS TEG_YMD, "         '手形期日
            sSql = sSql & " SW.KARI_KMK, "            '借方科目
            sSql = sSql & " SW.KASI_KMK, "            '貸方科目
            sSql = sSql & " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            sSql = sSql & " DSM.KARI_BMN AS C84_KARI_BMN, "
            sSql = sSql & " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            sSql = sSql & " DSM.KARI_HJO AS C84_KARI_HJO, "
            sSql = sSql & " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            sSql = sSql & " DSM.KASI_BMN AS C84_KASI_BMN, "
            sSql = sSql & " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            sSql = sSql & " DSM.KASI_HJO AS C84_KASI_HJO, "
            sSql = sSql & " DSM.TEKIYOU AS C84_TEKIYOU, "
            sSql = sSql & " DSM.FUSEN AS C84_FUSEN, "
            sSql = sSql & " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "
            ' In red-reversal mode the totals are negated: source rows of 1000 and 500 give KIN
            ' -1500.
            If (PI_IsAkaTenki = True) Then
                sSql = sSql & " SUM(SW.KIN) * -1 AS KIN, "             '金額
                sSql = sSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "       '税抜
                sSql = sSql & " SUM(SW.ZEI) * -1 AS ZEI "               '消費税
            Else
                sSql = sSql & " SUM(SW.KIN) AS KIN, "             '金額
                sSql = sSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "       '税抜
                sSql = sSql & " SUM(SW.ZEI) AS ZEI "               '消費税
            End If


            sSql = sSql & "FROM "
            sSql = sSql & " WF24_SIWAKE_NYK AS SW "
            ' The join supplies per-slip-type flags and fixed values for the current company with
            ' TENKI_KBN 3; work rows whose slip type has no such setting row are dropped by the
            ' inner join.
            sSql = sSql & " INNER JOIN C84_DAIJIN AS DSM ON "
            sSql = sSql & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            sSql = sSql & "   DSM.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            sSql = sSql & "   DSM.TENKI_KBN = " & CStr(3) & ") "

            sSql = sSql & "WHERE "
            ' Red-reversal reads every row whose DATA_KBN is not Real, while normal mode reads
            ' only Real rows, so the two modes never read the same row.
            If (PI_IsAkaTenki = True) Then
                sSql = sSql & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If


            ' Every non-aggregated column of the SELECT must appear here; the DSM columns are
            ' listed by their base names although they are selected under C84_ aliases.
            sSql = sSql & "GROUP BY "
            sSql = sSql & " SW.TOKSK_CD, "            '得意先コード
            sSql = sSql & " SW.M32_DAIJIN_HJO, "      '得意先大臣補助科目
            sSql = sSql & " SW.M32_TOKSK_RM, "        '得意先略名
            If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                sSql = sSql & " SW.M28_DAIJIN_BMN, "      '大臣部門コード
            End If
            sSql = sSql & " SW.DENKU_CD, "            '伝区コード
            sSql = sSql & " SW.DENKU_RM, "            '伝区略名
            sSql = sSql & " SW.KNG_FUGO, "            '符号
            sSql = sSql & " SW.M24_DAIJIN_HJO, "      '銀行大臣補助科目
            sSql = sSql & " SW.M24_BANK_KM, "         '銀行名
            sSql = sSql & " SW.KARI_KMK, "            '借方科目
            sSql = sSql & " SW.KASI_KMK, "            '貸方科目
            sSql = sSql & " DSM.KARI_BMN_FL, "
            sSql = sSql & " DSM.KARI_BMN, "
            sSql = sSql & " DSM.KARI_HJO_FL, "
            sSql = sSql & " DSM.KARI_HJO, "
            sSql = sSql & " DSM.KASI_BMN_FL, "
            sSql = sSql & " DSM.KASI_BMN, "
            sSql = sSql & " DSM.KASI_HJO_FL, "
            sSql = sSql & " DSM.KASI_HJO, "
            sSql = sSql & " DSM.TEKIYOU, "
            sSql = sSql & " DSM.FUSEN, "
            sSql = sSql & " DSM.DENSI_BUNSYO "
            sSql = sSql & ") AS WK "

            sSql = sSql & "WHERE "
            ' Groups whose three totals are all zero are dropped, so +1000 and -1000 within one
            ' group emit no record; a group with KIN 0 but non-zero ZEI is still kept.
            sSql = sSql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            ' This order keeps each customer's rows together, and the department's rows too when
            ' the split is on. The loop opens a new voucher whenever the key changes from the
            ' previous row, so any other order could give one customer several vouchers.
            sSql = sSql & "ORDER BY "
            If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                sSql = sSql & " WK.TOKSK_CD, WK.M28_DAIJIN_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSql = sSql & " WK.TOKSK_CD, WK.KASI_KMK, WK.DENKU_CD "
            End If


            dsWorkAdp = New DataSet
            ' An Inv result returns 15 with no message; any other non-Ok result sets the message
            ' and leaves -255.
            iRtn = FK01.gcnnMain.ExecuteAdapter(sSql, dsWorkAdp, "")
            If iRtn <> Com01Def.Com01Err.Ok Then
                If iRtn = Com01Def.Com01Err.Inv Then
                    ReadWkData_Nyk_3_ToriskGrp = 15
                    Exit Function
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' The array grows once by the row count and keeps records already appended by other
            ' readers. nNewMax starts at the old last index and is incremented before each write:
            ' with length 5 and 3 rows, the array is resized to index 7 and rows go to 5, 6 and 7.
            nNewMax = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(nNewMax + dsWorkAdp.Tables(0).Rows.Count)

            ' Marker values make the first row normally fail the key comparison and open the first
            ' voucher.
            udtGrp.TORISK_CD = "*---Dummy---*"
            udtGrp.BUKA_DAIJIN_BMN = "*---Dummy---*"
            nFurikaeNo = 0

            For nRecCnt = 0 To dsWorkAdp.Tables(0).Rows.Count - 1
                With dsWorkAdp.Tables(0).Rows(nRecCnt)

                    ' A change of customer, or of department, starts a new voucher. With the split
                    ' off the department column is four spaces, which trims to an empty string, so
                    ' only customer changes count. Each break advances the module-level
                    ' _journalSlipNo, so numbering continues across calls.
                    If CStr(.Item("TOKSK_CD")).Trim() <> udtGrp.TORISK_CD OrElse
                        CStr(.Item("M28_DAIJIN_BMN")).Trim() <> udtGrp.BUKA_DAIJIN_BMN Then
                        udtGrp.DATA_NO = 0
                        _journalSlipNo = _journalSlipNo + 1
                        udtGrp.VoucherNo = _journalSlipNo
                        ' In Voucher output mode the voucher date is the end date; otherwise it is
                        ' the start date passed through Com06_99toDD.
                        If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                            udtGrp.VoucherDate = VoucherDateTo.Trim()

                        Else
                            udtGrp.VoucherDate = Com06.Com06_99toDD(VoucherDateFrom.Trim())
                        End If


                        udtGrp.TORISK_CD = CStr(.Item("TOKSK_CD")).Trim()
                        udtGrp.TORISK_DAIJIN_HJO = CStr(.Item("M32_DAIJIN_HJO")).Trim()
                        udtGrp.BUKA_DAIJIN_BMN = CStr(.Item("M28_DAIJIN_BMN")).Trim()
                        nFurikaeNo = 0
                    End If

                    '赤データであればフラグを入れる(Trueの場合は逆仕訳)
                    Dim bGyakuSiwake As Boolean
                    ' KNG_FUGO of -1 marks a reversed sign; the flag is stored on the record and
                    ' triggers GyakuSiwake once all fields are filled.
                    If CInt(.Item("KNG_FUGO")) = -1 Then
                        bGyakuSiwake = True
                    Else
                        bGyakuSiwake = False
                    End If

                    nNewMax = nNewMax + 1

                    nFurikaeNo = nFurikaeNo + 1

                    '1.データ区分
                    g_NykSiwake(nNewMax).DATA_NO = udtGrp.DATA_NO

                    '2.伝票年月日
                    g_NykSiwake(nNewMax).DENPYO_YMD = udtGrp.VoucherDate

                    '3.伝票NO
                    g_NykSiwake(nNewMax).DENPYO_NO = udtGrp.VoucherNo

                    '科目は条件指定
                    '借方
                    '4.科目コード
                    g_NykSiwake(nNewMax).KARI_KMK = CStr(.Item("KARI_KMK"))
                    '5.補助科目
                    If CInt(.Item("C84_KARI_HJO_FL")) = 1 Then
                        ' When the setting flag is 1, the debit sub-account comes from the data:
                        ' the bank's for the listed slip type codes, the customer's for all
                        ' others. It is right-aligned to width 4, so "12" becomes "  12".
                        ' Otherwise the fixed setting value is used untrimmed.
                        Select Case CStr(.Item("DENKU_CD")).Trim()
                            Case "613", "610", "611", "614", "683", "680", "681", "684", "61D", "61F", "61W", "61X"
                                g_NykSiwake(nNewMax).KARI_HJO = CStr(.Item("M24_DAIJIN_HJO")).Trim().PadLeft(4)
                            Case Else
                                g_NykSiwake(nNewMax).KARI_HJO = udtGrp.TORISK_DAIJIN_HJO.Trim().PadLeft(4)
                        End Select
                    Else
                        g_NykSiwake(nNewMax).KARI_HJO = CStr(.Item("C84_KARI_HJO"))
                    End If
                    '6.税科目
                    g_NykSiwake(nNewMax).KARI_ZEI_KMK = CStr(.Item("KARI_KMK"))
                    '7.税補助科目
                    g_NykSiwake(nNewMax).KARI_ZEI_HJO = g_NykSiwake(nNewMax).KARI_HJO
                    '8.部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' With flag 1 the group's department is used, padded to width 4; otherwise
                        ' the fixed setting value is used. When the split is off, the department
                        ' is four spaces on both sides.
                        If CInt(.Item("C84_KARI_BMN_FL")) = 1 Then
                            g_NykSiwake(nNewMax).KARI_BMN = udtGrp.BUKA_DAIJIN_BMN.Trim().PadLeft(4)
                        Else
                            g_NykSiwake(nNewMax).KARI_BMN = CStr(.Item("C84_KARI_BMN"))
                        End If
                    Else
                        g_NykSiwake(nNewMax).KARI_BMN = Space(4)
                    End If
                    '9.税区分
                    g_NykSiwake(nNewMax).KARI_ZEIKBN = C_ZEIKBN_BLANK
                    '10.金額
                    g_NykSiwake(nNewMax).KARI_GAK = CDec(.Item("KIN"))
                    '11.消費税
                    Select Case CStr(.Item("DENKU_CD")).Trim()
                        ' Only the listed slip type codes carry the summed tax on the debit side,
                        ' flagged Komi; all other codes get tax 0 flagged Exclude. The credit side
                        ' below is always tax 0 with Exclude.
                        Case "611", "617", "618", "681", "687", "61Y", "61Z"
                            g_NykSiwake(nNewMax).KARI_ZEI = CDec(.Item("ZEI"))
                            g_NykSiwake(nNewMax).KARI_ZEI_FL = JournalTaxFlag.Komi
                        Case Else
                            g_NykSiwake(nNewMax).KARI_ZEI = 0
                            g_NykSiwake(nNewMax).KARI_ZEI_FL = JournalTaxFlag.Exclude
                    End Select

                    '貸方
                    '12.科目コード
                    g_NykSiwake(nNewMax).KASI_KMK = CStr(.Item("KASI_KMK"))
                    '13.補助科目
                    If CInt(.Item("C84_KASI_HJO_FL")) = 1 Then
                        ' With flag 1 the credit sub-account is always the customer's, unlike the
                        ' debit side, which uses the bank's for some slip types.
                        g_NykSiwake(nNewMax).KASI_HJO = udtGrp.TORISK_DAIJIN_HJO.Trim().PadLeft(4)
                    Else
                        g_NykSiwake(nNewMax).KASI_HJO = CStr(.Item("C84_KASI_HJO"))
                    End If
                    '14.税科目
                    g_NykSiwake(nNewMax).KASI_ZEI_KMK = CStr(.Item("KASI_KMK"))
                    '15.税補助科目
                    g_NykSiwake(nNewMax).KASI_ZEI_HJO = g_NykSiwake(nNewMax).KASI_HJO
                    '16.部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(.Item("C84_KASI_BMN_FL")) = 1 Then
                            g_NykSiwake(nNewMax).KASI_BMN = udtGrp.BUKA_DAIJIN_BMN.Trim().PadLeft(4)
                        Else
                            g_NykSiwake(nNewMax).KASI_BMN = CStr(.Item("C84_KASI_BMN"))
                        End If
                    Else
                        g_NykSiwake(nNewMax).KASI_BMN = Space(4)
                    End If
                    '17.税区分
                    g_NykSiwake(nNewMax).KASI_ZEIKBN = C_ZEIKBN_BLANK
                    '18.金額
                    g_NykSiwake(nNewMax).KASI_GAK = CDec(.Item("KIN"))
                    '19.消費税
                    g_NykSiwake(nNewMax).KASI_ZEI = 0
                    g_NykSiwake(nNewMax).KASI_ZEI_FL = JournalTaxFlag.Exclude

                    '20.摘要
                    g_NykSiwake(nNewMax).Summary = CStr(.Item("C84_TEKIYOU")).Trim()
                    ' When the setting text is blank, the summary is built from the last four
                    ' characters of the from date, plus the to date in Voucher mode, then the
                    ' customer code and sub-account. For example, "0401～0430 A01 12".
                    If g_NykSiwake(nNewMax).Summary = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                            g_NykSiwake(nNewMax).Summary = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & Trim(udtGrp.TORISK_CD) & " " & Trim(udtGrp.TORISK_DAIJIN_HJO)
                        Else
                            g_NykSiwake(nNewMax).Summary = Right(VoucherDateFrom, 4) & " " & Trim(udtGrp.TORISK_CD) & " " & Trim(udtGrp.TORISK_DAIJIN_HJO)
                        End If
                    End If
                    '21.付箋
                    g_NykSiwake(nNewMax).FUSEN = CInt(.Item("C84_FUSEN"))
                    '22.電子文書
                    g_NykSiwake(nNewMax).DENSI_BUNSYO = CStr(.Item("C84_DENSI_BUNSYO")).Trim()
                    ' Bill fields are filled only for the listed slip type codes: bill number and
                    ' date, PromissoryNote type, the customer short name and the bank name. Every
                    ' other code gets empty strings and None.
                    Select Case CStr(.Item("DENKU_CD")).Trim()
                        Case "614", "684", "61D", "61F"
                            '23.手形番号
                            g_NykSiwake(nNewMax).BillNo = CStr(.Item("TEG_NO")).Trim()
                            '24.手形種別
                            g_NykSiwake(nNewMax).TEG_SYUBETU = genmDjnTegSyubetu.PromissoryNote
                            '25.手形期日
                            g_NykSiwake(nNewMax).BillDate = CStr(.Item("TEG_YMD")).Trim()
                            '26.取引先
                            g_NykSiwake(nNewMax).TORISK_NM = CStr(.Item("M32_TOKSK_RM")).Trim()
                            '27.発行銀行
                            g_NykSiwake(nNewMax).BANK_NM = CStr(.Item("M24_BANK_KM")).Trim()
                        Case Else
                            '23.手形番号
                            g_NykSiwake(nNewMax).BillNo = ""
                            '24.手形種別
                            g_NykSiwake(nNewMax).TEG_SYUBETU = genmDjnTegSyubetu.None
                            '25.手形期日
                            g_NykSiwake(nNewMax).BillDate = ""
                            '26.取引先
                            g_NykSiwake(nNewMax).TORISK_NM = ""
                            '27.発行銀行
                            g_NykSiwake(nNewMax).BANK_NM = ""
                    End Select

                    '逆仕訳フラグ設定
                    g_NykSiwake(nNewMax).GyakuSiwakeFlg = bGyakuSiwake

                    '逆仕訳の場合逆仕訳実施
                    If g_NykSiwake(nNewMax).GyakuSiwakeFlg = True Then
                        ' GyakuSiwake is called only after every field above is set, so it is
                        ' given the complete record.
                        GyakuSiwake(g_NykSiwake(nNewMax))
                    End If

                    ' Progress is the step's base value plus the percentage of rows done: row 50
                    ' of 200 shows base + 25. The base itself is not changed inside the loop.
                    PI_frmSyori.ShowProgress _
                        (m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((nRecCnt + 1) * 100) / dsWorkAdp.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                    ' DoEvents lets the form repaint and register a cancel click; on cancel, the
                    ' records already written stay in the array and -100 is returned.
                    Application.DoEvents()
                    If PI_frmSyori.CancelClicked = True Then
                        ReadWkData_Nyk_3_ToriskGrp = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                End With
            Next

            ReadWkData_Nyk_3_ToriskGrp = 0

        Catch ex As Exception
            ' The message adds the declaring type and name of the current method to the exception
            ' text, and the result stays -255.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Function
        Finally
            Try
                ' Disposal has its own Try so that a failure there cannot replace the function's
                ' outcome.
                If (dsWorkAdp Is Nothing) = False Then
                    dsWorkAdp.Dispose()
                    dsWorkAdp = Nothing
                End If
            Catch ex As Exception

            Finally
            End Try

            ' The step's base value advances by 100 on every exit path, whether success, failure
            ' or cancel, so later progress starts after this step's range.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
