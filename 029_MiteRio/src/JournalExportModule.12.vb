' Builds the deposit journal entries for the export. It reads the WF21_SIWAKE_NYK work table
' joined to the current company's C81_YAYOI settings and lets SQL total the amounts per voucher
' date, department, voucher class and account pair. Each resulting row is appended as one entry
' after whatever g_NykSiwake already holds. Rows arrive sorted so each voucher date and department
' forms a contiguous group, and SIKIBETU_FL marks every entry as first, middle, last or alone in
' its group. Progress goes to the passed form, which is checked for cancel after each row; the
' result is 0 on success, 15 or -255 on failure, and -100 on cancel.
Option Strict On
Option Explicit On

Partial Module JournalExportModule

    '------------------------------------------------------------------------------------------------------------------------
    '　関数名　：データ読込み
    '　機能　　：債務データを読込み
    '　備考　　：
    '------------------------------------------------------------------------------------------------------------------------
    Private Function ReadWkData_Nyk_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                              ByVal PI_IsAkaTenki As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless one of the 0, 15 or -100 paths is reached, so exceptions and read
        ' errors other than Inv return -255 with a message.
        Dim rtn As Integer = -255
        Dim dbRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim wkDataCnt As Integer
        Dim wkDataCount As Integer
        Dim wkNewGrpFlg As Boolean
        ' Holds the date and department of the group being filled, plus the DATA_NO and DEN_NO
        ' copied into every entry.
        Dim wkGrpKey As typGrpKey

        wkGrpKey = New typGrpKey
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL += "SELECT "
            strSQL += " WK.* "
            strSQL += "FROM "
            strSQL += " ("
            strSQL += "SELECT "
            strSQL += " SW.DEN_YMD, "
            ' Without department splitting, a constant 24-space column keeps M28_YAYOI_BMN present
            ' for the reading loop; trimmed, it compares as empty, so groups then change only on
            ' date.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL += " SW.M28_YAYOI_BMN, "
            Else
                strSQL += " SPACE(24) AS M28_YAYOI_BMN, "
            End If
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.M24_YAYOI_HJO, "
            ' TEG_NO and TEG_YMD are not in GROUP BY, so MAX picks a single value per summed row.
            strSQL += " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL += " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KASI_KMK, "
            strSQL += " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            strSQL += " YSM.KARI_HJO AS C81_KARI_HJO, "
            strSQL += " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            strSQL += " YSM.KARI_BMN AS C81_KARI_BMN, "
            strSQL += " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            strSQL += " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            strSQL += " YSM.KASI_HJO AS C81_KASI_HJO, "
            strSQL += " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            strSQL += " YSM.KASI_BMN AS C81_KASI_BMN, "
            strSQL += " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            strSQL += " YSM.TEKIYOU AS C81_TEKIYOU, "
            strSQL += " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            strSQL += " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            strSQL += " YSM.MEMO AS C81_MEMO, "
            strSQL += " YSM.FUSEN1 AS C81_FUSEN1, "
            strSQL += " YSM.FUSEN2 AS C81_FUSEN2, "
            strSQL += " YSM.TYOUSEI AS C81_TYOUSEI, "
            ' Red-entry mode negates the totals, e.g. KIN rows summing to 1000 come back as -1000.
            If PI_IsAkaTenki Then
                strSQL += " SUM(SW.KIN) * -1 AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                strSQL += " SUM(SW.KIN) AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) AS ZEI "
            End If
            strSQL += "FROM "
            strSQL += " WF21_SIWAKE_NYK AS SW "
            strSQL += " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL += "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Quotes in the company code are doubled so it stays one SQL literal.
            strSQL += "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL += "   YSM.TENKI_KBN = " & CStr(2) & ") "
            strSQL += "WHERE "
            ' Red-entry mode reads only DATA_KBN non-zero rows and normal mode only zero rows, so
            ' the two modes never read the same work rows.
            If PI_IsAkaTenki Then
                strSQL += " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                strSQL += " SW.DATA_KBN = " & CStr(0) & " "
            End If
            strSQL += "GROUP BY "
            strSQL += " SW.DEN_YMD, "
            ' Must list every non-aggregated select column; the constant department column is left
            ' out when splitting is off.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL += " SW.M28_YAYOI_BMN, "
            End If
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.M24_YAYOI_HJO, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KASI_KMK, "
            strSQL += " YSM.KARI_HJO_FL, "
            strSQL += " YSM.KARI_HJO, "
            strSQL += " YSM.KARI_BMN_FL, "
            strSQL += " YSM.KARI_BMN, "
            strSQL += " YSM.KARI_ZEIKBN, "
            strSQL += " YSM.KASI_HJO_FL, "
            strSQL += " YSM.KASI_HJO, "
            strSQL += " YSM.KASI_BMN_FL, "
            strSQL += " YSM.KASI_BMN, "
            strSQL += " YSM.KASI_ZEIKBN, "
            strSQL += " YSM.TEKIYOU, "
            strSQL += " YSM.TORI_TYPE, "
            strSQL += " YSM.SEISEIMOTO, "
            strSQL += " YSM.MEMO, "
            strSQL += " YSM.FUSEN1, "
            strSQL += " YSM.FUSEN2, "
            strSQL += " YSM.TYOUSEI "
            strSQL += ") AS WK "
            strSQL += "WHERE "
            ' Tested on the summed row, so work rows that cancel out across KIN, ZEIOFF and ZEI
            ' together produce no entry at all.
            strSQL += " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "            '突合ずれ調整の行は除く
            strSQL += "ORDER BY "
            ' Date and department must lead the ordering because the loop detects a new group only
            ' by comparing each row with the one before it.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL += " WK.DEN_YMD, WK.M28_YAYOI_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                strSQL += " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If


            ds = New DataSet
            dbRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' Inv returns 15 with no message; any other read failure leaves -255 and sets the
            ' message.
            If dbRtn <> 0 Then
                If dbRtn = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Index of the last existing entry, e.g. 3 entries give 2, so new entries start at 3.
            wkDataCnt = g_NykSiwake.Length - 1

            ' Grows the array by exactly the row count: 3 entries and 5 rows give upper bound 7,
            ' adding slots 3 to 7.
            ReDim Preserve g_NykSiwake(wkDataCnt + ds.Tables(0).Rows.Count)
            ' Keys that no trimmed column value is expected to equal, so the first row always
            ' opens a group.
            wkGrpKey.DEN_YMD = "*---Dummy---*"
            wkGrpKey.BUKA_YAYOI_BMN = "*---Dummy---*"

            wkDataCount = 0
            wkNewGrpFlg = False
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim wkRow As DataRow = ds.Tables(0).Rows(i)
                If CType(wkRow.Item("DEN_YMD"), String).Trim <> wkGrpKey.DEN_YMD _
                 OrElse CType(wkRow.Item("M28_YAYOI_BMN"), String).Trim <> wkGrpKey.BUKA_YAYOI_BMN Then
                    '伝票年月日、部門が変わった場合
                    wkNewGrpFlg = True

                    wkGrpKey.DATA_NO = 0
                    wkGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    wkGrpKey.DEN_YMD = CType(wkRow.Item("DEN_YMD"), String).Trim
                    wkGrpKey.TORISK_CD = ""
                    wkGrpKey.TORISK_YAYOI_HJO = ""
                    wkGrpKey.BUKA_YAYOI_BMN = CType(wkRow.Item("M28_YAYOI_BMN"), String).Trim

                    ' Closes the previous group by re-flagging its last entry; a group of one
                    ' becomes ALONE, a longer one gets LAST.
                    If wkDataCount > 0 Then
                        If wkDataCount = 1 Then
                            '単独
                            g_NykSiwake(wkDataCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            '群終了データ
                            g_NykSiwake(wkDataCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If

                    wkDataCount = 0
                End If

                Dim flgGyakuSiwake As Boolean
                If CType(wkRow.Item("KNG_FUGO"), Integer) = -1 Then
                    '金額符号が -1 の場合は、逆仕訳フラグを立てる
                    flgGyakuSiwake = True
                Else
                    flgGyakuSiwake = False
                End If

                wkDataCnt = wkDataCnt + 1
                wkDataCount = wkDataCount + 1
                With g_NykSiwake(wkDataCnt)
                    '識別フラグの設定
                    If wkNewGrpFlg Then
                        ' Every group's first entry is set FIRST here; if the group ends with one
                        ' entry, the closing step later replaces this with ALONE.
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    ' Every entry gets DATA_NO 0 and the C_DEN_NO_TOTAL voucher number, because
                    ' the group key resets both at each group change.
                    .DATA_NO = wkGrpKey.DATA_NO
                    .DENPYO_NO = CStr(wkGrpKey.DEN_NO)
                    .KESSAN = Space(4)   '期末時以外　パディング(決算一括設定で入力)
                    .DENPYO_YMD = wkGrpKey.DEN_YMD
                    .KARI_KMK = CType(wkRow.Item("KARI_KMK"), String).Trim

                    ' With the flag at 1, the sub-account comes from the work row's M24_YAYOI_HJO;
                    ' otherwise it is left blank.
                    If CType(wkRow.Item("C81_KARI_HJO_FL"), Integer) = 1 Then
                        .KARI_HJO = CType(wkRow.Item("M24_YAYOI_HJO"), String).Trim
                    Else
                        .KARI_HJO = ""
                    End If
                    ' With the flag at 1, the department is the group's own; otherwise it is the
                    ' fixed department stored in C81_YAYOI.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(wkRow.Item("C81_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = Trim(wkGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CType(wkRow.Item("C81_KARI_BMN"), String).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    Dim rtnzeirit As Integer = 0

                    ' Rate looked up by the voucher date with key "A2".
                    rtnzeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "A2", wkGrpKey.DEN_YMD)

                    .KARI_ZEIKBN = CType(wkRow.Item("C81_KARI_ZEIKBN"), String).Trim() & CType(rtnzeirit, String) & "%"
                    ' The rate is appended to the C81 tax class: class "X" at rate 10 gives
                    ' "X10%". A blank class gives just "10%", which is replaced by "対象外".
                    If .KARI_ZEIKBN = CType(rtnzeirit, String) & "%" Then .KARI_ZEIKBN = "対象外"
                    .KARI_GAK = CType(wkRow.Item("KIN"), Decimal)
                    .KARI_ZEI = CType(wkRow.Item("ZEI"), Decimal)

                    .KASI_KMK = CType(wkRow.Item("KASI_KMK"), String).Trim
                    If CType(wkRow.Item("C81_KASI_HJO_FL"), Integer) = 1 Then
                        .KASI_HJO = CType(wkRow.Item("M24_YAYOI_HJO"), String).Trim
                    Else
                        .KASI_HJO = ""
                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(wkRow.Item("C81_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = Trim(wkGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CType(wkRow.Item("C81_KASI_BMN"), String).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    ' Same lookup and class building as the debit side, applied to the credit tax
                    ' class.
                    rtnzeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "A2", wkGrpKey.DEN_YMD)

                    .KASI_ZEIKBN = CType(wkRow.Item("C81_KASI_ZEIKBN"), String).Trim() & CType(rtnzeirit, String) & "%"
                    If .KASI_ZEIKBN = CType(rtnzeirit, String) & "%" Then .KASI_ZEIKBN = "対象外"
                    .KASI_GAK = CType(wkRow.Item("KIN"), Decimal)    '貸方金額は必ず税込なので、借方金額にも「KIN」をセット
                    .KASI_ZEI = 0

                    .TEKIYOU = CType(wkRow.Item("C81_TEKIYOU"), String).Trim()
                    ' When C81_YAYOI has no description, one is built from the voucher date in
                    ' Com06's SLASH_YMD format, a space, and the trimmed DENKU_RM.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = Com06.ToYMDFormat(wkGrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CType(wkRow.Item("DENKU_RM"), String).Trim()
                    End If
                    .BANGOU = CType(wkRow.Item("TEG_NO"), String).Trim
                    .KIJITU = CType(wkRow.Item("TEG_YMD"), String).Trim

                    .TORI_TYPE = CType(wkRow.Item("C81_TORI_TYPE"), Integer)
                    .SEISEIMOTO = CType(wkRow.Item("C81_SEISEIMOTO"), String).Trim
                    .MEMO = CType(wkRow.Item("C81_MEMO"), String).Trim
                    .FUSEN1 = CType(wkRow.Item("C81_FUSEN1"), Integer)
                    .FUSEN2 = CType(wkRow.Item("C81_FUSEN2"), Integer)
                    .TYOUSEI = CType(wkRow.Item("C81_TYOUSEI"), String).Trim

                    '逆仕訳フラグの設定
                    .GyakuSiwakeFlg = flgGyakuSiwake
                    ' GyakuSiwake runs only after every field is filled, so it works on the
                    ' complete entry.
                    If g_NykSiwake(wkDataCnt).GyakuSiwakeFlg = True Then
                        '逆仕訳フラグが立っていた場合、各種処理を実行(借貸逆転、金額符号 「-1」→ 「 1」に調整)
                        GyakuSiwake(g_NykSiwake(wkDataCnt))
                    End If

                    ' Cleared so that the later rows of the same group are flagged MIDDLE.
                    wkNewGrpFlg = False

                End With

                ' Adds 0 to 100 to the step's base value across the rows, e.g. with 3 rows the
                ' first adds CInt(33.33) = 33; with no rows the loop never runs, so nothing is
                ' divided by zero.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / ds.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' Lets the form handle its cancel button before the flag is read.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    ' Entries already written stay in g_NykSiwake, and the closing flag step after
                    ' the loop is skipped.
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            '最後に登録したものが最後の全体フラグ
            If wkDataCount > 0 Then
                ' After the loop, the final group is closed the same way as at each group change.
                If wkDataCount = 1 Then
                    '単独
                    g_NykSiwake(wkDataCnt).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    '群終了データ
                    g_NykSiwake(wkDataCnt).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is this function, so the message names this module and method.
            Dim wkST As New StackTrace()
            Dim wkSF As StackFrame = wkST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & wkSF.GetMethod.ReflectedType.ToString & vbCrLf _
                      & wkSF.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the result or the message.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Runs on every path, so the step's base always advances by a full 100 even after an
            ' error or cancel.
            m_Step_ReadWk.PbrVal = CInt(m_Step_ReadWk.PbrVal + 100)
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
        Return rtn
    End Function


End Module
