' Sums posted purchase journal work rows into summary journal entries and appends them to the
' shared g_SirSiwake array, for either normal posting or reversal (red) posting.
' ReadWkData_Sir_4_Gokei builds one grouped SQL query over WF23_SIWAKE_SIR. The query is joined to
' the company's C83_BUGYO settings for the Gokei transfer type. The function then walks the sorted
' result and opens a new summary voucher whenever the department key changes. Each result row
' becomes one entry: its header comes from the current group key, and its accounts, departments,
' tax fields and memo come from the row and its C83 settings. FK01 settings, VoucherDateFrom/To,
' g_nSyutuKjn, g_nSirTenkiKbn and m_Step_ReadWk must be set before the call, and
' m_Step_ReadWk.PbrVal is left advanced for the next step.
Option Strict On

Partial Module DepositJournalLoader

#Region "定数宣言"
#End Region

#Region "グローバル変数"
#End Region

#Region "仕訳_データの振り分けと仕訳ワーク作成(仕入)"
    ''' <summary>
    ''' 請求書から仕訳データとしてデータを振り分け仕訳ワークに作成する。(仕入)
    ''' </summary>
    Private Function ReadWkData_Sir_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean,
                                            ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ReadWkData_Sir_4_Gokei"
        ' The result starts at -255, so any failure or Catch path reports -255. Other results are
        ' 0 on success, 15 when the query status is Inv, and -100 when the user cancels.
        ReadWkData_Sir_4_Gokei = -255

        Dim status As Com01Def.Com01Err
        Dim cmnt As String = "", sql As String = ""

        Dim ds As DataSet = Nothing                          'データセット
        Dim UBnd As Integer
        Dim RecCnt As Integer
        Dim i As Integer = 0

        ' Holds the header of the summary voucher being built; only BUKA_BUGYO_BMN is compared to
        ' detect a group change.
        Dim procGrpOld As typGrpKey = Nothing                   '処理済レコードグルーピングキー

        Dim Gyaku As Boolean   '逆仕訳フラグ

        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            '-- 検索用sql文作成
            '---------------------------------------------------------------------------
            sql = ""
            sql = sql + "SELECT "
            sql = sql + " WK.* "
            sql = sql + "FROM "
            sql = sql + " ("
            sql = sql + "SELECT "
            ' With department posting off, a constant four-space column keeps M28_BUGYO_BMN in the
            ' result so the loop can read it either way. It is not grouped, so all rows fall into
            ' one department group, which is blank after Trim.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sql = sql + " SW.M28_BUGYO_BMN, "
            Else
                sql = sql + " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            sql = sql + " SW.DENKU_CD, "
            sql = sql + " SW.DENKU_RM, "
            sql = sql + " SW.ZEIDEN_FL, "
            sql = sql + " SW.GENKAKE_FL, "
            sql = sql + " SW.SUR_FUGO, "
            sql = sql + " SW.TANKA_FUGO, "
            sql = sql + " SW.KNG_FUGO, "
            sql = sql + " SW.KAZEI_CD, "
            sql = sql + " SW.ZEIRIT, "
            sql = sql + " SW.BUGYO_I_ZEIKBN, "
            sql = sql + " SW.M52_KARI_KMK, "
            sql = sql + " SW.M52_KARI_HJO_FL, "
            sql = sql + " SW.M52_KARI_HJO, "
            sql = sql + " SW.KARI_KMK, "
            sql = sql + " SW.KASI_KMK, "
            sql = sql + " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            sql = sql + " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            sql = sql + " BSM.KARI_BMN AS C83_KARI_BMN, "
            sql = sql + " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            sql = sql + " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            sql = sql + " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            sql = sql + " BSM.KASI_BMN AS C83_KASI_BMN, "
            sql = sql + " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            sql = sql + " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            sql = sql + " BSM.TEKIYOU AS C83_TEKIYOU, "
            sql = sql + " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            sql = sql + " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "

            ' Reversal negates every summed amount so the entries offset the earlier posting; for
            ' example, a group total of 10000 is written as -10000.
            If PI_IsAkaTenki Then
                sql = sql + " SUM(SW.KIN) * -1 AS KIN, "
                sql = sql + " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sql = sql + " SUM(SW.ZEI) * -1 AS ZEI, "
                sql = sql + " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sql = sql + " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sql = sql + " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sql = sql + " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sql = sql + " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sql = sql + " SUM(SW.KIN) AS KIN, "
                sql = sql + " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sql = sql + " SUM(SW.ZEI) AS ZEI, "
                sql = sql + " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sql = sql + " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sql = sql + " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sql = sql + " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sql = sql + " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If

            sql = sql + "FROM "
            sql = sql + " WF23_SIWAKE_SIR AS SW "
            sql = sql + " INNER JOIN C83_BUGYO AS BSM ON "
            sql = sql + "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the code is embedded as a SQL
            ' string literal.
            sql = sql + "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            ' Only Gokei settings are joined. Because the join is inner, work rows whose DENKU_CD
            ' has no such C83 row are left out entirely.
            sql = sql + "   BSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") "
            ' A left join keeps rows with no tax master entry; for those rows ZEIRIT_KBN comes
            ' back as 0 through ISNULL.
            sql = sql + " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            sql = sql + "  (SW.KAZEI_CD = M01H.KAZEI ) "
            sql = sql + "WHERE "
            sql = sql + " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "

            ' Drops tax-only lines with zero tax when the tax processing flag is either of the two
            ' outside-tax kinds.
            sql = sql + " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND  SW.ZEI = 0 AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "

            ' Reversal posting takes every row except live (Real) rows; normal posting takes only
            ' live rows.
            If PI_IsAkaTenki Then
                sql = sql + " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sql = sql + " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            sql = sql + "GROUP BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sql = sql + " SW.M28_BUGYO_BMN, "
            End If
            sql = sql + " SW.DENKU_CD, "
            sql = sql + " SW.DENKU_RM, "
            sql = sql + " SW.ZEIDEN_FL, "
            sql = sql + " SW.GENKAKE_FL, "
            sql = sql + " SW.SUR_FUGO, "
            sql = sql + " SW.TANKA_FUGO, "
            sql = sql + " SW.KNG_FUGO, "
            sql = sql + " SW.KAZEI_CD, "
            sql = sql + " SW.ZEIRIT, "
            sql = sql + " SW.BUGYO_I_ZEIKBN, "
            sql = sql + " SW.M52_KARI_KMK, "
            sql = sql + " SW.M52_KARI_HJO_FL, "
            sql = sql + " SW.M52_KARI_HJO, "
            sql = sql + " SW.KARI_KMK, "
            sql = sql + " SW.KASI_KMK, "
            ' Grouping uses the raw M01H.ZEIRIT_KBN. Rows without a tax master entry and rows with
            ' ZEIRIT_KBN 0 therefore form separate groups, even though both report 0.
            sql = sql + " M01H.ZEIRIT_KBN, "
            sql = sql + " BSM.KARI_BMN_FL, "
            sql = sql + " BSM.KARI_BMN, "
            sql = sql + " BSM.KARI_HJO_FL, "
            sql = sql + " BSM.KARI_TORISK_KBN, "
            sql = sql + " BSM.KASI_BMN_FL, "
            sql = sql + " BSM.KASI_BMN, "
            sql = sql + " BSM.KASI_HJO_FL, "
            sql = sql + " BSM.KASI_TORISK_KBN, "
            sql = sql + " BSM.TEKIYOU, "
            sql = sql + " BSM.FUSEN_COLOR, "
            sql = sql + " BSM.FUSEN_MOJI "
            sql = sql + ") AS WK "
            sql = sql + "WHERE "
            ' Groups whose four debit and credit amounts all net to zero produce no entry.
            sql = sql + " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            ' Department must be the leading sort key: the loop starts a new voucher on every
            ' department change, so each department's rows must arrive together.
            sql = sql + "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sql = sql + " WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sql = sql + " WK.KASI_KMK, WK.DENKU_CD "
            End If

            '---------------------------------------------------------------------------
            '-- 検索実行
            '---------------------------------------------------------------------------
            ds = New DataSet()

            status = FK01.gcnnMain.ExecuteAdapter(sql, ds, cmnt)
            If status <> Com01Def.Com01Err.Ok Then
                ' A status of Inv returns 15. Any other failure keeps -255 and sets a message.
                If status <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Try
                Else
                    ReadWkData_Sir_4_Gokei = 15
                    Exit Try
                End If
            End If

            '----------------------------------------------------------------------------
            '-- 仕訳レコード取得
            '----------------------------------------------------------------------------
            Dim CtiRecCount As Integer 'コントロールレコードカウント
            Dim isKeyBrk As Boolean '合計レコードとして追加する

            ' UBnd is the last index already in use. After ReDim Preserve, the new entries go
            ' right after it. For example, 10 existing entries plus 4 rows give an upper bound of
            ' 13, and slots 10 to 13 are filled.
            UBnd = g_SirSiwake.Length - 1                             ' 配列の上限  
            ReDim Preserve g_SirSiwake(UBnd + ds.Tables(0).Rows.Count)
            ' The sentinel value can never match a trimmed department code, so the first row
            ' always starts a group.
            procGrpOld.BUKA_BUGYO_BMN = "*---Dummy---*"
            CtiRecCount = 0
            isKeyBrk = False
            For RecCnt = 0 To ds.Tables(0).Rows.Count - 1
                Dim row As DataRow = ds.Tables(0).Rows(RecCnt)
                If CType(row.Item("M28_BUGYO_BMN"), String).Trim <> procGrpOld.BUKA_BUGYO_BMN Then
                    isKeyBrk = True

                    ' 同じブレークキーでも「合計レコード」でブレークする場合
                    procGrpOld.DATA_NO = 0
                    ' A summary voucher always uses DATA_NO 0 and the total voucher number instead
                    ' of a real voucher number.
                    procGrpOld.DEN_NO = C_DEN_NO_TOTAL
                    ' The summary voucher date is VoucherDateTo for Den, otherwise
                    ' VoucherDateFrom converted by Com06_99toDD.
                    If g_nSyutuKjn = DepositJournalLoader.genmSyutuKjn.Den Then
                        ' For Den the summary date is VoucherDateTo as it stands; otherwise it is
                        ' VoucherDateFrom converted by Com06_99toDD.
                        procGrpOld.DEN_YMD = VoucherDateTo.Trim()
                    Else
                        procGrpOld.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If
                    procGrpOld.TORISK_CD = ""
                    procGrpOld.TORISK_RM = ""
                    ' TAX_PROC_FL is set to -1 here, and this is the value GetKariZeiKeisan
                    ' receives for every entry.
                    procGrpOld.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
                    procGrpOld.TOKSK_BUGYO_TORISK = ""
                    procGrpOld.SIRSK_BUGYO_TORISK = ""
                    procGrpOld.BUKA_BUGYO_BMN = CType(row.Item("M28_BUGYO_BMN"), String).Trim

                    ' UBnd still points at the last entry of the group being closed. That entry is
                    ' marked "*" only when the group held exactly one entry.
                    If CtiRecCount > 0 Then
                        If CtiRecCount = 1 Then
                            g_SirSiwake(UBnd).DENPYO_FL = "*"
                        Else
                            g_SirSiwake(UBnd).DENPYO_FL = " "
                        End If
                    End If
                    CtiRecCount = 0
                End If

                ' Entries are reversed when quantity and unit price have opposite signs, or when
                ' both are 0 and the amount sign is -1. For example, SUR_FUGO -1 and TANKA_FUGO 1
                ' multiply to -1 and give a reversal, while -1 and -1 give 1 and no reversal.
                If (CType(row.Item("SUR_FUGO"), Integer) * CType(row.Item("TANKA_FUGO"), Integer)) = -1 Then
                    Gyaku = True
                ElseIf CType(row.Item("SUR_FUGO"), Integer) = 0 AndAlso CType(row.Item("TANKA_FUGO"), Integer) = 0 _
                    AndAlso CType(row.Item("KNG_FUGO"), Integer) = -1 Then
                    Gyaku = True
                Else
                    Gyaku = False
                End If

                UBnd = UBnd + 1
                CtiRecCount = CtiRecCount + 1
                With g_SirSiwake(UBnd)
                    ' The first entry of each group gets "*" and the rest get a blank, which marks
                    ' where a new voucher begins.
                    If isKeyBrk Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    'データ№
                    .DATA_NO = procGrpOld.DATA_NO
                    '伝票日付
                    .DENPYO_YMD = procGrpOld.DEN_YMD
                    '伝票番号（合計伝票なら"      "）
                    .DENPYO_NO = procGrpOld.DEN_NO

                    ' Document type 114 takes the debit account from the M52 columns, with a
                    ' sub-account only when M52_KARI_HJO_FL is 1. Other types use KARI_KMK with no
                    ' sub-account.
                    If CType(row.Item("DENKU_CD"), String).Trim = "114" Then
                        .KARI_KMK = CType(row.Item("M52_KARI_KMK"), String).Trim

                        If CType(row.Item("M52_KARI_HJO_FL"), Integer) = 1 Then
                            .KARI_HJO = CType(row.Item("M52_KARI_HJO"), String).Trim
                        Else
                            .KARI_HJO = ""
                        End If
                    Else
                        .KARI_KMK = CType(row.Item("KARI_KMK"), String).Trim
                        .KARI_HJO = ""
                    End If

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Flag 1 posts to the group's department; otherwise the fixed department
                        ' from the C83 settings is used.
                        If CType(row.Item("C83_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = procGrpOld.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CType(row.Item("C83_KARI_BMN"), String).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    .KARI_GAK = CType(row.Item("KARI_GAK"), Decimal)
                    .KARI_ZEI = CType(row.Item("KARI_ZEI"), Decimal)
                    .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, procGrpOld.TAX_PROC_FL, CType(row.Item("ZEIDEN_FL"), FKDef.genmZeidenFl), Gyaku)
                    .KARI_ZEIKBN = CType(row.Item("BUGYO_I_ZEIKBN"), String)
                    ' Tax category and rate are filled only when a tax division code is present; a
                    ' blank division leaves both empty.
                    If Trim(CType(row.Item("BUGYO_I_ZEIKBN"), String)) <> "" Then
                        .KARI_ZEISYUBETSU = CType(row.Item("ZEIRIT_KBN"), String)
                        .KARI_ZEIRIT = CType(row.Item("ZEIRIT"), String)
                    Else
                        .KARI_ZEISYUBETSU = ""
                        .KARI_ZEIRIT = ""
                    End If
                    .KARI_TORISK = ""

                    .KASI_KMK = CType(row.Item("KASI_KMK"), String).Trim
                    .KASI_HJO = ""

                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(row.Item("C83_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = procGrpOld.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CType(row.Item("C83_KASI_BMN"), String).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    .KASI_GAK = CType(row.Item("KASI_GAK"), Decimal)
                    .KASI_ZEI = CType(row.Item("KASI_ZEI"), Decimal)
                    ' The credit side always gets these fixed tax values, a blank sub-account and
                    ' no customer, whatever the row holds.
                    .KASI_ZEIKEISAN = "1"
                    .KASI_ZEIKBN = "    "
                    .KASI_ZEISYUBETSU = ""
                    .KASI_ZEIRIT = ""
                    .KASI_TORISK = ""

                    .TEKIYOU = CType(row.Item("C83_TEKIYOU"), String).Trim
                    ' When C83 gives no memo, one is built from the last four characters of the
                    ' date range (Den) or of the converted start date, followed by the document
                    ' type name.
                    If .TEKIYOU = "" Then
                        '（明細）
                        ' 摘要欄は4桁になってるので、「DD月分」ではなく、年月で出力する。
                        If g_nSyutuKjn = DepositJournalLoader.genmSyutuKjn.Den Then
                            'n-n月のパターン(今回)
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CType(row.Item("DENKU_RM"), String).Trim
                        Else
                            'n月のパターン(今回)
                            .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CType(row.Item("DENKU_RM"), String).Trim
                        End If
                    End If

                    .FUSEN_COLOR = CType(row.Item("C83_FUSEN_COLOR"), Integer)
                    .FUSEN_MOJI = CType(row.Item("C83_FUSEN_MOJI"), String).Trim

                    .GyakuSiwakeFlg = Gyaku

                    ' GyakuSiwake runs only after every field of the entry is filled, so it works
                    ' on the complete entry.
                    If g_SirSiwake(UBnd).GyakuSiwakeFlg Then
                        Call GyakuSiwake(g_SirSiwake(UBnd))
                    End If

                    isKeyBrk = False

                End With

                ' Progress is the step's base value plus the share of rows done. For example, with
                ' 50 rows, row index 24 adds 25*100/50 = 50.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((RecCnt + 1) * 100 / ds.Tables(0).Rows.Count),
                                         m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form process the cancel button between rows.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel, g_SirSiwake keeps its enlarged length, and the slots after UBnd
                    ' stay unfilled.
                    ReadWkData_Sir_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            '最後のブレーク分
            '主項目の合計を表示時
            If CtiRecCount > 0 Then
                If CtiRecCount = 1 Then
                    g_SirSiwake(UBnd).DENPYO_FL = "*"
                Else
                    g_SirSiwake(UBnd).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Sir_4_Gokei = 0
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so its type and name are added to the
            ' message.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so the progress update after this block still runs.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The step base always moves on by 100, whether the read succeeded, failed or was
            ' cancelled.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
    End Function

#End Region

End Module
