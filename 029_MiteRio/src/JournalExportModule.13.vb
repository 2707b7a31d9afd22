' Reads incoming-payment rows from the WF21_SIWAKE_NYK work table and joins them with the
' C81_YAYOI settings for the current company. It sums the rows per customer (and per department
' when department splitting is on) and appends one journal record per summed row to the shared
' g_NykSiwake array. Records of the same customer/department group are marked through SIKIBETU_FL
' as first, middle and last, or alone when the group has one record. The caller's form gets
' progress updates and can cancel the loop. The result is 0 on success, 15 when there is no data,
' -100 on cancel, or -255 with PO_ErrMsg filled.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Module JournalExportModule

    '---------------------------------------------------------------------------------------
    ' 方法     :  弥生会計 帳票出力
    '---------------------------------------------------------------------------------------

    '「2110」「2100」「2101」は、それぞれの項目の最初・中間・最後のマーカーであり、
    '「2111」は最初に位置しながら最後でもある項目についているマーカーである。

    '項目「入金」仕分けマーカー


    '---------------------------------------------------------------------------------------
    ' 方法     :  入金抽出条件（C81_YAYOI）をもとに
    '           :  仕訳情報（弥生仕訳ワーク）を読み込む
    '---------------------------------------------------------------------------------------
    Private Function ReadWkData_Nyk_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                                        ByVal PI_IsAkaTenki As Boolean,         '赤訂正分は True を指定
                                                        ByRef PO_ErrMsg As String _
                                                        ) As Integer

        ' Stays -255 when the query fails for a reason other than no data, or when an exception is
        ' caught, so the caller can tell these cases from the warning and cancel codes.
        ReadWkData_Nyk_3_ToriskGrp = -255

        Dim ret As Com01Def.Com01Err
        Dim s_sql As String
        Dim ds As DataSet = Nothing
        Dim i As Integer
        Dim nIdx As Integer
        Dim bFirstDen As Boolean

        Dim kGrp As typGrpKey

        Dim ii As Integer
        Dim bMinus As Boolean

        Try

            ' Clears every field of the group key before the sentinel values are set below.
            kGrp = Nothing

            PO_ErrMsg = ""

            'SQL文の作成
            s_sql = ""
            s_sql = s_sql & "SELECT "
            s_sql = s_sql & " WK.* "
            s_sql = s_sql & "FROM "
            s_sql = s_sql & " ("
            s_sql = s_sql & "SELECT "
            s_sql = s_sql & " SW.TOKSK_CD, "
            s_sql = s_sql & " SW.M32_YAYOI_HJO, "

            ' With department splitting on, the real department column is selected and grouped on.
            ' Otherwise a constant 24-space column is selected instead, which trims to an empty
            ' string, so grouping further down runs on the customer alone.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                s_sql = s_sql & " SW.M28_YAYOI_BMN, "
            Else
                s_sql = s_sql & " SPACE(24) AS M28_YAYOI_BMN, "
            End If

            s_sql = s_sql & " SW.DENKU_CD, "
            s_sql = s_sql & " SW.DENKU_RM, "
            s_sql = s_sql & " SW.KNG_FUGO, "
            s_sql = s_sql & " SW.M24_YAYOI_HJO, "
            s_sql = s_sql & " MAX(SW.TEG_NO) AS TEG_NO, "
            s_sql = s_sql & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            s_sql = s_sql & " SW.KARI_KMK, "
            s_sql = s_sql & " SW.KASI_KMK, "
            s_sql = s_sql & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            s_sql = s_sql & " YSM.KARI_HJO AS C81_KARI_HJO, "
            s_sql = s_sql & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            s_sql = s_sql & " YSM.KARI_BMN AS C81_KARI_BMN, "
            s_sql = s_sql & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            s_sql = s_sql & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            s_sql = s_sql & " YSM.KASI_HJO AS C81_KASI_HJO, "
            s_sql = s_sql & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            s_sql = s_sql & " YSM.KASI_BMN AS C81_KASI_BMN, "
            s_sql = s_sql & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            s_sql = s_sql & " YSM.TEKIYOU AS C81_TEKIYOU, "
            s_sql = s_sql & " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            s_sql = s_sql & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            s_sql = s_sql & " YSM.MEMO AS C81_MEMO, "
            s_sql = s_sql & " YSM.FUSEN1 AS C81_FUSEN1, "
            s_sql = s_sql & " YSM.FUSEN2 AS C81_FUSEN2, "
            s_sql = s_sql & " YSM.TYOUSEI AS C81_TYOUSEI, "

            ' For red corrections the summed amounts are negated here, so every field copied from
            ' KIN and ZEI below already carries the reversed sign.
            If PI_IsAkaTenki = True Then
                s_sql = s_sql & " SUM(SW.KIN) * -1 AS KIN, "
                s_sql = s_sql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                s_sql = s_sql & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                s_sql = s_sql & " SUM(SW.KIN) AS KIN, "
                s_sql = s_sql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                s_sql = s_sql & " SUM(SW.ZEI) AS ZEI "
            End If

            s_sql = s_sql & "FROM "
            s_sql = s_sql & " WF21_SIWAKE_NYK AS SW "
            s_sql = s_sql & " INNER JOIN C81_YAYOI AS YSM ON "
            s_sql = s_sql & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled because the code is placed inside a
            ' SQL string literal. The join keeps only settings rows of the current company.
            s_sql = s_sql & "   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            s_sql = s_sql & "   YSM.TENKI_KBN = " & 3 & ") "
            s_sql = s_sql & "WHERE "

            ' Red-correction mode takes every row whose DATA_KBN is not 0, and normal mode takes
            ' only the rows where it is 0, so the two calls never read the same work rows.
            If PI_IsAkaTenki = True Then
                s_sql = s_sql & " SW.DATA_KBN <> " & 0 & " "
            Else
                s_sql = s_sql & " SW.DATA_KBN = " & 0 & " "
            End If

            s_sql = s_sql & "GROUP BY "
            s_sql = s_sql & " SW.TOKSK_CD, "
            s_sql = s_sql & " SW.M32_YAYOI_HJO, "

            ' Matches the SELECT branch above: the department column is grouped on only when it is
            ' actually selected.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                s_sql = s_sql & " SW.M28_YAYOI_BMN, "
            End If

            s_sql = s_sql & " SW.DENKU_CD, "
            s_sql = s_sql & " SW.DENKU_RM, "
            s_sql = s_sql & " SW.KNG_FUGO, "
            s_sql = s_sql & " SW.M24_YAYOI_HJO, "
            s_sql = s_sql & " SW.KARI_KMK, "
            s_sql = s_sql & " SW.KASI_KMK, "
            s_sql = s_sql & " YSM.KARI_HJO_FL, "
            s_sql = s_sql & " YSM.KARI_HJO, "
            s_sql = s_sql & " YSM.KARI_BMN_FL, "
            s_sql = s_sql & " YSM.KARI_BMN, "
            s_sql = s_sql & " YSM.KARI_ZEIKBN, "
            s_sql = s_sql & " YSM.KASI_HJO_FL, "
            s_sql = s_sql & " YSM.KASI_HJO, "
            s_sql = s_sql & " YSM.KASI_BMN_FL, "
            s_sql = s_sql & " YSM.KASI_BMN, "
            s_sql = s_sql & " YSM.KASI_ZEIKBN, "
            s_sql = s_sql & " YSM.TEKIYOU, "
            s_sql = s_sql & " YSM.TORI_TYPE, "
            s_sql = s_sql & " YSM.SEISEIMOTO, "
            s_sql = s_sql & " YSM.MEMO, "
            s_sql = s_sql & " YSM.FUSEN1, "
            s_sql = s_sql & " YSM.FUSEN2, "
            s_sql = s_sql & " YSM.TYOUSEI "
            s_sql = s_sql & ") AS WK "
            s_sql = s_sql & "WHERE "
            ' Drops summed rows whose amount, tax-excluded amount and tax are all zero, so rows
            ' that cancel each other out produce no journal record.
            s_sql = s_sql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            'ORDER BY
            s_sql = s_sql & "ORDER BY "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                ' The order starts with the same columns as the group key checked in the loop.
                ' That check only compares each row with the one before it, so with any other
                ' order one customer/department could be split into several groups.
                s_sql = s_sql & " WK.TOKSK_CD, WK.M28_YAYOI_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                s_sql = s_sql & " WK.TOKSK_CD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            ds = New DataSet

            ret = gcnnMain.ExecuteAdapter(s_sql, ds, "")

            If ret <> Com01Def.Com01Err.Ok Then

                ' An Inv result means no matching rows. It returns the warning code 15 with an
                ' empty message and leaves g_NykSiwake untouched.
                If ret = Com01Def.Com01Err.Inv Then
                    'ワーニング(該当データなし)
                    ReadWkData_Nyk_3_ToriskGrp = 15
                    GoTo proc_exit
                End If

                PO_ErrMsg = "弥生仕訳ワーク(入金)の読み込みに失敗しました。"
                GoTo proc_exit

            End If

            ' i is the last index already filled, and the array is grown by the row count so new
            ' records are appended after earlier ones. For example, a length of 5 and 3 rows gives
            ' an upper bound of 7, and the new records go into indices 5 to 7.
            i = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(i + ds.Tables(0).Rows.Count)

            'グルーピング

            kGrp.TORISK_CD = "*---Dummy---*"
            ' Sentinel values that no trimmed database value is expected to equal, so the first
            ' row always opens a new group.
            kGrp.BUKA_YAYOI_BMN = "*---Dummy---*"

            nIdx = 0
            bFirstDen = False

            For ii = 0 To ds.Tables(0).Rows.Count - 1

                Dim dr As DataRow = ds.Tables(0).Rows(ii)

                ' A change in either the customer or the department starts a new group. That sets
                ' bFirstDen so the next record gets the FIRST marker.
                If CStr(dr.Item("TOKSK_CD")).Trim() <> kGrp.TORISK_CD _
                        OrElse CStr(dr.Item("M28_YAYOI_BMN")).Trim() <> kGrp.BUKA_YAYOI_BMN Then

                    bFirstDen = True

                    ' Every record gets the same data number and the total voucher number, and the
                    ' entry date is fixed once per group.
                    kGrp.DATA_NO = 0
                    kGrp.DEN_NO = C_DEN_NO_TOTAL

                    ' For a voucher-date run the entry date is the To date; otherwise
                    ' the From date is passed through Com06_99toDD.
                    If g_nSyutuKjn = genmSyutuKjn.Den Then
                        kGrp.DEN_YMD = VoucherDateTo.Trim()
                    Else
                        kGrp.DEN_YMD = Com06_99toDD(VoucherDateFrom.Trim())
                    End If

                    kGrp.TORISK_CD = CStr(dr.Item("TOKSK_CD")).Trim()
                    kGrp.TORISK_YAYOI_HJO = CStr(dr.Item("M32_YAYOI_HJO")).Trim()
                    kGrp.BUKA_YAYOI_BMN = CStr(dr.Item("M28_YAYOI_BMN")).Trim()

                    ' Closes the previous group before the counter resets, by overwriting the
                    ' marker on its final record at index i. For example, a group of 3 ends FIRST,
                    ' MIDDLE, LAST, while a group of 1 has its FIRST replaced by ALONE.
                    If nIdx > 0 Then
                        If nIdx = 1 Then
                            g_NykSiwake(i).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_NykSiwake(i).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If

                    nIdx = 0

                End If

                ' A KNG_FUGO of -1 flags the record for GyakuSiwake once all its fields are
                ' filled.
                If CInt(dr.Item("KNG_FUGO")) = -1 Then
                    bMinus = True
                Else
                    bMinus = False
                End If

                i = i + 1
                nIdx = nIdx + 1

                With g_NykSiwake(i)

                    If bFirstDen = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    .DATA_NO = kGrp.DATA_NO
                    .DENPYO_NO = kGrp.DEN_NO
                    .KESSAN = Space(4)

                    .DENPYO_YMD = kGrp.DEN_YMD

                    '借方科目
                    .KARI_KMK = CStr(dr.Item("KARI_KMK")).Trim()

                    '借方補助科目
                    If CInt(dr.Item("C81_KARI_HJO_FL")) = 1 Then

                        Select Case CStr(dr.Item("DENKU_CD")).Trim()
                            ' For the voucher types in this list the debit sub-account comes from
                            ' the row's own M24_YAYOI_HJO. Any other type uses the customer's
                            ' sub-account from the group key.
                            Case "613", "610", "611", "614", "683", "680", "681", "684", "61D", "61F", "61W", "61X"
                                .KARI_HJO = CStr(dr.Item("M24_YAYOI_HJO")).Trim()

                            Case Else
                                .KARI_HJO = Trim(kGrp.TORISK_YAYOI_HJO)
                        End Select
                    Else
                        .KARI_HJO = CStr(dr.Item("C81_KARI_HJO")).Trim()
                    End If

                    '借方部門
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then

                        ' A flag of 1 takes the group's department, and any other value takes the
                        ' fixed department from C81_YAYOI.
                        If CInt(dr.Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(kGrp.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(dr.Item("C81_KARI_BMN")).Trim()
                        End If

                    Else
                        .KARI_BMN = ""
                    End If

                    '借方課税区分
                    Dim dbl_Zeiritu As Integer = 0
                    ' The rate is looked up for the group's entry date, so every record in a group
                    ' uses the same rate.
                    dbl_Zeiritu = FK14_GetZeirit(m_KazeiAll, "A2", kGrp.DEN_YMD)

                    '借方課税区分
                    .KARI_ZEIKBN = CStr(dr.Item("C81_KARI_ZEIKBN")).Trim() & dbl_Zeiritu & "%"
                    ' If the C81 tax category is blank, the joined text is only the rate and
                    ' percent sign (for example "8%"), and it is replaced with 対象外.
                    If .KARI_ZEIKBN = dbl_Zeiritu & "%" Then
                        .KARI_ZEIKBN = "対象外"
                    End If

                    '借方金額
                    .KARI_GAK = CDec(dr.Item("KIN"))
                    .KARI_ZEI = CDec(dr.Item("ZEI"))
                    '貸方科目
                    .KASI_KMK = CStr(dr.Item("KASI_KMK")).Trim()

                    '貸方補助科目
                    If CInt(dr.Item("C81_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = Trim(kGrp.TORISK_YAYOI_HJO)
                    Else
                        .KASI_HJO = CStr(dr.Item("C81_KASI_HJO")).Trim()
                    End If

                    '貸方部門
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then

                        If CInt(dr.Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(kGrp.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(dr.Item("C81_KASI_BMN")).Trim()
                        End If

                    Else
                        .KASI_BMN = ""
                    End If

                    '貸方課税区分
                    dbl_Zeiritu = FK14_GetZeirit(m_KazeiAll, "A2", kGrp.DEN_YMD)

                    '貸方課税区分
                    .KASI_ZEIKBN = CStr(dr.Item("C81_KASI_ZEIKBN")).Trim() & dbl_Zeiritu & "%"
                    ' Same blank-category rule as on the debit side.
                    If .KASI_ZEIKBN = dbl_Zeiritu & "%" Then
                        .KASI_ZEIKBN = "対象外"
                    End If

                    '貸方金額
                    .KASI_GAK = CDec(dr.Item("KIN"))
                    .KASI_ZEI = 0

                    .TEKIYOU = CStr(dr.Item("C81_TEKIYOU")).Trim()

                    ' When no description is configured, a default is built from the last four
                    ' characters of the From date (voucher-date runs add the To date after ～),
                    ' then the customer code and sub-account.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.Den Then
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & Trim(kGrp.TORISK_CD) & " " & Trim(kGrp.TORISK_YAYOI_HJO)
                        Else
                            .TEKIYOU = Right(VoucherDateFrom, 4) & " " & Trim(kGrp.TORISK_CD) & " " & Trim(kGrp.TORISK_YAYOI_HJO)
                        End If
                    End If


                    ' These come from MAX in the query, so a summed row carries the highest number
                    ' and date among its source rows.
                    .BANGOU = CStr(dr.Item("TEG_NO")).Trim()
                    .KIJITU = CStr(dr.Item("TEG_YMD")).Trim()

                    .TORI_TYPE = CInt(dr.Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(dr.Item("C81_SEISEIMOTO")).Trim()
                    .MEMO = CStr(dr.Item("C81_MEMO")).Trim()

                    .FUSEN1 = CInt(dr.Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(dr.Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(dr.Item("C81_TYOUSEI")).Trim()

                    .GyakuSiwakeFlg = bMinus

                    ' GyakuSiwake is called only after every field is set, so it receives the
                    ' completed record.
                    If g_NykSiwake(i).GyakuSiwakeFlg = True Then
                        Call GyakuSiwake(g_NykSiwake(i))
                    End If
                End With

                ' Only the first record after a group change gets FIRST, and the records after it
                ' get MIDDLE until the group is closed.
                bFirstDen = False

                ' Progress moves from PbrVal up to PbrVal + 100 across the rows; with 4 rows, the
                ' second row reports PbrVal + 50. The division is reached only inside the loop, so
                ' the row count is at least 1.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                         m_Step_ReadWk.PbrVal + CInt(((ii + 1) * 100) / ds.Tables(0).Rows.Count),
                                         m_Step_ReadWk.PbrMax)
                ' Lets the form handle events so a click on the cancel button can set
                ' CancelClicked before the check below.
                System.Windows.Forms.Application.DoEvents()

                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Nyk_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo proc_exit
                End If

            Next

            ' Closes the last group, which the change check inside the loop never reaches.
            If nIdx > 0 Then
                If nIdx = 1 Then
                    g_NykSiwake(i).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_NykSiwake(i).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ReadWkData_Nyk_3_ToriskGrp = 0

        Catch ex As System.Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame

            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' function.
            objStackFrame = objStack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        objStackFrame.GetMethod().ReflectedType.ToString & vbNewLine &
                        objStackFrame.GetMethod().Name

        Finally
            Try
                ' The dispose runs in its own Try so that a failure there cannot skip the progress
                ' update that follows.
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As System.Exception
            End Try
            'ワーク 100% 更新
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            ' PbrVal keeps the added 100 on every exit path, so the next step's progress starts
            ' after this one.
            Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try


' Every early exit jumps here, and leaving the Try this way still runs the Finally block.
proc_exit:
        Exit Function


    End Function


End Module
