' Reads the sales journal work table WF24_SIWAKE_URI, sums it per slip-type and account
' combination, and appends one journal entry per summed row to the shared g_UriSiwake array. The
' SQL joins each work row to the C84_DAIJIN master rows for the current company whose TENKI_KBN is
' 4, keeps posted rows, negates the totals when PI_IsAkaTenki is True, and drops groups whose
' amounts net to zero. Rows are read in department order so that each change of department opens a
' new voucher, numbered from the module-level _journalSlipNo counter, which this method never
' resets. Each entry's debit and credit fields come from the summed row and its master, reversal
' rows are then passed through GyakuSiwake, and the calling form's progress bar advances per row
' and by a full 100 in Finally.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    '********************************************************************************
    ' 機能:大臣CSVデータワークの読み込み(売上中小企業分)
    ' 
    ' 返り値:   取得状態
    '               0:読込完了
    '              15:該当データ無し
    '            以外:異常
    '
    ' 機能説明:
    '
    ' 備考:
    '********************************************************************************
    Private Function ReadWkData_Uri_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result when the query fails for a reason other than no data, or when an
        ' exception is caught; the other exits set 0 (done), 15 (no rows) or -100 (cancelled).
        Dim nRet As Integer = -255
        Dim nDataCnt As Com01Def.Com01Err
        Dim sSQL As String

        Dim dsWk As DataSet = Nothing
        Dim nDjiSiwakeCnt As Integer
        Dim nRow As Integer
        Dim BufDjiGrpKey As typGrpKey = Nothing     '大臣仕訳用読込集計キーバッファ

        Try
            PO_ErrMsg = ""

            sSQL = ""
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("
            sSQL = sSQL & "SELECT "
            ' With department output on, the department column is selected and grouped; otherwise
            ' a four-space constant takes its place, so every row trims to the same blank key and
            ' all rows fall into a single voucher.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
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
            ' When PI_IsAkaTenki is True every summed amount is negated and the WHERE clause below
            ' takes rows with DATA_KBN other than 0; the False pass takes only DATA_KBN 0, so the
            ' two passes read disjoint rows.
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
            sSQL = sSQL & " WF24_SIWAKE_URI AS SW "
            sSQL = sSQL & " INNER JOIN C84_DAIJIN AS DSM ON "
            sSQL = sSQL & "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so that the value stays inside its SQL
            ' string literal.
            sSQL = sSQL & "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSQL = sSQL & "   DSM.TENKI_KBN = " & 4 & ") "
            sSQL = sSQL & "WHERE "
            '新仕様 費用 更新処理流れ 対応
            sSQL = sSQL & " SW.KEIJO_FL = " & 1 & " AND "
            ' A row is left out only when both conditions hold, TAX_PROC_FL 1 or 3 together with
            ' ZEIDEN_FL 1; a ZEIDEN_FL of 1 with any other TAX_PROC_FL is still summed.
            sSQL = sSQL & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & 0 & " "
            End If
            ' GROUP BY must list every non-aggregated column of the select list, which is why the
            ' department column is added here under the same condition as in the select.
            sSQL = sSQL & "GROUP BY "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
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
            ' A group whose positive and negative rows cancel, leaving zero in all four debit and
            ' credit totals, produces no journal line.
            sSQL = sSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            sSQL = sSQL & "ORDER BY "
            ' Sorting by department first is what the loop below relies on, since it opens a new
            ' voucher only when the department differs from the previous row; unsorted input could
            ' give one department several vouchers.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.KARI_KMK, WK.DENKU_CD "
            End If

            dsWk = New DataSet


            nDataCnt = gcnnMain.ExecuteAdapter(sSQL, dsWk, "")


            ' A result of 0 means rows were loaded; Com01Err.Inv is treated as no matching data
            ' and returns 15 with an empty message, while any other value sets the error message
            ' and leaves the result at -255.
            If nDataCnt <> 0 Then
                If nDataCnt = Com01Def.Com01Err.Inv Then
                    '******************************
                    '＊該当データ無し
                    '*****************************
                    nRet = 15
                    Exit Try
                Else
                    '**********************************
                    '　＊その他異常
                    '**********************************
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Try
                End If

            End If
            ' nDjiSiwakeCnt starts as the last existing index and the array grows by one slot per
            ' fetched row: with 3 elements (indices 0 to 2) and 5 rows, the new upper bound is 2 +
            ' 5 = 7 and the loop fills indices 3 to 7.
            nDjiSiwakeCnt = g_UriSiwake.Length - 1
            '配列の再定義
            ReDim Preserve g_UriSiwake(nDjiSiwakeCnt + dsWk.Tables(0).Rows.Count)

            '*****************************************
            '仕訳データ編集
            '*****************************************

            '******************************
            ' 集計キーバッファを初期化
            '******************************
            BufDjiGrpKey.BUKA_DAIJIN_BMN = "*---Dummy---*"

            nRow = 0
            ' The dummy department key set before the loop differs from the first row's trimmed
            ' department, so that the first row opens a voucher.
            For i = 0 To dsWk.Tables(0).Rows.Count - 1

                With dsWk.Tables(0).Rows(i)
                    '*****************************
                    '　＊グループ（明細）が変わった
                    '*****************************
                    If CStr(.Item("M28_DAIJIN_BMN")).Trim <> BufDjiGrpKey.BUKA_DAIJIN_BMN Then
                        BufDjiGrpKey.DATA_NO = 0
                        ' _journalSlipNo is module-level and not reset here, so numbering
                        ' continues from its value before this call; DATA_NO is reset to 0 and is
                        ' not advanced anywhere in this method.
                        _journalSlipNo = _journalSlipNo + 1       '大臣仕訳用伝票No
                        BufDjiGrpKey.VoucherNo = _journalSlipNo

                        ' A g_nSyutuKjn of 0 dates the voucher with VoucherDateTo as held; any
                        ' other value dates it with VoucherDateFrom after conversion by
                        ' Com06_99toDD.
                        If g_nSyutuKjn = 0 Then
                            BufDjiGrpKey.VoucherDate = VoucherDateTo.Trim
                        Else
                            BufDjiGrpKey.VoucherDate = Com06_99toDD(VoucherDateFrom.Trim)
                        End If

                        ' The TORISK fields and TAX_PROC_FL are blank for every group, so the tax
                        ' flag later handed to GetKasiZeiFl is always C_ZEIKBN_BLANK in this
                        ' method.
                        BufDjiGrpKey.TORISK_CD = ""
                        BufDjiGrpKey.TAX_PROC_FL = C_ZEIKBN_BLANK
                        BufDjiGrpKey.TORISK_DAIJIN_HJO = ""
                        BufDjiGrpKey.BUKA_DAIJIN_BMN = CStr(.Item("M28_DAIJIN_BMN")).Trim

                        '******************************
                        ' 大臣区分ごとの行数を初期化
                        '******************************
                        nRow = 0
                    End If

                    Dim bGyakuSiwake As Boolean
                    '逆仕訳か？
                    If (CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO"))) = -1 Then
                        bGyakuSiwake = True
                    Else
                        '逆仕訳ではなくなったときの逆仕訳フラグリセット
                        '数量も単価もない(0)なら集計キー金額符号で判断
                        If (CInt(.Item("SUR_FUGO")) = 0 AndAlso CInt(.Item("TANKA_FUGO")) = 0) AndAlso CInt(.Item("KNG_FUGO")) = -1 Then
                            bGyakuSiwake = True
                        Else
                            bGyakuSiwake = False
                        End If
                    End If


                    ' The index is incremented before use, so the first row lands in the first
                    ' slot added by ReDim Preserve.
                    nDjiSiwakeCnt = nDjiSiwakeCnt + 1
                    nRow = nRow + 1

                    With g_UriSiwake(nDjiSiwakeCnt)
                        .DATA_NO = BufDjiGrpKey.DATA_NO       'データNo
                        .DENPYO_YMD = BufDjiGrpKey.VoucherDate    '伝票年月日
                        .DENPYO_NO = BufDjiGrpKey.VoucherNo      '伝票No
                        .KARI_KMK = CStr(dsWk.Tables(0).Rows(i).Item("KARI_KMK"))       '借方科目
                        .KARI_HJO = Space(4)                '借方補助科目(実データは0) 後でSPレコードで設定する
                        .KARI_ZEI_KMK = CStr(dsWk.Tables(0).Rows(i).Item("KARI_ZEI_KMK"))       '借方税科目
                        ' With the tax sub-account flag at 1 the value is copied from KARI_HJO,
                        ' which at this point is four spaces, so both branches store blanks here.
                        If CInt(dsWk.Tables(0).Rows(i).Item("KARI_ZEI_HJO_FL")) = 1 Then
                            '補助有
                            .KARI_ZEI_HJO = .KARI_HJO       '後でSPレコードで設定する
                        Else
                            '補助無
                            .KARI_ZEI_HJO = Space(4)
                        End If
                        '借方部門コード
                        If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                            ' With department output on, a master flag of 1 takes the group's
                            ' department trimmed and left-padded with spaces to four characters
                            ' (e.g. "12" becomes "  12"); otherwise the master's fixed department
                            ' code is used.
                            If CInt(dsWk.Tables(0).Rows(i).Item("C84_KARI_BMN_FL")) = 1 Then
                                .KARI_BMN = BufDjiGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)        '部門有
                            Else
                                .KARI_BMN = CStr(dsWk.Tables(0).Rows(i).Item("C84_KARI_BMN"))       '部門無
                            End If
                        Else
                            .KARI_BMN = Space(4)       '借方部門コード
                        End If
                        ' The debit side always gets a blank tax class and the Exclude tax flag;
                        ' only the credit side receives the row's DAIJIN_ZEIKBN.
                        .KARI_ZEIKBN = C_ZEIKBN_BLANK     '借方税区分 SPレコードで設定
                        .KARI_GAK = CDec(dsWk.Tables(0).Rows(i).Item("KARI_GAK"))       '借方金額
                        .KARI_ZEI = CDec(dsWk.Tables(0).Rows(i).Item("KARI_ZEI"))       '借方消費税額
                        .KARI_ZEI_FL = JournalTaxFlag.Exclude    '借方税区分フラグ

                        .KASI_KMK = CStr(dsWk.Tables(0).Rows(i).Item("KASI_KMK"))       '貸方科目 
                        .KASI_HJO = Space(4)    '貸方補助科目 (後でSPレコードで設定する)

                        '貸方税科目
                        .KASI_ZEI_KMK = CStr(dsWk.Tables(0).Rows(i).Item("KASI_ZEI_KMK"))
                        If CInt(dsWk.Tables(0).Rows(i).Item("KASI_ZEI_HJO_FL")) = 1 Then
                            '補助有
                            .KASI_ZEI_HJO = .KASI_HJO       '仮受消費税の仮のコード 後でSPレコードで設定する
                        Else
                            '補助無
                            .KASI_ZEI_HJO = Space(4)
                        End If
                        '貸方部門コード
                        If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                            ' The credit department follows the same rule as the debit side, using
                            ' the master's KASI flag and code.
                            If CInt(dsWk.Tables(0).Rows(i).Item("C84_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = BufDjiGrpKey.BUKA_DAIJIN_BMN.Trim.PadLeft(4)        '部門有
                            Else
                                .KASI_BMN = CStr(dsWk.Tables(0).Rows(i).Item("C84_KASI_BMN"))       '部門無
                            End If
                        Else
                            .KASI_BMN = Space(4)       '貸方部門コード
                        End If
                        .KASI_ZEIKBN = CStr(dsWk.Tables(0).Rows(i).Item("DAIJIN_ZEIKBN"))      '税区分
                        .KASI_GAK = CDec(dsWk.Tables(0).Rows(i).Item("KASI_GAK"))       '貸方金額
                        .KASI_ZEI = CDec(dsWk.Tables(0).Rows(i).Item("KASI_ZEI"))       '消費税額
                        ' The credit tax flag is derived from g_nUriTenkiKbn, the blank group tax
                        ' flag, the row's ZEIDEN_FL cast to genmZeidenFl and the reversal flag,
                        ' and is set before GyakuSiwake runs on the record.
                        .KASI_ZEI_FL = GetKasiZeiFl(g_nUriTenkiKbn, BufDjiGrpKey.TAX_PROC_FL, CType(CInt(dsWk.Tables(0).Rows(i).Item("ZEIDEN_FL")), genmZeidenFl), bGyakuSiwake)
                        '軽減税率対応
                        '解説:摘要の作成に伝票年月日・伝票名称を入出力条件に合わせる
                        .Summary = CStr(dsWk.Tables(0).Rows(i).Item("C84_TEKIYOU")).Trim
                        ' A summary is built only when the master's TEKIYOU is empty: with
                        ' g_nSyutuKjn 0 it is the last four characters of the from and to date
                        ' strings joined by "～", then a space and the trimmed DENKU_RM; otherwise
                        ' the last four characters of the converted from date, a space and
                        ' DENKU_RM.
                        If .Summary = "" Then
                            If g_nSyutuKjn = 0 Then
                                .Summary = Microsoft.VisualBasic.Right(VoucherDateFrom, 4) & "～" & Microsoft.VisualBasic.Right(VoucherDateTo, 4) & " " & CStr(dsWk.Tables(0).Rows(i).Item("DENKU_RM")).Trim
                            Else
                                .Summary = Microsoft.VisualBasic.Right(Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(dsWk.Tables(0).Rows(i).Item("DENKU_RM")).Trim
                            End If
                        End If
                        .FUSEN = CInt(dsWk.Tables(0).Rows(i).Item("C84_FUSEN"))
                        .DENSI_BUNSYO = CStr(dsWk.Tables(0).Rows(i).Item("C84_DENSI_BUNSYO")).Trim
                        .BillNo = ""
                        .TEG_SYUBETU = genmDjnTegSyubetu.None           '手形種別
                        .BillDate = ""      '手形期日

                        .TORISK_NM = ""
                        .BANK_NM = ""
                        .GyakuSiwakeFlg = bGyakuSiwake
                        ' GyakuSiwake is called only after every field of the entry, including
                        ' KASI_ZEI_FL and GyakuSiwakeFlg, has been filled.
                        If g_UriSiwake(nDjiSiwakeCnt).GyakuSiwakeFlg Then
                            '逆仕訳処理
                            GyakuSiwake(g_UriSiwake(nDjiSiwakeCnt))
                        End If

                        '----画面表示
                        PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, (m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / dsWk.Tables(0).Rows.Count)), m_Step_ReadWk.PbrMax)
                        ' The bar shows the step's base PbrVal plus the share of rows done, e.g.
                        ' after 25 of 50 rows CInt(25 × 100 / 50) adds 50; DoEvents then lets the
                        ' form repaint and register a Cancel click before CancelClicked is read.
                        Application.DoEvents()
                        If PI_frmSyori.CancelClicked = True Then
                            ' Cancelling returns -100 and leaves the entries written so far, and
                            ' the remaining slots added by ReDim, in g_UriSiwake.
                            nRet = -100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End With '配列

                End With    'ワークテーブル

            Next

            nRet = 0


            '99.終了
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message appends this function's
            ' declaring type and name to the exception text; the result stays -255.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
            Exit Try
        Finally
            Try
                ' Errors while disposing the DataSet are swallowed so that the progress update
                ' below still runs.
                If dsWk IsNot Nothing Then
                    dsWk.Dispose()
                    dsWk = Nothing
                End If

            Catch ex As Exception
            End Try

            ' PbrVal advances by a full 100 however the method ended, so the next step starts from
            ' the same base whether this one completed, found no data, failed or was cancelled.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try
        Return nRet

    End Function

End Module
