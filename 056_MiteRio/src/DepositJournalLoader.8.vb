' Totals the sales journal work table into one entry per slip date, or per date and department
' when department journaling is on, and appends those entries to the shared g_UriSiwake array. The
' SQL does the grouping and summing, ordered so that rows of one group arrive together. The loop
' then marks the first entry of each group with DENPYO_FL "*" and fills departments, tax fields
' and descriptions from the C83_BUGYO mapping row. Progress goes through the caller's form and the
' shared m_Step_ReadWk step, and the return code is 0 on success, 15, -100 on cancel or -255 on
' other failures.
Option Strict Off
Option Explicit On

Partial Module DepositJournalLoader
#Region "定数定義"
    '2018/06/13 リニューアル対応 ADD START -------------------------------------
    Private Const C_DEN_NO_TOTAL As String = "      "
    '2018/06/13 リニューアル対応 ADD E N D -------------------------------------

#End Region

#Region "構造体定義"

#End Region

#Region "モジュール内変数定義"

#End Region

    ''' <summary>
    ''' PI_IsAkaTenki selects the rows with nonzero DATA_KBN and negates their sums, instead of
    ''' taking the DATA_KBN 0 rows as they are. On failure PO_ErrMsg gets the message. The method
    ''' appends to g_UriSiwake and never clears it, so the array must already be allocated when it
    ''' is called.
    ''' </summary>
    Private Function ReadWkData_Uri_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                            ByVal PI_IsAkaTenki As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer
        Const ProcName As String = "ReadWkData_Uri_2_DayGrp"

        ' Stays -255 unless a path below sets it, so a read failure other than Inv and any caught
        ' exception both return -255.
        Dim RtnCode As Integer = -255
        Dim SQL As String
        Dim Com0601 As Com01Def.Com01Err
        Dim WF22_SHIWAKE_URI_DS As DataSet = Nothing
        '2018/06/13 リニューアル対応 ADD START -------------------------------------
        Dim nIdxW As Integer
        ' Count of entries written for the current group, used to rewrite DENPYO_FL on the group's
        ' last entry when the group closes.
        Dim nCntB As Integer
        ' True only while the first row after a group change is being written, so that row alone
        ' gets DENPYO_FL "*".
        Dim IsDayBreak As Boolean
        '2018/06/13 リニューアル対応 ADD E N D -------------------------------------

        Dim currKey As typGrpKey
        currKey = Nothing


        Try
            PO_ErrMsg = ""

            '===========================================================================
            ' データを読み込む
            '===========================================================================
            SQL = ""
            ' The inner query sums the amounts per group; the outer one drops groups whose debit
            ' and credit amounts and taxes all net to zero.
            SQL = SQL & "SELECT "
            SQL = SQL & " WK.* "
            SQL = SQL & "FROM "
            SQL = SQL & " (" '★自社部門があるバージョンとないバージョンあり。
            SQL = SQL & "SELECT "
            SQL = SQL & " SW.DEN_YMD, "
            '------------------------------------------------------------------------------------------
            ' 2016/10/25 修正依頼対応（D判定） CHG START
            '------------------------------------------------------------------------------------------
            If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                SQL = SQL & " SW.M28_BUGYO_BMN, "
            Else
                ' Without department journaling a fixed four-space column keeps the field name the
                ' loop reads. After trimming it is empty on every row, so groups then break on
                ' date alone.
                SQL = SQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            '------------------------------------------------------------------------------------------
            ' 2016/10/25 修正依頼対応（D判定） CHG E N D
            '------------------------------------------------------------------------------------------
            SQL = SQL & " SW.DENKU_CD, "
            SQL = SQL & " SW.DENKU_RM, "
            SQL = SQL & " SW.ZEIDEN_FL, "
            SQL = SQL & " SW.GENKAKE_FL, "
            SQL = SQL & " SW.SUR_FUGO, "
            SQL = SQL & " SW.TANKA_FUGO, "
            SQL = SQL & " SW.KNG_FUGO, "
            SQL = SQL & " SW.KAZEI_CD, "
            SQL = SQL & " SW.ZEIRIT, "
            SQL = SQL & " SW.BUGYO_I_ZEIKBN, "
            SQL = SQL & " SW.KARI_KMK, "
            SQL = SQL & " SW.KASI_KMK, "
            ' With no matching row in the tax master, the rate class falls back to 0 rather than
            ' null.
            SQL = SQL & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            SQL = SQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            SQL = SQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            SQL = SQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            SQL = SQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            SQL = SQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            SQL = SQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            SQL = SQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            SQL = SQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            SQL = SQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            SQL = SQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            SQL = SQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' Negating inside SUM's result turns, for example, a summed KIN of 1200 into -1200 for
            ' every amount column.
            If PI_IsAkaTenki Then
                SQL = SQL & " SUM(SW.KIN) * -1 AS KIN, "
                SQL = SQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQL = SQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                SQL = SQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                SQL = SQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                SQL = SQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                SQL = SQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                SQL = SQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                SQL = SQL & " SUM(SW.KIN) AS KIN, "
                SQL = SQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQL = SQL & " SUM(SW.ZEI) AS ZEI, "
                SQL = SQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                SQL = SQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                SQL = SQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                SQL = SQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                SQL = SQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            SQL = SQL & "FROM "
            SQL = SQL & " WF23_SIWAKE_URI AS SW "
            SQL = SQL & " INNER JOIN C83_BUGYO AS BSM ON "
            SQL = SQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' literal.
            SQL = SQL & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            SQL = SQL & "   BSM.TENKI_KBN = " & 2 & ") "
            SQL = SQL & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            SQL = SQL & "  (SW.KAZEI_CD = M01H.KAZEI ) "

            SQL = SQL & "WHERE "
            SQL = SQL & " SW.KEIJO_FL = " & 1 & " AND "
            ' Posted rows only, leaving out tax-slip rows whose TAX_PROC_FL is 1 or 3.
            SQL = SQL & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
            If PI_IsAkaTenki Then
                SQL = SQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                SQL = SQL & " SW.DATA_KBN = " & 0 & " "
            End If

            SQL = SQL & "GROUP BY "
            SQL = SQL & " SW.DEN_YMD, "
            ' M28_BUGYO_BMN joins the grouping only when it is selected as a real column; in the
            ' other mode it is a constant and needs no grouping.
            If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                SQL = SQL & " SW.M28_BUGYO_BMN, "
            End If
            SQL = SQL & " SW.DENKU_CD, "
            SQL = SQL & " SW.DENKU_RM, "
            SQL = SQL & " SW.ZEIDEN_FL, "
            SQL = SQL & " SW.GENKAKE_FL, "
            SQL = SQL & " SW.SUR_FUGO, "
            SQL = SQL & " SW.TANKA_FUGO, "
            SQL = SQL & " SW.KNG_FUGO, "
            SQL = SQL & " SW.KAZEI_CD, "
            SQL = SQL & " SW.ZEIRIT, "
            SQL = SQL & " SW.BUGYO_I_ZEIKBN, "
            SQL = SQL & " SW.KARI_KMK, "
            SQL = SQL & " SW.KASI_KMK, "
            SQL = SQL & " M01H.ZEIRIT_KBN, "
            SQL = SQL & " BSM.KARI_BMN_FL, "
            SQL = SQL & " BSM.KARI_BMN, "
            SQL = SQL & " BSM.KARI_HJO_FL, "
            SQL = SQL & " BSM.KARI_TORISK_KBN, "
            SQL = SQL & " BSM.KASI_BMN_FL, "
            SQL = SQL & " BSM.KASI_BMN, "
            SQL = SQL & " BSM.KASI_HJO_FL, "
            SQL = SQL & " BSM.KASI_TORISK_KBN, "
            SQL = SQL & " BSM.TEKIYOU, "
            SQL = SQL & " BSM.FUSEN_COLOR, "
            SQL = SQL & " BSM.FUSEN_MOJI "
            SQL = SQL & ") AS WK "
            SQL = SQL & "WHERE "
            ' Groups where all four debit/credit amounts are zero produce no entry at all.
            SQL = SQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            SQL = SQL & "ORDER BY "
            ' Date, then department, must lead the ordering because the loop detects a new group
            ' only by comparing each row with the row before it.
            If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                SQL = SQL & " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                SQL = SQL & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            WF22_SHIWAKE_URI_DS = New DataSet
            ' Reads the whole grouped result into memory before any entry is written.
            Com0601 = gcnnMain.ExecuteAdapter(SQL, WF22_SHIWAKE_URI_DS, "")
            If Com0601 <> 0 Then
                ' Inv gives return code 15 with no message; any other failure keeps -255 and sets
                ' a message. Either way the Finally block still disposes the data set and advances
                ' the progress step.
                If Com0601 = Com01Def.Com01Err.Inv Then
                    RtnCode = 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                End If
                Return RtnCode
            End If

            '===========================================================================
            ' 読み込んだデータを処理する
            '===========================================================================
            '2018/06/13 リニューアル対応 ADD START -------------------------------------
            nIdxW = g_UriSiwake.Length - 1
            ' Grows the array once by the row count and keeps the existing entries; nIdxW points
            ' at the last entry already present, so each row writes one slot past it. With zero
            ' rows nothing is added and 0 is returned.
            ReDim Preserve g_UriSiwake(nIdxW + WF22_SHIWAKE_URI_DS.Tables(0).Rows.Count)

            ' Placeholder values that no trimmed date or department can equal, so the first row
            ' always opens a group.
            currKey.DEN_YMD = "*---Dummy---*"
            currKey.BUKA_BUGYO_BMN = "*---Dummy---*"
            nCntB = 0
            IsDayBreak = False
            '2018/06/13 リニューアル対応 ADD E N D -------------------------------------

            For i As Integer = 0 To WF22_SHIWAKE_URI_DS.Tables(0).Rows.Count - 1
                Dim dr As DataRow = WF22_SHIWAKE_URI_DS.Tables(0).Rows(i)

                '2018/06/13 リニューアル対応 ADD START -------------------------------------
                If CStr(dr.Item("DEN_YMD")).Trim <> currKey.DEN_YMD OrElse _
                   CStr(dr.Item("M28_BUGYO_BMN")).Trim <> currKey.BUKA_BUGYO_BMN Then

                    ' Resetting the key here means every entry takes DATA_NO 0 and the total slip
                    ' number, and TAX_PROC_FL is always -1 when passed to GetKasiZeiKeisan.
                    IsDayBreak = True
                    currKey.DATA_NO = 0
                    currKey.DEN_NO = C_DEN_NO_TOTAL
                    currKey.DEN_YMD = CStr(dr.Item("DEN_YMD")).Trim
                    currKey.TORISK_CD = ""
                    currKey.TORISK_RM = ""
                    currKey.TAX_PROC_FL = -1
                    currKey.TOKSK_BUGYO_TORISK = ""
                    currKey.SIRSK_BUGYO_TORISK = ""
                    currKey.BUKA_BUGYO_BMN = CStr(dr.Item("M28_BUGYO_BMN")).Trim

                    ' 1伝票（見出し）以下データ無し（行なし伝票）を書き換える
                    If nCntB > 0 Then
                        ' nIdxW still points at the last entry of the group just closed: a
                        ' one-entry group keeps "*" on that entry, while in a larger group it is
                        ' set to " ".
                        If nCntB = 1 Then
                            g_UriSiwake(nIdxW).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(nIdxW).DENPYO_FL = " "
                        End If
                    End If
                    nCntB = 0
                End If
                '仕訳金額に対するマイナスフラグ

                Dim GyakuSiwakeFlg As Boolean
                ' Reversal is needed when exactly one of quantity and unit price signs is -1 (1 ×
                ' -1 = -1), or when both are 0 and the amount sign is -1.
                If CInt(dr.Item("SUR_FUGO")) * CInt(dr.Item("TANKA_FUGO")) = -1 Then
                    '2018/06/13 リニューアル対応 ADD E N D -------------------------------------
                    GyakuSiwakeFlg = True
                ElseIf CInt(dr.Item("SUR_FUGO")) = 0 AndAlso _
                       CInt(dr.Item("TANKA_FUGO")) = 0 AndAlso _
                       CInt(dr.Item("KNG_FUGO")) = -1 Then
                    GyakuSiwakeFlg = True
                Else
                    GyakuSiwakeFlg = False
                End If
                '2018/06/13 リニューアル対応 ADD START -------------------------------------
                nIdxW += 1
                ' Index and count advance before the write, so nIdxW always names the entry just
                ' filled.
                nCntB += 1
                '2018/06/13 リニューアル対応 ADD E N D -------------------------------------
                ' 仕訳レコードワークへ書き込み
                With g_UriSiwake(nIdxW)
                    ' Marks the first entry of each date or department group as the head of its
                    ' slip.
                    If IsDayBreak Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = currKey.DATA_NO
                    .DENPYO_YMD = currKey.DEN_YMD
                    .DENPYO_NO = currKey.DEN_NO
                    .KARI_KMK = CStr(dr.Item("KARI_KMK")).Trim
                    .KARI_HJO = ""
                    '------------------------------------------------------------------------------------------
                    ' 2016/10/25 修正依頼対応（D判定） CHG START
                    '------------------------------------------------------------------------------------------
                    If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                        ' Flag 1 takes the department of the current group; any other value takes
                        ' the fixed department from the mapping row.
                        If CInt(dr.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = currKey.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(dr.Item("C83_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    '------------------------------------------------------------------------------------------
                    ' 2016/10/25 修正依頼対応（D判定） CHG E N D
                    '------------------------------------------------------------------------------------------
                    .KARI_GAK = CDec(dr.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(dr.Item("KARI_ZEI"))
                    .KARI_ZEIKEISAN = "1"
                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    .KARI_TORISK = ""
                    .KASI_KMK = CStr(dr.Item("KASI_KMK")).Trim
                    .KASI_HJO = ""
                    '------------------------------------------------------------------------------------------
                    ' 2016/10/25 修正依頼対応（D判定） CHG START
                    '------------------------------------------------------------------------------------------
                    If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                        If CInt(dr.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = currKey.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(dr.Item("C83_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    '------------------------------------------------------------------------------------------
                    ' 2016/10/25 修正依頼対応（D判定） CHG E N D
                    '------------------------------------------------------------------------------------------
                    .KASI_GAK = CDec(dr.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(dr.Item("KASI_ZEI"))
                    ' The credit tax-calculation code depends on the sales transfer class, the
                    ' tax-slip flag of the row and whether the entry is reversed.
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, currKey.TAX_PROC_FL, CType(CInt(dr.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), GyakuSiwakeFlg)
                    .KASI_ZEIKBN = CStr(dr.Item("BUGYO_I_ZEIKBN"))
                    ' Tax class and rate are filled only when the mapping gives a tax category; a
                    ' blank category leaves both empty.
                    If Trim(CStr(dr.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                        .KASI_ZEISYUBETSU = CStr(dr.Item("ZEIRIT_KBN"))
                        .KASI_ZEIRIT = CStr(dr.Item("ZEIRIT"))
                    Else
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                    End If
                    .KASI_TORISK = ""
                    .TEKIYOU = CStr(dr.Item("C83_TEKIYOU")).Trim
                    ' With no description in the mapping, one is built from the slip date in slash
                    ' form and the slip type name.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = Com06.ToYMDFormat(currKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(dr.Item("DENKU_RM")).Trim
                    End If
                    .FUSEN_COLOR = CInt(dr.Item("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(dr.Item("C83_FUSEN_MOJI")).Trim
                    .GyakuSiwakeFlg = GyakuSiwakeFlg
                    ' Reversal runs after every field is set, so GyakuSiwake sees the completed
                    ' entry.
                    If g_UriSiwake(nIdxW).GyakuSiwakeFlg = True Then
                        Call GyakuSiwake(g_UriSiwake(nIdxW))
                    End If
                End With

                ' Later rows of the same group get " " until the next change of key.
                IsDayBreak = False


                ' Adds this method's share of up to 100 units to the step base; for example with 4
                ' rows, row i = 0 adds 25 and the last row adds 100.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(CDbl((i + 1) * 100) / WF22_SHIWAKE_URI_DS.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' Lets the form handle input, so a click on the cancel button can be seen by the
                ' check below.
                System.Windows.Forms.Application.DoEvents()

                ' 中止チェック
                If PI_frmSyori.CancelClicked Then
                    ' A cancel returns at once with -100; slots added by ReDim but not yet reached
                    ' stay as default entries in g_UriSiwake.
                    RtnCode = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Return RtnCode
                End If

            Next i


            '2018/06/13 リニューアル対応 ADD START -------------------------------------
            ' 1伝票（見出し）以下データ無し（行なし伝票）を書き換える
            If nCntB > 0 Then
                ' The last group never meets a key change inside the loop, so its last entry is
                ' rewritten here in the same way.
                If nCntB = 1 Then
                    g_UriSiwake(nIdxW).DENPYO_FL = "*"
                Else
                    g_UriSiwake(nIdxW).DENPYO_FL = " "
                End If
            End If
            '2018/06/13 リニューアル対応 ADD E N D -------------------------------------
            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names its class and
            ' method.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If Not WF22_SHIWAKE_URI_DS Is Nothing Then
                    ' Runs on every exit, including the early returns for read failure and cancel.
                    WF22_SHIWAKE_URI_DS.Dispose()
                    WF22_SHIWAKE_URI_DS = Nothing
                End If
            Catch ex As Exception
                '取得失敗時はとくに対処はしない
            End Try

            ' The step base moves by a full 100 however the method ends, so the next reader starts
            ' its progress from there.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return RtnCode

    End Function
End Module
