' Reads the purchase journal work table for transfer kind 4, sums its amounts per journal pattern
' and appends one export entry per summed row to the shared g_SirSiwake array. The function builds
' one grouped SQL query and runs it through FK01.gcnnMain. It then walks the result rows in sort
' order and groups consecutive rows by department, marking each entry as first, middle, last or
' alone. A red-transfer call reads the rows with non-zero DATA_KBN and negates every sum. Each
' call appends after whatever the array already holds, and the processing form gets progress
' updates and can cancel between rows.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors


Imports MiteRio.FKCom01Def
Imports MiteRio.FKDef
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Module JournalExportModule

    '==============================================================================
    '   概要：ﾜｰｸテーブルから読込む
    '   詳細：仕入伝票(転記区分:4)の場合、金額の符号を逆転し、金額を集計する
    '   備考：
    '==============================================================================
    Private Function ReadWkData_Sir_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, _
                              ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim iRetCode As Com01Def.Com01Err
        Dim sSQL As String
        Dim dsData As DataSet = Nothing
        Dim nCnt As Integer

        ' Holds the current department group's header values, which are copied into every entry of
        ' that group.
        Dim rowSirGrp As typGrpKey
        ' Counts the entries written in the current group, so that closing the group can choose
        ' ALONE for one entry or LAST for more.
        Dim iLoopCount As Integer
        ' True only for the first row after a department change, so only that entry is marked
        ' FIRST.
        Dim bDataNoTotal As Boolean

        Dim bGyakuSiwake As Boolean

        rowSirGrp = New typGrpKey

        Try

            ' Result codes are 0 on success, 15 when the adapter returns Com01Err.Inv and -100 on
            ' cancel. This -255 remains for any other read failure or exception, with PO_ErrMsg
            ' holding the text.
            ReadWkData_Sir_4_Gokei = -255
            PO_ErrMsg = ""
            sSQL = ""

            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " WK.* "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " ("
            sSQL = sSQL & "SELECT "
            ' With department output off, a 24-space constant replaces the department column and
            ' is left out of GROUP BY. After Trim it is empty on every row, so the loop treats the
            ' whole result as one group.
            If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_YAYOI_BMN, "
            Else
                sSQL = sSQL & " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.ZEIDEN_FL, "
            sSQL = sSQL & " SW.GENKAKE_FL, "
            sSQL = sSQL & " SW.SUR_FUGO, "
            sSQL = sSQL & " SW.TANKA_FUGO, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.KAZEI_CD, "
            sSQL = sSQL & " SW.ZEIRIT, "
            sSQL = sSQL & " SW.M52_KARI_KMK, "
            sSQL = sSQL & " SW.M52_KARI_HJO_FL, "
            sSQL = sSQL & " SW.M52_KARI_HJO, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            sSQL = sSQL & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            sSQL = sSQL & " YSM.KARI_HJO AS C81_KARI_HJO, "
            sSQL = sSQL & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            sSQL = sSQL & " YSM.KARI_BMN AS C81_KARI_BMN, "
            sSQL = sSQL & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            sSQL = sSQL & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            sSQL = sSQL & " YSM.KASI_HJO AS C81_KASI_HJO, "
            sSQL = sSQL & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            sSQL = sSQL & " YSM.KASI_BMN AS C81_KASI_BMN, "
            sSQL = sSQL & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            sSQL = sSQL & " YSM.TEKIYOU AS C81_TEKIYOU, "
            sSQL = sSQL & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            sSQL = sSQL & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            sSQL = sSQL & " YSM.MEMO AS C81_MEMO, "
            sSQL = sSQL & " YSM.FUSEN1 AS C81_FUSEN1, "
            sSQL = sSQL & " YSM.FUSEN2 AS C81_FUSEN2, "
            sSQL = sSQL & " YSM.TYOUSEI AS C81_TYOUSEI, "
            sSQL = sSQL & " YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, "
            sSQL = sSQL & " YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, "

            ' For a red transfer every sum is multiplied by -1. For example, KIN values 1000 and
            ' 500 in one group give -1500.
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
            sSQL = sSQL & " WF21_SIWAKE_SIR AS SW "
            sSQL = sSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            sSQL = sSQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the code stays inside the SQL
            ' literal.
            sSQL = sSQL & "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            sSQL = sSQL & "   YSM.TENKI_KBN = " & CStr(4) & ") "
            ' The LEFT JOIN keeps purchase rows that have no tax-master match, and ISNULL then
            ' reports their ZEIRIT_KBN as 0.
            sSQL = sSQL & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            sSQL = sSQL & "  (SW.KAZEI_CD = M01H.KAZEI ) "

            sSQL = sSQL & "WHERE "

            ' Only rows with KEIJO_FL 1 are read. A row is excluded only when all three tests
            ' hold: TAX_PROC_FL 1 or 3, ZEI 0 and ZEIDEN_FL 1. So TAX_PROC_FL 3 with ZEI 0 and
            ' ZEIDEN_FL 1 is dropped, while the same row with ZEI 5 is kept.
            sSQL = sSQL & " SW.KEIJO_FL = " & CStr(1) & " AND "

            sSQL = sSQL & " NOT (SW.TAX_PROC_FL IN ( " & _
                                CStr(1) & ", " & _
                                CStr(3) & ") AND " & _
                                " SW.ZEI = 0 AND SW.ZEIDEN_FL = " & CStr(1) & ") AND "

            ' The two modes read disjoint rows: red transfer takes DATA_KBN other than 0, and
            ' normal transfer takes only DATA_KBN 0.
            If PI_IsAkaTenki = True Then
                sSQL = sSQL & " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                sSQL = sSQL & " SW.DATA_KBN = " & CStr(0) & " "
            End If

            ' Every non-aggregate column of the select is listed here. ZEIRIT_KBN is grouped on
            ' its raw value, so rows with NULL form one group that is reported as 0.
            sSQL = sSQL & "GROUP BY "
            If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " SW.M28_YAYOI_BMN, "
            End If
            sSQL = sSQL & " SW.DENKU_CD, "
            sSQL = sSQL & " SW.DENKU_RM, "
            sSQL = sSQL & " SW.ZEIDEN_FL, "
            sSQL = sSQL & " SW.GENKAKE_FL, "
            sSQL = sSQL & " SW.SUR_FUGO, "
            sSQL = sSQL & " SW.TANKA_FUGO, "
            sSQL = sSQL & " SW.KNG_FUGO, "
            sSQL = sSQL & " SW.KAZEI_CD, "
            sSQL = sSQL & " SW.ZEIRIT, "
            sSQL = sSQL & " SW.M52_KARI_KMK, "
            sSQL = sSQL & " SW.M52_KARI_HJO_FL, "
            sSQL = sSQL & " SW.M52_KARI_HJO, "
            sSQL = sSQL & " SW.KARI_KMK, "
            sSQL = sSQL & " SW.KASI_KMK, "
            sSQL = sSQL & " M01H.ZEIRIT_KBN, "
            sSQL = sSQL & " YSM.KARI_ZEI_ZERO_FL, "
            sSQL = sSQL & " YSM.KASI_ZEI_ZERO_FL, "
            sSQL = sSQL & " YSM.KARI_HJO_FL, "
            sSQL = sSQL & " YSM.KARI_HJO, "
            sSQL = sSQL & " YSM.KARI_BMN_FL, "
            sSQL = sSQL & " YSM.KARI_BMN, "
            sSQL = sSQL & " YSM.KARI_ZEIKBN, "
            sSQL = sSQL & " YSM.KASI_HJO_FL, "
            sSQL = sSQL & " YSM.KASI_HJO, "
            sSQL = sSQL & " YSM.KASI_BMN_FL, "
            sSQL = sSQL & " YSM.KASI_BMN, "
            sSQL = sSQL & " YSM.KASI_ZEIKBN, "
            sSQL = sSQL & " YSM.TEKIYOU, "
            sSQL = sSQL & " YSM.TORI_TYPE, "
            sSQL = sSQL & " YSM.SEISEIMOTO, "
            sSQL = sSQL & " YSM.MEMO, "
            sSQL = sSQL & " YSM.FUSEN1, "
            sSQL = sSQL & " YSM.FUSEN2, "
            sSQL = sSQL & " YSM.TYOUSEI "
            sSQL = sSQL & ") AS WK "

            sSQL = sSQL & "WHERE "
            ' Groups whose four debit and credit sums are all zero are dropped, tested after any
            ' negation. KIN, ZEIOFF, ZEI and IKKATUZEI are not part of this test.
            sSQL = sSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            ' The loop forms groups from consecutive rows with the same department, so department
            ' must be the first sort key. Without department output, rows are ordered by credit
            ' account and then voucher kind.
            sSQL = sSQL & "ORDER BY "
            If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                sSQL = sSQL & " WK.M28_YAYOI_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSQL = sSQL & " WK.KASI_KMK, WK.DENKU_CD "
            End If

            dsData = New DataSet
            iRetCode = FK01.gcnnMain.ExecuteAdapter(sSQL, dsData, "")
            ' Inv returns 15 and leaves PO_ErrMsg empty. Any other failure keeps -255 and sets the
            ' message.
            If iRetCode <> Com01Def.Com01Err.Ok Then
                If iRetCode = Com01Def.Com01Err.Inv Then
                    ReadWkData_Sir_4_Gokei = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(仕入)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            '仕入仕訳リストの最後のデータを取得
            nCnt = g_SirSiwake.Length - 1

            '仕入金額分、配列を拡張する
            ReDim Preserve g_SirSiwake(nCnt + dsData.Tables(0).Rows.Count)

            ' Seeding the department with this value makes the first row differ from it, so a
            ' group header is always built before any entry is written.
            rowSirGrp.BUKA_YAYOI_BMN = "*---Dummy---*"

            iLoopCount = 0
            bDataNoTotal = False

            'ＤＢよりデータ取得
            '   データ毎に出力タイプを決定。
            '　 １レコードづつの処理は必ずレコードの最後で行う。
            For iRow As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                Dim drRow As DataRow = dsData.Tables(0).Rows(iRow)

                ' On a department change the header is reset. Every entry of the new group shares
                ' DATA_NO 0 and the C_DEN_NO_TOTAL voucher number.
                If CStr(drRow("M28_YAYOI_BMN")).Trim <> rowSirGrp.BUKA_YAYOI_BMN Then
                    bDataNoTotal = True

                    rowSirGrp.DATA_NO = 0
                    rowSirGrp.DEN_NO = C_DEN_NO_TOTAL
                    ' Voucher-date output uses the To date as stored. Any other output timing
                    ' converts the From date.
                    If g_nSyutuKjn = genmSyutuKjn.Den Then
                        rowSirGrp.DEN_YMD = CStr(VoucherDateTo).Trim
                    Else
                        rowSirGrp.DEN_YMD = Com06.Com06_99toDD(CStr(VoucherDateFrom).Trim)        '計上
                    End If
                    rowSirGrp.TORISK_CD = ""
                    rowSirGrp.TAX_PROC_FL = CType(-1, genmTaxProcFl)
                    rowSirGrp.TORISK_YAYOI_HJO = ""
                    rowSirGrp.BUKA_YAYOI_BMN = CStr(drRow("M28_YAYOI_BMN")).Trim

                    'ゼロ金額スキップした個数がレコード内のデータ数と異なっているか？
                    If iLoopCount > 0 Then
                        ' nCnt has not been advanced yet, so it still points at the previous
                        ' group's last entry. One entry there turns its FIRST into ALONE, and two
                        ' or more make that entry LAST.
                        If iLoopCount = 1 Then
                            g_SirSiwake(nCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_SirSiwake(nCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If
                    iLoopCount = 0
                End If

                'ゼロ金額の場合のスキップに対応するため
                '実際のレコードを読み込むまで、識別フラグのセットを待つ
                If (CInt(drRow("SUR_FUGO")) * CInt(drRow("TANKA_FUGO"))) = -1 Then
                    bGyakuSiwake = True
                ElseIf CInt(drRow("SUR_FUGO")) = 0 _
                        AndAlso CInt(drRow("TANKA_FUGO")) = 0 _
                        AndAlso CInt(drRow("KNG_FUGO")) = -1 Then
                    bGyakuSiwake = True
                Else
                    bGyakuSiwake = False
                End If

                ' nCnt starts at the old upper bound, and the ReDim added one slot per result row.
                ' For example, 5 existing entries (upper bound 4) and 3 rows give an upper bound
                ' of 7, and the rows fill indexes 5, 6 and 7.
                nCnt = nCnt + 1
                iLoopCount = iLoopCount + 1

                With g_SirSiwake(nCnt)

                    ' These marks are provisional: when the group closes, its last entry is
                    ' overwritten with LAST or ALONE.
                    If bDataNoTotal = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If
                    .DATA_NO = rowSirGrp.DATA_NO                            '処理区分２の日付用インデックス
                    .DENPYO_NO = CStr(rowSirGrp.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = rowSirGrp.DEN_YMD

                    ' Voucher kind 114 takes its debit account from the M52 columns and keeps a
                    ' sub-account only when M52_KARI_HJO_FL is 1. Every other kind uses KARI_KMK
                    ' with no sub-account.
                    If CStr(drRow("DENKU_CD")).Trim = "114" Then
                        .KARI_KMK = CStr(drRow("M52_KARI_KMK")).Trim
                        If CInt(drRow("M52_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(drRow("M52_KARI_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                    Else
                        .KARI_KMK = CStr(drRow("KARI_KMK")).Trim
                        .KARI_HJO = ""
                    End If
                    If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' A flag of 1 uses the group's department code. Otherwise the fixed
                        ' department from C81_YAYOI is used.
                        If CInt(drRow("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(rowSirGrp.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(drRow("C81_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' The tax-processing value passed here is the group header's -1, not a value
                    ' read from the row.
                    .KARI_ZEIKBN = GetKariZeiKbn(g_nSirTenkiKbn, rowSirGrp.TAX_PROC_FL, CType(CInt(drRow("ZEIRIT_KBN")), genmZeiRitKbn), CInt(drRow("ZEIRIT")), CType(CInt(drRow("ZEIDEN_FL")), genmZeidenFl), bGyakuSiwake)

                    .KARI_GAK = CDec(drRow("KARI_GAK"))
                    ' A non-zero C81 flag forces the debit tax to 0, while KARI_GAK keeps the
                    ' summed amount.
                    If CInt(drRow("C81_KARI_ZEI_ZERO_FL")) <> 0 Then
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CDec(drRow("KARI_ZEI"))
                    End If

                    .KASI_KMK = CStr(drRow("KASI_KMK")).Trim
                    .KASI_HJO = ""
                    If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drRow("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(rowSirGrp.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(drRow("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    ' The credit tax kind is always the fixed text, and the credit tax amount is
                    ' copied as summed.
                    .KASI_ZEIKBN = "対象外"
                    .KASI_GAK = CDec(drRow("KASI_GAK"))
                    .KASI_ZEI = CDec(drRow("KASI_ZEI"))

                    .TEKIYOU = CStr(drRow("C81_TEKIYOU")).Trim
                    ' Without a C81 summary the text is built from the last four characters of the
                    ' dates plus DENKU_RM. For example, dates ending 0401 and 0430 with DENKU_RM
                    ' 仕入 give "0401～0430 仕入" for voucher-date output.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            .TEKIYOU = Right(CStr(VoucherDateFrom), 4) & "～" & Right(CStr(VoucherDateTo), 4) & " " & CStr(drRow("DENKU_RM")).Trim
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(drRow("DENKU_RM")).Trim
                        End If
                    End If
                    ' The number and due-date fields are always ten blanks.
                    .BANGOU = Space(10)
                    .KIJITU = Space(10)
                    .TORI_TYPE = CInt(drRow("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(drRow("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(drRow("C81_MEMO")).Trim
                    .FUSEN1 = CInt(drRow("C81_FUSEN1"))
                    .FUSEN2 = CInt(drRow("C81_FUSEN2"))

                    .TYOUSEI = CStr(drRow("C81_TYOUSEI")).Trim

                    .GyakuSiwakeFlg = bGyakuSiwake

                    ' GyakuSiwake runs only after every field is filled, so it receives the
                    ' completed entry.
                    If g_SirSiwake(nCnt).GyakuSiwakeFlg = True Then
                        Call GyakuSiwake(g_SirSiwake(nCnt))
                    End If

                End With
                ' Cleared so that the later rows of the same group are marked MIDDLE.
                bDataNoTotal = False

                ' The bar moves from PbrVal toward PbrVal+100 as rows are processed. With 3 rows,
                ' the first row adds CInt(33.33) = 33 and the last row adds 100.
                Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((iRow + 1) * 100) / dsData.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form handle a cancel click. Cancelling returns -100, leaves
                ' the entries already written in the enlarged array and still runs the Finally
                ' block.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sir_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            'ゼロ金額の数が行データ数と異なっていた場合
            'レコードの一番最後に処理する。
            If iLoopCount > 0 Then
                ' The last group has no later department change to close it, so it is closed here
                ' using the same ALONE or LAST rule.
                If iLoopCount = 1 Then
                    g_SirSiwake(nCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_SirSiwake(nCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ReadWkData_Sir_4_Gokei = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message gives its type and name
            ' after the exception text. The result stays -255.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            ' Errors during disposal are swallowed, so they cannot replace the result or the
            ' message already set.
            Try
                If Not dsData Is Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Every exit path adds 100 to PbrVal, whether success, cancel, read failure or
            ' exception, so the next read step starts from the same base.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

End Module
