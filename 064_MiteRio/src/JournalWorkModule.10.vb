' Reads grouped sales journal work rows and turns each group into one entry appended to the shared
' g_UriSiwake array. The SQL sums amounts from WF24_SIWAKE_URI, joined to the C84_DAIJIN master
' for the current company. It groups by customer, tax processing flag, optional department and the
' remaining key columns, and drops groups whose four amounts all total zero. The loop then walks
' the rows in order and opens a new voucher number from the shared _journalSlipNo counter whenever
' the customer, tax flag or department changes. It returns 0 on success, 15 when nothing was read,
' -100 when the user cancels, and -255 with PO_ErrMsg set on any other failure.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors


Partial Module JournalWorkModule

    '出力区分(0:日付指定 1:日次)


    Private Function ReadWkData_Uri_3_ToriskGrp( _
      ByRef PI_frmSyori As FRM_COM09_001, _
      ByVal PI_IsAkaTenki As Boolean, _
      ByRef PO_ErrMsg As String) _
    As Integer
        ' Stays as the result when the query fails or an exception is caught, because neither path
        ' assigns another value.
        ReadWkData_Uri_3_ToriskGrp = -255

        Dim rsWk As DataSet = Nothing
        Dim iWk As Integer
        Dim iSiwakeIdx As Integer
        ' Carries the current group key and voucher header (number, date, sub-code, department)
        ' from row to row, so every entry of one group shares them.
        Dim typGrp As New typGrpKey
        Dim GyakuSiwakeFlg As Boolean

        Dim sSQL As String
        Dim Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            sSQL = ""

            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " SW.TOKSK_CD, "
            sSQL = sSQL & " SW.TAX_PROC_FL, "
            sSQL = sSQL & " SW.M32_DAIJIN_HJO, "
            ' With department journaling off, a four-space constant keeps the M28_DAIJIN_BMN
            ' column present for the outer query and the row reads. After Trim it compares as an
            ' empty string, so the department never causes a key break.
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
            ' Red posting negates every sum, so a KIN total of 1200 is written as -1200. Black
            ' posting keeps the sign.
            If PI_IsAkaTenki = True Then
                '赤転記
                sSQL = sSQL & " SUM(SW.KIN) * -1 AS KIN, "
                sSQL = sSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSQL = sSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSQL = sSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSQL = sSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSQL = sSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSQL = sSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSQL = sSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                '黒転記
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
            ' Doubling single quotes keeps the company code a single SQL string literal.
            sSQL = sSQL & "   DSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSQL = sSQL & "   DSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "
            sSQL = sSQL & "WHERE "
            sSQL = sSQL & " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' Leaves out tax-line rows (ZEIDEN_FL = ZeiLine) whose tax processing flag is DenSoto
            ' or DenMeisaiSoto; tax lines with other flags still pass.
            sSQL = sSQL & " NOT (SW.TAX_PROC_FL IN ( " & _
                          genmTaxProcFl.DenSoto & ", " & _
                          genmTaxProcFl.DenMeisaiSoto & _
                          ") AND SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND "
            ' The red pass reads only rows whose DATA_KBN is not Real, and the black pass reads
            ' only Real rows, so no row is read by both passes.
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            sSQL = sSQL & "GROUP BY "
            sSQL = sSQL & " SW.TOKSK_CD, "
            sSQL = sSQL & " SW.TAX_PROC_FL, "
            sSQL = sSQL & " SW.M32_DAIJIN_HJO, "
            ' Mirrors the select list; when departments are off, the SPACE(4) constant needs no
            ' grouping.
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
            ' Filtering after grouping means a group whose debit and credit amounts and taxes all
            ' net to zero produces no journal entry, even if its single rows are nonzero.
            sSQL = sSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            sSQL = sSQL & "ORDER BY "
            ' Sorting by customer, tax flag and then department first puts rows of one key next to
            ' each other. The key-break loop depends on this, because an unsorted key would be
            ' split into several vouchers.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD "
            End If

            rsWk = New DataSet
            ' Inv from the adapter means no rows. The function returns 15 without growing the
            ' array, and the Finally block still advances the progress step.
            Err = gcnnMain.ExecuteAdapter(sSQL, rsWk, "")
            If Err <> Com01Err.Ok Then
                If Err = Com01Err.Inv Then
                    '読込レコード無し
                    ReadWkData_Uri_3_ToriskGrp = 15
                    Exit Function
                Else
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。"
                    GoTo ReadWkData_Uri_3_ToriskGrp_Exit
                End If
            End If

            '配列の要素を増やす（取引先単位の要素数を追加）
            iSiwakeIdx = UBound(g_UriSiwake)
            ' Reserves exactly one slot per row after the current last index. For example, with
            ' UBound 10 and 3 rows, the array grows to 13 and this call fills slots 11 to 13.
            ReDim Preserve g_UriSiwake(iSiwakeIdx + rsWk.Tables(0).Rows.Count)
            '新取引先、キーブレイク
            typGrp.TORISK_CD = "*---Dummy---*"
            typGrp.TAX_PROC_FL = -1
            typGrp.BUKA_DAIJIN_BMN = "*---Dummy---*"

            iWk = 0
            For idx As Integer = 0 To rsWk.Tables(0).Rows.Count - 1
                Dim drWk As DataRow = rsWk.Tables(0).Rows(idx)

                '新取引先、科目ブレイク
                If CStr(drWk.Item("TOKSK_CD")).Trim <> typGrp.TORISK_CD OrElse _
                 CInt(drWk.Item("TAX_PROC_FL")) <> typGrp.TAX_PROC_FL OrElse _
                 CStr(drWk.Item("M28_DAIJIN_BMN")).Trim <> typGrp.BUKA_DAIJIN_BMN Then
                    ' DATA_NO is only ever set to 0 here, so every entry this function writes
                    ' carries DATA_NO 0.
                    typGrp.DATA_NO = 0
                    ' The counter is shared beyond this function, so voucher numbers keep rising
                    ' across calls. Each new customer, tax flag or department group takes the next
                    ' number.
                    _journalSlipNo += 1
                    typGrp.VoucherNo = _journalSlipNo

                    ' Date-specified output dates the voucher with the end date. Daily output uses
                    ' the start date passed through Com06_99toDD.
                    If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                        '伝票作成区分が「日付指定」の時
                        typGrp.VoucherDate = VoucherDateTo.Trim
                    Else
                        '伝票作成区分が「日次」の時
                        typGrp.VoucherDate = Com06_99toDD(VoucherDateFrom.Trim)
                    End If

                    typGrp.TORISK_CD = CStr(drWk.Item("TOKSK_CD")).Trim
                    typGrp.TAX_PROC_FL = CInt(drWk.Item("TAX_PROC_FL"))
                    typGrp.TORISK_DAIJIN_HJO = CStr(drWk.Item("M32_DAIJIN_HJO")).Trim
                    typGrp.BUKA_DAIJIN_BMN = CStr(drWk.Item("M28_DAIJIN_BMN")).Trim
                    '新取引先の明細行を１から始める。
                    iWk = 0
                End If

                '逆仕訳フラグ設定
                If CInt(drWk.Item("SUR_FUGO")) * CInt(drWk.Item("TANKA_FUGO")) = -1 Then
                    '数量と単価の符牒が異符号
                    GyakuSiwakeFlg = True
                ElseIf CInt(drWk.Item("SUR_FUGO")) = 0 AndAlso CInt(drWk.Item("TANKA_FUGO")) = 0 AndAlso CInt(drWk.Item("KNG_FUGO")) = -1 Then
                    '数量・単価なしの時は、金額の符号のみにより判定
                    GyakuSiwakeFlg = True
                Else
                    ' The reverse flag is set when quantity and unit price signs differ (for
                    ' example 1 × -1 = -1). It is also set when both signs are zero and the amount
                    ' sign is -1. Any other combination, such as quantity sign 0 with unit price
                    ' sign 1, leaves it False.
                    GyakuSiwakeFlg = False
                End If

                ' Advances once per row into the slots reserved above, so the slot count and the
                ' row count stay equal.
                iSiwakeIdx += 1              '配列添え字加算（大臣仕訳）
                iWk += 1                   '行インデックス加算
                With g_UriSiwake(iSiwakeIdx)
                    .DATA_NO = typGrp.DATA_NO
                    .DENPYO_YMD = typGrp.VoucherDate
                    .DENPYO_NO = typGrp.VoucherNo
                    .KARI_KMK = drWk.Item("KARI_KMK")
                    ' When the master flag is 1, the customer's sub-code is used, right-aligned to
                    ' width 4 ("12" becomes "  12"). Otherwise the fixed sub-code from the master
                    ' is copied.
                    If CInt(drWk.Item("C84_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = typGrp.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                    Else
                        .KARI_HJO = drWk.Item("C84_KARI_HJO")
                    End If
                    .KARI_ZEI_KMK = drWk.Item("KARI_ZEI_KMK")
                    ' Copies the debit sub-code chosen just above, so this must stay after the
                    ' KARI_HJO assignment.
                    If CInt(drWk.Item("KARI_ZEI_HJO_FL")) = 1 Then
                        .KARI_ZEI_HJO = .KARI_HJO
                    Else
                        .KARI_ZEI_HJO = Space(4)
                    End If
                    ' Department flag 1 takes the group's department right-aligned to width 4;
                    ' with department journaling off, both sides get four spaces.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drWk.Item("C84_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = typGrp.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = drWk.Item("C84_KARI_BMN")
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    ' The debit side always gets a blank tax category and the Exclude tax flag.
                    ' Only the credit side carries DAIJIN_ZEIKBN and a computed tax flag.
                    .KARI_ZEIKBN = C_ZEIKBN_BLANK
                    .KARI_GAK = drWk.Item("KARI_GAK")
                    .KARI_ZEI = drWk.Item("KARI_ZEI")
                    .KARI_ZEI_FL = JournalTaxFlag.Exclude
                    .KASI_KMK = drWk.Item("KASI_KMK")
                    If CInt(drWk.Item("C84_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = typGrp.TORISK_DAIJIN_HJO.Trim.PadLeft(4)
                    Else
                        .KASI_HJO = drWk.Item("C84_KASI_HJO")
                    End If
                    .KASI_ZEI_KMK = drWk.Item("KASI_ZEI_KMK")
                    If CInt(drWk.Item("KASI_ZEI_HJO_FL")) = 1 Then
                        .KASI_ZEI_HJO = .KASI_HJO
                    Else
                        .KASI_ZEI_HJO = Space(4)
                    End If
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drWk.Item("C84_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = typGrp.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = drWk.Item("C84_KASI_BMN")
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_ZEIKBN = drWk.Item("DAIJIN_ZEIKBN")

                    .KASI_GAK = drWk.Item("KASI_GAK")
                    .KASI_ZEI = drWk.Item("KASI_ZEI")
                    ' The credit tax flag depends on the sales transfer kind, the group's tax
                    ' processing flag, the row's tax-line flag and the reverse flag. Because of
                    ' this, GyakuSiwake below receives an entry whose flags already reflect the
                    ' reversal.
                    .KASI_ZEI_FL = GetKasiZeiFl( _
                      g_nUriTenkiKbn, _
                      typGrp.TAX_PROC_FL, _
                      CType(CInt(drWk.Item("ZEIDEN_FL")), genmZeidenFl), GyakuSiwakeFlg)
                    .Summary = CStr(drWk.Item("C84_TEKIYOU")).Trim       '摘要(3枠目)
                    ' When the master text is empty, the summary is built from the last four
                    ' characters of the dates, the customer code and the sub-code. Date-specified
                    ' output shows start～end, and daily output shows the converted start date.
                    If .Summary = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Voucher Then
                            .Summary = Right(VoucherDateFrom, 4) & "～" &
                                       Right(VoucherDateTo, 4) & " " &
                                       Trim(typGrp.TORISK_CD) & " " & _
                                       Trim(typGrp.TORISK_DAIJIN_HJO)
                        Else
                            .Summary = Right(Com06_99toDD(VoucherDateFrom), 4) & " " &
                                       Trim(typGrp.TORISK_CD) & " " & _
                                       Trim(typGrp.TORISK_DAIJIN_HJO)
                        End If
                    End If
                    .FUSEN = drWk.Item("C84_FUSEN")          '付箋NO

                    .DENSI_BUNSYO = CStr(drWk.Item("C84_DENSI_BUNSYO")).Trim       '電子帳簿印字分類

                    ' These entries carry no bill, so the bill, customer name and bank fields are
                    ' cleared rather than left with earlier values.
                    .BillNo = ""                       '手形NO
                    .TEG_SYUBETU = genmDjnTegSyubetu.None '手形種別
                    .BillDate = ""                     '手形期日
                    .TORISK_NM = ""                    '取引先名
                    .BANK_NM = ""                      '銀行名
                    .GyakuSiwakeFlg = GyakuSiwakeFlg
                End With

                '逆仕訳の場合は、貸借入れ替えメソッドをコール
                If g_UriSiwake(iSiwakeIdx).GyakuSiwakeFlg Then
                    ' Swaps the debit and credit sides of the entry just completed, so it must run
                    ' after every field has been filled.
                    GyakuSiwake(g_UriSiwake(iSiwakeIdx))
                End If

                '進捗表示（消費税伝票）
                PI_frmSyori.ShowProgress( _
                  m_Step_ReadWk.StepNo, _
                  m_Step_ReadWk.PbrVal + CInt((idx + 1) * 100 / rsWk.Tables(0).Rows.Count), _
                  m_Step_ReadWk.PbrMax)
                ' Progress for row idx is the step base plus (idx+1)*100/rows; with 4 rows it adds
                ' 25, 50, 75, then 100. DoEvents lets the form repaint and register a cancel
                ' click.
                Application.DoEvents()

                ' Entries already written and voucher numbers already taken remain in place when
                ' the user cancels.
                If PI_frmSyori.CancelClicked Then
                    '中止ボタンが押されていたら、中止とする。
                    ReadWkData_Uri_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ReadWkData_Uri_3_ToriskGrp_Exit
                End If
            Next

            ' Reached only after every row has been written.
            ReadWkData_Uri_3_ToriskGrp = 0

ReadWkData_Uri_3_ToriskGrp_Exit:
        Catch exc As Exception
            ' Adds the name and declaring type of the method at frame 0 to the exception message;
            ' the result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = exc.Message & vbNewLine & vbNewLine & _
             sf.GetMethod.ReflectedType.ToString & vbNewLine & _
             sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or message set
            ' above.
            Try
                If rsWk IsNot Nothing Then
                    rsWk.Dispose()
                    rsWk = Nothing
                End If
            Catch exc As Exception

            End Try

            ' Runs on every exit, including no rows, cancel and exception, so the next step's
            ' progress starts after this step's 100-unit share.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
             m_Step_ReadWk.PbrVal, _
             m_Step_ReadWk.PbrMax)
        End Try

    End Function

End Module
