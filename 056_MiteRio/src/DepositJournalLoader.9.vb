' Reads the sales journal work table, grouped per customer and joined to the department-journal
' master and the tax header, and appends one entry per aggregated row to the shared g_UriSiwake
' array. The SQL sums amounts per customer, tax handling flag, department and journal keys, and
' negates them for red-slip runs. It also drops groups whose four debit and credit amounts are all
' zero. Rows arrive sorted so that consecutive rows sharing customer, tax flag and department form
' one voucher group, which the loop detects by comparing each row with typPrvGrpKey. Each entry
' gets debit and credit sides built from the row and its master settings, plus a reverse flag that
' passes the entry to GyakuSiwake. Progress is shown per row, and the step value advances by 100
' on every exit, including cancel and error.
Partial Module DepositJournalLoader

    '-------------------------------------------------------------------------------
    '　機能：F23仕訳ワークから取引先集計の帳票に必要なレコードを読み込む(売上)
    '　引数：PI_frmSyori       (I)   ProgressFormのインスタンス
    '　　　：PI_IsAkaTenki     (I)   赤伝であるか？ True= 赤伝 False=黒伝
    '　　　：PO_ErrMsg         (O)   エラーの場合、エラーメッセージが返る
    '　戻値：  0       ：正常終了
    '　　　： 15       ：データ無し
    '　　　：-100      ：ユーザ・キャンセル
    '　　　：左記以外  ：異常終了
    '-------------------------------------------------------------------------------
    Private Function ReadWkData_Uri_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                                ByVal PI_IsAkaTenki As Boolean, _
                                                ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless a later step assigns it, so a read failure or an exception returns
        ' -255 together with a message in PO_ErrMsg.
        Dim nRet As Integer = -255
        Dim typErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim dtsReadWk As DataSet = Nothing
        Dim i As Integer
        ' Index of the last filled slot in g_UriSiwake; it starts at the existing last index so
        ' new entries are appended after what earlier reads stored.
        Dim nPrvSiwakeCnt As Integer
        ' Number of entries written for the current voucher group; it is reset at each group
        ' break.
        Dim nDataKhnCnt As Integer
        ' True only while the first row after a group break is being written, so only that entry
        ' is flagged with "*".
        Dim bChgDenNo As Boolean
        Dim b_gyaku As Boolean

        ' Holds the current group's key (customer, tax flag, department) and the header values
        ' copied into every entry of that group.
        Dim typPrvGrpKey As typGrpKey = Nothing


        Try
            PO_ErrMsg = ""
            strSQL = ""
            'SQL文生成
            strSQL &= "SELECT "
            strSQL &= " WK.* "
            strSQL &= "FROM "
            strSQL &= " (" '複合SQLの1つめ開始
            strSQL &= "SELECT "
            strSQL &= " SW.TOKSK_CD, "
            strSQL &= " SW.TAX_PROC_FL, "
            strSQL &= " SW.M32_TOKSK_RM, "
            strSQL &= " SW.M32_BUGYO_TORISK, "
            ' Without department journaling, a constant four-space column keeps the result shape
            ' the same, so the loop can always read M28_BUGYO_BMN; after Trim it is "" for every
            ' row.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL &= " SW.M28_BUGYO_BMN, "
            Else
                strSQL &= " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.ZEIDEN_FL, "
            strSQL &= " SW.GENKAKE_FL, "
            strSQL &= " SW.SUR_FUGO, "
            strSQL &= " SW.TANKA_FUGO, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.KAZEI_CD, "
            strSQL &= " SW.ZEIRIT, "
            strSQL &= " SW.BUGYO_I_ZEIKBN, "
            strSQL &= " SW.KARI_KMK, "
            strSQL &= " SW.KASI_KMK, "
            strSQL &= " ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, "
            '部門仕訳マスタ（C83_BUGYO）
            strSQL &= " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSQL &= " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSQL &= " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSQL &= " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSQL &= " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSQL &= " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSQL &= " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSQL &= " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSQL &= " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSQL &= " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSQL &= " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' For red-slip runs each sum is negated, for example rows with KIN 1000 and 500 give
            ' 1500 on a normal run and -1500 on a red-slip run.
            If PI_IsAkaTenki Then
                strSQL &= " SUM(SW.KIN) * -1 AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL &= " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL &= " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL &= " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL &= " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL &= " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL &= " SUM(SW.KIN) AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) AS ZEI, "
                strSQL &= " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL &= " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL &= " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL &= " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL &= " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            strSQL &= "FROM "
            strSQL &= " WF23_SIWAKE_URI AS SW "
            '部門仕訳マスタとのジョイン（全件取得）
            strSQL &= " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL &= "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            strSQL &= "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL &= "   BSM.TENKI_KBN = " & 3 & ") "
            'H01課税取引テーブルとのジョイン
            strSQL &= " LEFT JOIN M01_KAZEI_HD AS M01H ON "
            strSQL &= "  (SW.KAZEI_CD = M01H.KAZEI ) "
            strSQL &= "WHERE "
            '経理集計表に表示されない仕訳を除く
            strSQL &= " SW.KEIJO_FL = " & 1 & " AND "
            ' Rows with KEIJO_FL other than 1 are skipped, as are rows whose TAX_PROC_FL is 1 or 3
            ' when ZEIDEN_FL is 1 at the same time.
            strSQL &= " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND SW.ZEIDEN_FL = " & 1 & ") AND "
            ' Red-slip runs take only rows with nonzero DATA_KBN, and normal runs take only
            ' DATA_KBN 0, so the two runs never read the same rows.
            If PI_IsAkaTenki Then
                strSQL &= " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL &= " SW.DATA_KBN = " & 0 & " "
            End If
            strSQL &= "GROUP BY "
            strSQL &= " SW.TOKSK_CD, "
            strSQL &= " SW.TAX_PROC_FL, "
            strSQL &= " SW.M32_TOKSK_RM, "
            strSQL &= " SW.M32_BUGYO_TORISK, "
            ' The department column is grouped only when it is selected from the table; the
            ' constant SPACE(4) column needs no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL &= " SW.M28_BUGYO_BMN, "
            End If
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.ZEIDEN_FL, "
            strSQL &= " SW.GENKAKE_FL, "
            strSQL &= " SW.SUR_FUGO, "
            strSQL &= " SW.TANKA_FUGO, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.KAZEI_CD, "
            strSQL &= " SW.ZEIRIT, "
            strSQL &= " SW.BUGYO_I_ZEIKBN, "
            strSQL &= " SW.KARI_KMK, "
            strSQL &= " SW.KASI_KMK, "
            strSQL &= " M01H.ZEIRIT_KBN, "
            strSQL &= " BSM.KARI_BMN_FL, "
            strSQL &= " BSM.KARI_BMN, "
            strSQL &= " BSM.KARI_HJO_FL, "
            strSQL &= " BSM.KARI_TORISK_KBN, "
            strSQL &= " BSM.KASI_BMN_FL, "
            strSQL &= " BSM.KASI_BMN, "
            strSQL &= " BSM.KASI_HJO_FL, "
            strSQL &= " BSM.KASI_TORISK_KBN, "
            strSQL &= " BSM.TEKIYOU, "
            strSQL &= " BSM.FUSEN_COLOR, "
            strSQL &= " BSM.FUSEN_MOJI "
            strSQL &= ") AS WK " '複合SQLの1つめ終り
            strSQL &= "WHERE "
            ' Applied after aggregation, so a group is dropped only when its summed debit amount,
            ' debit tax, credit amount and credit tax are all zero.
            strSQL &= " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL &= "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL &= " WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL &= " WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD "
            End If

            '読込み実行
            dtsReadWk = New DataSet
            typErr = FK01.gcnnMain.ExecuteAdapter(strSQL, dtsReadWk, "")
            ' A nonzero result of Com01Err.Inv means the query found no rows and maps to 15; any
            ' other nonzero result keeps -255 and sets the read error message.
            If typErr <> 0 Then
                If typErr = Com01Def.Com01Err.Inv Then
                    'データがなかったとき
                    nRet = 15
                    Exit Try
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            '配列の拡張
            nPrvSiwakeCnt = g_UriSiwake.Length - 1
            ' Grows the array by exactly the number of rows read while keeping earlier entries, so
            ' the loop can fill indexes nPrvSiwakeCnt+1 through the new upper bound.
            ReDim Preserve g_UriSiwake(nPrvSiwakeCnt + dtsReadWk.Tables(0).Rows.Count)

            'キー項目のダミー値をセット
            typPrvGrpKey.TORISK_CD = "*---Dummy---*"
            typPrvGrpKey.TAX_PROC_FL = -1
            typPrvGrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"

            '初期化
            nDataKhnCnt = 0
            bChgDenNo = False

            '読込んだレコード数分繰り返し
            For i = 0 To dtsReadWk.Tables(0).Rows.Count - 1
                Dim drRow As DataRow = dtsReadWk.Tables(0).Rows(i)
                With drRow
                    '得意先コードブレイク判定
                    If Not (CStr(.Item("TOKSK_CD")).Trim = typPrvGrpKey.TORISK_CD) OrElse _
                             CInt(.Item("TAX_PROC_FL")) <> typPrvGrpKey.TAX_PROC_FL OrElse _
                             CStr(.Item("M28_BUGYO_BMN")).Trim <> typPrvGrpKey.BUKA_BUGYO_BMN Then

                        '伝票番号変更フラグON
                        bChgDenNo = True

                        '伝票番号用の値をクリア
                        typPrvGrpKey.DATA_NO = 0
                        ' Every group starts with data number 0 and the C_DEN_NO_TOTAL voucher
                        ' number; the voucher date comes from VoucherDateTo when g_nSyutuKjn is 0,
                        ' otherwise from VoucherDateFrom converted by Com06_99toDD.
                        typPrvGrpKey.DEN_NO = C_DEN_NO_TOTAL
                        '伝票日付作成
                        If g_nSyutuKjn = 0 Then
                            typPrvGrpKey.DEN_YMD = VoucherDateTo.Trim
                        Else
                            typPrvGrpKey.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                        End If

                        '今見ている行の値を保持
                        typPrvGrpKey.TORISK_CD = CStr(.Item("TOKSK_CD")).Trim
                        typPrvGrpKey.TORISK_RM = CStr(.Item("M32_TOKSK_RM")).Trim
                        typPrvGrpKey.TAX_PROC_FL = CInt(.Item("TAX_PROC_FL"))
                        typPrvGrpKey.TOKSK_BUGYO_TORISK = CStr(.Item("M32_BUGYO_TORISK")).Trim
                        ' Sales entries have no supplier side, so this part of the key is always
                        ' blank here.
                        typPrvGrpKey.SIRSK_BUGYO_TORISK = ""
                        typPrvGrpKey.BUKA_BUGYO_BMN = CStr(.Item("M28_BUGYO_BMN")).Trim

                        ' Before the new group starts, the last entry of the previous group is
                        ' flagged: "*" if that group had a single entry (its first and last entry
                        ' are the same), otherwise blank.
                        If nDataKhnCnt > 0 Then
                            '読込んだ伝票が1枚のとき
                            If nDataKhnCnt = 1 Then
                                g_UriSiwake(nPrvSiwakeCnt).DENPYO_FL = "*"
                            Else
                                g_UriSiwake(nPrvSiwakeCnt).DENPYO_FL = " "
                            End If
                        End If
                        nDataKhnCnt = 0
                    End If

                    '逆仕訳フラグセット
                    If CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO")) = -1 Then
                        b_gyaku = True
                    ElseIf CInt(.Item("SUR_FUGO")) = 0 AndAlso CInt(.Item("TANKA_FUGO")) = 0 AndAlso _
                        CInt(.Item("KNG_FUGO")) = -1 Then
                        b_gyaku = True
                    Else
                        b_gyaku = False
                    End If
                    '値をセット()
                    nPrvSiwakeCnt += 1
                    nDataKhnCnt += 1
                    With g_UriSiwake(nPrvSiwakeCnt)
                        If bChgDenNo Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = " "
                        End If

                        .DATA_NO = typPrvGrpKey.DATA_NO
                        .DENPYO_YMD = typPrvGrpKey.DEN_YMD
                        .DENPYO_NO = typPrvGrpKey.DEN_NO

                        '【借方】
                        '借方科目コード
                        .KARI_KMK = CStr(drRow.Item("KARI_KMK")).Trim
                        '借方補助科目コード
                        .KARI_HJO = ""
                        '借方部門コード
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            ' With department journaling, a master flag of 1 takes the group's
                            ' department from the journal row and any other value takes the
                            ' master's fixed debit department.
                            If CInt(drRow.Item("C83_KARI_BMN_FL")) = 1 Then
                                '仕訳の部門コード
                                .KARI_BMN = typPrvGrpKey.BUKA_BUGYO_BMN
                            Else
                                'マスタの借方部門コード
                                .KARI_BMN = CStr(drRow.Item("C83_KARI_BMN")).Trim
                            End If
                        Else
                            .KARI_BMN = ""
                        End If
                        '借方金額
                        .KARI_GAK = CDec(drRow.Item("KARI_GAK"))
                        '借方消費税額
                        .KARI_ZEI = CDec(drRow.Item("KARI_ZEI"))
                        '借方税計算タイプ
                        .KARI_ZEIKEISAN = "1"
                        '借方税区分
                        .KARI_ZEIKBN = "    "
                        '借方税種別
                        .KARI_ZEISYUBETSU = ""
                        '借方税率
                        .KARI_ZEIRIT = ""
                        '借方取引先
                        Select Case CInt(drRow.Item("C83_KARI_TORISK_KBN"))
                            ' Only the customer classification copies the group's customer code
                            ' into the debit partner; every other classification leaves it blank.
                            Case FKDef.genmBubyoIToriskKbn.Toksk
                                .KARI_TORISK = typPrvGrpKey.TOKSK_BUGYO_TORISK
                            Case Else
                                .KARI_TORISK = ""
                        End Select

                        '【貸方】
                        '貸方科目コード
                        .KASI_KMK = CStr(drRow.Item("KASI_KMK")).Trim
                        '貸方補助科目コード
                        .KASI_HJO = ""
                        '貸方部門コード
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(drRow.Item("C83_KASI_BMN_FL")) = 1 Then
                                '仕訳の部門コード
                                .KASI_BMN = typPrvGrpKey.BUKA_BUGYO_BMN
                            Else
                                'マスタの貸方部門コード
                                .KASI_BMN = CStr(drRow.Item("C83_KASI_BMN")).Trim
                            End If
                        Else
                            .KASI_BMN = ""
                        End If
                        '貸方金額
                        .KASI_GAK = CDec(drRow.Item("KASI_GAK"))
                        '貸方消費税額
                        .KASI_ZEI = CDec(drRow.Item("KASI_ZEI"))
                        '貸方税計算タイプ
                        .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, typPrvGrpKey.TAX_PROC_FL, CInt(drRow.Item("ZEIDEN_FL")), b_gyaku)
                        '貸方税区分
                        .KASI_ZEIKBN = CStr(drRow.Item("BUGYO_I_ZEIKBN"))
                        '貸方税種別,貸方税率
                        If Trim(CStr(drRow.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                            '零以外の場合
                            .KASI_ZEISYUBETSU = CStr(drRow.Item("ZEIRIT_KBN"))
                            .KASI_ZEIRIT = CStr(drRow.Item("ZEIRIT"))
                        Else
                            '零の場合
                            .KASI_ZEISYUBETSU = ""
                            .KASI_ZEIRIT = ""
                        End If
                        '貸方取引先
                        Select Case CInt(drRow.Item("C83_KASI_TORISK_KBN"))
                            Case FKDef.genmBubyoIToriskKbn.Toksk
                                .KASI_TORISK = typPrvGrpKey.TOKSK_BUGYO_TORISK
                            Case Else
                                .KASI_TORISK = ""
                        End Select

                        '摘要作成
                        .TEKIYOU = CStr(drRow.Item("C83_TEKIYOU")).Trim
                        '摘要が取得できなかった場合
                        If .TEKIYOU = "" Then
                            '約定日付(終了日付)の年月日
                            '出力区分が「日」
                            If g_nSyutuKjn = 0 Then
                                .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & _
                                             Right(VoucherDateTo, 4) & " " & _
                                             Trim(typPrvGrpKey.TORISK_CD) & " " & _
                                             Trim(typPrvGrpKey.TOKSK_BUGYO_TORISK)
                            Else
                                '出力区分が「月」
                                .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & _
                                             Trim(typPrvGrpKey.TORISK_CD) & " " & _
                                             Trim(typPrvGrpKey.TOKSK_BUGYO_TORISK)
                            End If
                        End If
                        .FUSEN_COLOR = CInt(drRow.Item("C83_FUSEN_COLOR"))
                        .FUSEN_MOJI = CStr(drRow.Item("C83_FUSEN_MOJI")).Trim

                        .GyakuSiwakeFlg = b_gyaku
                    End With
                    ' GyakuSiwake receives the entry only after every field is set, so it works on
                    ' the finished debit and credit values.
                    If g_UriSiwake(nPrvSiwakeCnt).GyakuSiwakeFlg Then
                        GyakuSiwake(g_UriSiwake(nPrvSiwakeCnt))
                    End If
                    ' Cleared after the first write so the remaining entries of the same group get
                    ' a blank flag.
                    bChgDenNo = False

                    'プログレスバー更新
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / dtsReadWk.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                    ' DoEvents lets the form process a click on Cancel, which is checked right
                    ' after; on cancel the entries already written and the enlarged array are left
                    ' as they are.
                    System.Windows.Forms.Application.DoEvents()
                    '中止ボタン押下チェック
                    If PI_frmSyori.CancelClicked Then
                        nRet = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End With
            Next i

            ' Applies the same last-entry flag rule to the final group, which no later break would
            ' reach.
            If nDataKhnCnt > 0 Then
                'データが1枚のとき
                If nDataKhnCnt = 1 Then
                    g_UriSiwake(nPrvSiwakeCnt).DENPYO_FL = "*"
                Else
                    g_UriSiwake(nPrvSiwakeCnt).DENPYO_FL = " "
                End If
            End If

            nRet = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the type and method where the exception
            ' was caught.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        stFrame.GetMethod().Name
        Finally
            'データセット破棄
            Try
                If Not dtsReadWk Is Nothing Then
                    dtsReadWk.Dispose()
                    dtsReadWk = Nothing
                End If
            Catch ex As Exception
                'キャッチしても何もしない
            End Try

            '進捗率表示
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return nRet
    End Function
End Module
