' Loads purchase journal work rows from the database and appends them to the shared g_SirSiwake
' array as debit/credit entries, one entry per grouped result row. One SQL query aggregates the
' work table per voucher and line attributes, negating the amounts for the red (reversal) posting.
' A loop then turns each row into an entry, taking voucher-level values from the first row of each
' DATA_NO. The entry's department, partner and description come from the C83_BUGYO settings. The
' routine reports progress to the processing form and can be cancelled between rows. It returns 0
' on success, 15 when ExecuteAdapter reports Com01Err.Inv, -100 on cancel, and -255 on any other
' failure, with PO_ErrMsg set for the failure and cancel cases.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Module DepositJournalLoader

#Region "仕入仮訂正の読み込み"

    ''' <summary>
    ''' PI_IsAkaTenki selects the red-posting pass: the amount sums are negated and only rows with
    ''' DATA_KBN other than 0 are read; otherwise the sums keep their sign and only DATA_KBN 0 rows
    ''' are read.
    ''' </summary>
    Private Function ReadWkData_Sir_1_Denpyo( _
        ByRef PI_frmSyori As FRM_COM09_001, _
        ByVal PI_IsAkaTenki As Boolean, _
        ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim ERR_RTN As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim i As Integer
        Dim sirSiwakeCount As Integer
        Dim denpyoSiwakeCount As Integer
        Dim changeDenpyoFlg As Boolean
        ' Holds the voucher-level values of the current DATA_NO group so that every row of that
        ' voucher reuses them.
        Dim Tmp_Den As typGrpKey
        Tmp_Den = New typGrpKey

        Try
            PO_ErrMsg = ""
            strSQL = ""

            ' Starts pessimistic, so any early exit or caught exception returns -255 unless a more
            ' specific code is set below.
            ReadWkData_Sir_1_Denpyo = -255

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.SIRSK_CD, "
            strSQL = strSQL & " SW.TAX_PROC_FL, "
            strSQL = strSQL & " SW.M42_SIRSK_RM, "
            strSQL = strSQL & " SW.M42_BUGYO_TORISK, "
            strSQL = strSQL & " SW.M32_BUGYO_TORISK, "
            strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.KAZEI_CD, "
            strSQL = strSQL & " SW.ZEIRIT, "
            strSQL = strSQL & " SW.BUGYO_I_ZEIKBN, "
            strSQL = strSQL & " SW.M52_KARI_KMK, "
            strSQL = strSQL & " SW.M52_KARI_HJO_FL, "
            strSQL = strSQL & " SW.M52_KARI_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            ' ZEIRIT_KBN falls back to 0 when the LEFT JOIN finds no M01_KAZEI_HD row for the tax
            ' code.
            strSQL = strSQL & " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            If PI_IsAkaTenki Then
                '赤黒転記で赤転記の時
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                '赤黒転記で青転記の時かつ、黒転記の時
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "
                strSQL = strSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL = strSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL = strSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL = strSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL = strSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF23_SIWAKE_SIR AS SW "
            ' The inner join keeps only lines whose DENKU_CD has a C83_BUGYO setting for the
            ' current company with TENKI_KBN 1; lines without such a setting are silently dropped.
            ' Apostrophes in the company code are doubled so the literal stays well-formed.
            strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & 1 & ") "
            strSQL = strSQL & " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSQL = strSQL & "  (SW.KAZEI_CD = M01H.KAZEI ) "
            strSQL = strSQL & "WHERE "

            strSQL = strSQL & " SW.KEIJO_FL = " & 1 & " AND "
            ' Skips lines whose TAX_PROC_FL is 1 or 3 when they are tax-voucher lines (ZEIDEN_FL
            ' 1) with zero tax, so empty tax lines do not become entries.
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND  SW.ZEI = 0 AND SW.ZEIDEN_FL = " & 1 & ") AND "

            If PI_IsAkaTenki Then
                strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
            End If
            ' Every non-aggregated column in the select list is repeated here, so rows differing
            ' in any of them remain separate entries.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.SIRSK_CD, "
            strSQL = strSQL & " SW.TAX_PROC_FL, "
            strSQL = strSQL & " SW.M42_SIRSK_RM, "
            strSQL = strSQL & " SW.M42_BUGYO_TORISK, "
            strSQL = strSQL & " SW.M32_BUGYO_TORISK, "
            strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.ZEIDEN_FL, "
            strSQL = strSQL & " SW.GENKAKE_FL, "
            strSQL = strSQL & " SW.SUR_FUGO, "
            strSQL = strSQL & " SW.TANKA_FUGO, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.KAZEI_CD, "
            strSQL = strSQL & " SW.ZEIRIT, "
            strSQL = strSQL & " SW.BUGYO_I_ZEIKBN, "
            strSQL = strSQL & " SW.M52_KARI_KMK, "
            strSQL = strSQL & " SW.M52_KARI_HJO_FL, "
            strSQL = strSQL & " SW.M52_KARI_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " M01H.ZEIRIT_KBN, "
            strSQL = strSQL & " BSM.KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI "
            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' Drops groups whose debit and credit amounts and taxes all sum to zero, for example a
            ' line that was entered and then fully cancelled.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL = strSQL & "ORDER BY "
            ' The loop detects a new voucher only by comparing DATA_NO with the previous row, so
            ' it relies on this ordering keeping the rows of each DATA_NO together.
            strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.KASI_KMK, WK.DENKU_CD "

            ds = New DataSet
            ERR_RTN = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' Com01Err.Inv returns 15 without a message; any other non-zero result returns -255
            ' with the read-failure message.
            If ERR_RTN <> 0 Then
                If ERR_RTN = Com01Def.Com01Err.Inv Then
                    ReadWkData_Sir_1_Denpyo = 15
                    Exit Function
                End If
                PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                Exit Function
            End If

            ' Index of the last entry already filled. For example, with a current length of 5 and
            ' 3 new rows, the array becomes indices 0 to 7, and the new rows go to 5, 6 and 7
            ' because the index is incremented before each write.
            sirSiwakeCount = g_SirSiwake.Length - 1
            ReDim Preserve g_SirSiwake(sirSiwakeCount + ds.Tables(0).Rows.Count)
            ' Sentinel that makes the first row always count as a new voucher, provided no DATA_NO
            ' equals Short.MinValue.
            Tmp_Den.DATA_NO = Short.MinValue
            denpyoSiwakeCount = 0
            changeDenpyoFlg = False

            For i = 0 To ds.Tables(0).Rows.Count - 1
                Dim row As DataRow = ds.Tables(0).Rows(i)
                With row
                    'グループキーが変わった
                    If CInt(.Item("DATA_NO")) <> Tmp_Den.DATA_NO Then
                        changeDenpyoFlg = True
                        Tmp_Den.DATA_NO = CInt(.Item("DATA_NO"))
                        ' Voucher numbers are left-padded with spaces to
                        ' FK01.gunyBUGYO_I_KETA_DEN_NO characters. For example, "123" with a width
                        ' of 6 becomes "   123".
                        Tmp_Den.DEN_NO = CStr(.Item("DEN_NO")).PadLeft(FK01.gunyBUGYO_I_KETA_DEN_NO)
                        Tmp_Den.DEN_YMD = CStr(.Item("DEN_YMD")).Trim
                        Tmp_Den.TEKI_NM1 = CStr(.Item("TEKI_NM1")).Trim
                        Tmp_Den.TEKI_NM2 = CStr(.Item("TEKI_NM2")).Trim
                        Tmp_Den.TORISK_CD = CStr(.Item("SIRSK_CD")).Trim
                        Tmp_Den.TORISK_RM = CStr(.Item("M42_SIRSK_RM")).Trim
                        Tmp_Den.TAX_PROC_FL = CInt(.Item("TAX_PROC_FL"))

                        Tmp_Den.TOKSK_BUGYO_TORISK = CStr(.Item("M32_BUGYO_TORISK")).Trim
                        Tmp_Den.SIRSK_BUGYO_TORISK = CStr(.Item("M42_BUGYO_TORISK")).Trim
                        Tmp_Den.BUKA_BUGYO_BMN = CStr(.Item("M28_BUGYO_BMN")).Trim

                        '前の伝票の行数が１ならばフラグを設定する
                        If denpyoSiwakeCount > 0 Then
                            If denpyoSiwakeCount = 1 Then
                                g_SirSiwake(sirSiwakeCount).DENPYO_FL = "*"
                            Else
                                g_SirSiwake(sirSiwakeCount).DENPYO_FL = " "
                            End If
                        End If
                        denpyoSiwakeCount = 0
                    End If

                    '赤訂正の区分のとき一括消費税をマイナスとする
                    Dim gyakuSiwakeFlg As Boolean
                    ' The entry is reversed when exactly one of the quantity sign and the
                    ' unit-price sign is -1 (for example -1 and 1 give -1, while -1 and -1 give 1
                    ' and no reversal). It is also reversed when both are 0 and the amount sign is
                    ' -1.
                    If (CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO"))) = -1 Then
                        gyakuSiwakeFlg = True
                        '赤数量同時訂正かつ。赤金額単独訂正の場合
                    ElseIf CInt(.Item("SUR_FUGO")) = 0 AndAlso _
                        CInt(.Item("TANKA_FUGO")) = 0 AndAlso _
                        CInt(.Item("KNG_FUGO")) = -1 Then
                        gyakuSiwakeFlg = True
                    Else
                        gyakuSiwakeFlg = False
                    End If

                    sirSiwakeCount = sirSiwakeCount + 1
                    denpyoSiwakeCount = denpyoSiwakeCount + 1

                    With g_SirSiwake(sirSiwakeCount)
                        '罫線フラグの設定
                        If changeDenpyoFlg Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = " "
                        End If

                        ' 以下共通項目
                        .DATA_NO = Tmp_Den.DATA_NO
                        .DENPYO_YMD = Tmp_Den.DEN_YMD
                        .DENPYO_NO = Tmp_Den.DEN_NO

                        ' 借方科目
                        '一括消費税のときの設定
                        If CStr(row.Item("DENKU_CD")).Trim = "114" Then
                            .KARI_KMK = CStr(row.Item("M52_KARI_KMK")).Trim
                            If CInt(row.Item("M52_KARI_HJO_FL")) = 1 Then
                                .KARI_HJO = CStr(row.Item("M52_KARI_HJO")).Trim
                            Else
                                .KARI_HJO = ""
                            End If
                        Else
                            .KARI_KMK = CStr(row.Item("KARI_KMK")).Trim
                            .KARI_HJO = ""
                        End If

                        ' A department flag of 1 uses the voucher's M28 department; otherwise the
                        ' fixed department from the C83 setting is used.
                        If CInt(row.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Tmp_Den.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(row.Item("C83_KARI_BMN")).Trim
                        End If
                        .KARI_GAK = CDec(row.Item("KARI_GAK"))

                        .KARI_ZEI = CDec(row.Item("KARI_ZEI"))
                        ' The debit tax calculation depends on the module's transfer kind, the
                        ' voucher's tax processing flag, the tax-voucher flag and the reversal
                        ' flag.
                        .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, Tmp_Den.TAX_PROC_FL, CInt(row.Item("ZEIDEN_FL")), gyakuSiwakeFlg)
                        .KARI_ZEIKBN = CStr(row.Item("BUGYO_I_ZEIKBN"))
                        ' The tax type and rate are filled only when the line has a tax category;
                        ' otherwise both stay empty.
                        If Trim(CStr(row.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                            .KARI_ZEISYUBETSU = CStr(row.Item("ZEIRIT_KBN"))
                            .KARI_ZEIRIT = CStr(row.Item("ZEIRIT"))
                        Else
                            .KARI_ZEISYUBETSU = ""
                            .KARI_ZEIRIT = ""
                        End If
                        '部門課税区分取引先区分によって取引先を設定する
                        Select Case CInt(row.Item("C83_KARI_TORISK_KBN"))
                            Case FKDef.genmBubyoIToriskKbn.Sirsk
                                .KARI_TORISK = Tmp_Den.SIRSK_BUGYO_TORISK
                            Case FKDef.genmBubyoIToriskKbn.JyuToksk
                                .KARI_TORISK = Tmp_Den.TOKSK_BUGYO_TORISK
                            Case Else
                                .KARI_TORISK = ""
                        End Select

                        ' 貸方科目
                        .KASI_KMK = CStr(row.Item("KASI_KMK")).Trim
                        .KASI_HJO = ""
                        If CInt(row.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Tmp_Den.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(row.Item("C83_KASI_BMN")).Trim
                        End If
                        .KASI_GAK = CDec(row.Item("KASI_GAK"))
                        .KASI_ZEI = CDec(row.Item("KASI_ZEI"))
                        ' The credit side always uses calculation "1", a four-space tax category
                        ' and no tax type or rate, whatever the line's own tax data.
                        .KASI_ZEIKEISAN = "1"
                        .KASI_ZEIKBN = "    "
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""

                        Select Case CInt(row.Item("C83_KASI_TORISK_KBN"))
                            Case FKDef.genmBubyoIToriskKbn.Sirsk
                                .KASI_TORISK = Tmp_Den.SIRSK_BUGYO_TORISK
                            Case FKDef.genmBubyoIToriskKbn.JyuToksk
                                .KASI_TORISK = Tmp_Den.TOKSK_BUGYO_TORISK
                            Case Else
                                .KASI_TORISK = ""
                        End Select

                        '摘要を取得
                        .TEKIYOU = CStr(row.Item("C83_TEKIYOU")).Trim
                        ' The fallback description is used only when C83 gives none. For example,
                        ' with DescriptionKindSetting ToriskCd, code "A01", padded voucher number
                        ' "   123" and DATA_NO 7, the text is "A01    123(7)".
                        If .TEKIYOU = "" Then
                            Select Case DescriptionKindSetting
                                Case genmTekiyou.ToriskCd
                                    .TEKIYOU = Trim(Tmp_Den.TORISK_CD) & " " & Tmp_Den.DEN_NO & "(" & Tmp_Den.DATA_NO & ")"
                                Case genmTekiyou.ToriskRm
                                    .TEKIYOU = Trim(Tmp_Den.TORISK_RM) & " " & Tmp_Den.DEN_NO & "(" & Tmp_Den.DATA_NO & ")"
                                Case genmTekiyou.TekiNm
                                    .TEKIYOU = Trim(Tmp_Den.TEKI_NM1) & Trim(Tmp_Den.TEKI_NM2)
                                Case Else
                                    .TEKIYOU = ""
                            End Select
                        End If

                        '付箋情報
                        .FUSEN_COLOR = CInt(row.Item("C83_FUSEN_COLOR"))
                        .FUSEN_MOJI = CStr(row.Item("C83_FUSEN_MOJI")).Trim

                        '赤訂正の区分のとき一括消費税をマイナスとする
                        .GyakuSiwakeFlg = gyakuSiwakeFlg
                        ' The entry is passed by reference so GyakuSiwake can change it in place
                        ' after all fields are set.
                        If g_SirSiwake(sirSiwakeCount).GyakuSiwakeFlg Then
                            '逆仕訳の場合は逆転する
                            Call GyakuSiwake(g_SirSiwake(sirSiwakeCount))
                        End If

                        ' Clears the flag so that the remaining rows of this voucher are not
                        ' marked as the voucher start.
                        changeDenpyoFlg = False

                    End With

                    '進捗表示
                    PI_frmSyori.ShowProgress( _
                        m_Step_ReadWk.StepNo, _
                        m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / ds.Tables(0).Rows.Count), _
                        m_Step_ReadWk.PbrMax)

                    'キャンセル確認
                    Application.DoEvents()
                    ' DoEvents lets the form process a cancel click between rows. On cancel, the
                    ' array keeps its enlarged size, and slots after the last written row stay as
                    ' ReDim left them.
                    If PI_frmSyori.CancelClicked Then
                        ReadWkData_Sir_1_Denpyo = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If

                End With
            Next i

            '前の伝票の行数が１ならばフラグを設定する
            If denpyoSiwakeCount > 0 Then
                If denpyoSiwakeCount = 1 Then
                    g_SirSiwake(sirSiwakeCount).DENPYO_FL = "*"
                Else
                    g_SirSiwake(sirSiwakeCount).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Sir_1_Denpyo = 0
            Exit Function

        Catch ex As Exception
            Dim sfTraceInfo As StackFrame
            ' Frame 0 is this method, so the message names its declaring type and method name. The
            ' return value stays -255.
            sfTraceInfo = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sfTraceInfo.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sfTraceInfo.GetMethod().Name
            Exit Function

        Finally
            ' Errors while disposing the DataSet are swallowed so that the progress update below
            ' still runs.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

            '進捗表示
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress( _
                m_Step_ReadWk.StepNo, _
                m_Step_ReadWk.PbrVal, _
                m_Step_ReadWk.PbrMax)

        End Try

    End Function

#End Region

End Module
