' Reads the deposit journal work table, totals it by the mapping rows for transfer type 4, and
' appends the totals to the shared g_NykSiwake array as Yayoi journal records. One SQL statement
' does the totalling, chosen by PI_IsAkaTenki: the normal pass reads DATA_KBN = 0 rows and the red
' pass reads all other rows with every sum negated. The loop then walks the sorted result and
' starts a new total voucher whenever the department changes. Within each voucher, records are
' tagged first, middle, last or alone. Progress is reported to the calling form for each row and
' once more at the end, and a Cancel click stops the loop.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors

Partial Module JournalExportModule

#Region "定数宣言"


#End Region

#Region "変数宣言"

#End Region

#Region "4.集計入力"
    ''' <summary>
    ''' '''　処理概要：弥生仕訳ワーク(入金)から読込み[集計入力]
    ''' </summary>
    ''' <param name="PI_frmSyori">(INP)呼び出し元フォーム</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>
    '''   0:成功
    ''' -1:失敗
    ''' -9:中止
    ''' 15:該当データ無し	
    ''' 上記に該当しない場合、エラー番号をセット
    ''' </returns>
    Private Function ReadWkData_Nyk_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001,
                                        PI_IsAkaTenki As Boolean,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String                        'SQL文
        Dim ds As DataSet = Nothing                 'データセット
        Dim dsRow As DataRow                        'データセット行
        Dim intNo As Integer                        '登録件数
        Dim intWk As Integer

        ' Holds the header of the voucher being built (department, number, date). Each output row
        ' copies it, and a change of department resets it.
        Dim typBuka_BK As typGrpKey                 'ブレイクキー
        Dim IsNewBuka As Boolean

        Dim com01Result As Com01Def.Com01Err
        ' Set per row from KNG_FUGO. When true, debit and credit of the finished record are
        ' swapped.
        Dim IsDescChecked As Boolean                        '入金時に逆仕訳チェックが入ったか？

        typBuka_BK = New typGrpKey
        Try

            ' Stays -255 if the query fails for a reason other than Inv, or if an exception is
            ' caught.
            ReadWkData_Nyk_4_Gokei = -255

            PO_ErrMsg = ""
            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("                                              '----- 集計 開始
            strSQL = strSQL & "SELECT "

            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_YAYOI_BMN, "                         '弥生部門コード
            Else
                ' In department-less mode the column is still selected as a constant blank so the
                ' reading loop can always fetch M28_YAYOI_BMN. Every row then trims to the same
                ' value, so only the first row causes a break.
                strSQL = strSQL & " SPACE(24) AS M28_YAYOI_BMN, "
            End If

            strSQL = strSQL & " SW.DENKU_CD, "          '伝区コード
            strSQL = strSQL & " SW.DENKU_RM, "          '伝区名
            strSQL = strSQL & " SW.KNG_FUGO, "          '金額符号
            strSQL = strSQL & " SW.M24_YAYOI_HJO, "     '弥生補助コード 
            ' Reference number and date are not grouped, so each group carries the largest value
            ' found among its rows.
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "           '手貸番号
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "         '手貸年月日
            strSQL = strSQL & " SW.KARI_KMK, "          '借方科目
            strSQL = strSQL & " SW.KASI_KMK, "          '貸方科目
            strSQL = strSQL & " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "   '借方補助フラグ
            strSQL = strSQL & " YSM.KARI_HJO AS C81_KARI_HJO, "         '借方補助
            strSQL = strSQL & " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "   '借方部門フラグ
            strSQL = strSQL & " YSM.KARI_BMN AS C81_KARI_BMN, "         '借方部門
            strSQL = strSQL & " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "   '借方税区分
            strSQL = strSQL & " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "   '貸方補助フラグ
            strSQL = strSQL & " YSM.KASI_HJO AS C81_KASI_HJO, "         '貸方補助
            strSQL = strSQL & " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "   '貸方部門フラグ
            strSQL = strSQL & " YSM.KASI_BMN AS C81_KASI_BMN, "         '貸方部門
            strSQL = strSQL & " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "   '貸方税区分
            strSQL = strSQL & " YSM.TEKIYOU AS C81_TEKIYOU, "           '摘要
            strSQL = strSQL & " YSM.TORI_TYPE AS C81_TORI_TYPE, "       '取込種別
            strSQL = strSQL & " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "     '生成元
            strSQL = strSQL & " YSM.MEMO AS C81_MEMO, "                 'メモ
            strSQL = strSQL & " YSM.FUSEN1 AS C81_FUSEN1, "             '付箋1
            strSQL = strSQL & " YSM.FUSEN2 AS C81_FUSEN2, "             '付箋2
            strSQL = strSQL & " YSM.TYOUSEI AS C81_TYOUSEI, "           '調整

            If PI_IsAkaTenki = True Then
                ' Red transfer reverses the totals, so a group summing to 1000 is written as -1000
                ' on both sides.
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "         '赤のため"-"をかける
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "   '赤のため"-"をかける
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI "          '赤のため"-"をかける
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "              '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "        '税抜き額
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI "               '消費税額
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF21_SIWAKE_NYK AS SW "
            strSQL = strSQL & " INNER JOIN C81_YAYOI AS YSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays one SQL string
            ' literal.
            strSQL = strSQL & "   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   YSM.TENKI_KBN = " & 4 & ") "

            strSQL = strSQL & "WHERE "
            If PI_IsAkaTenki = True Then
                ' The red pass takes every row whose DATA_KBN is not 0, and the normal pass takes
                ' only rows with DATA_KBN = 0. The two passes never read the same row.
                strSQL = strSQL & " SW.DATA_KBN <> " & 0 & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & 0 & " "
            End If

            strSQL = strSQL & "GROUP BY "

            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_YAYOI_BMN, "                     '弥生部門コード
            End If

            strSQL = strSQL & " SW.DENKU_CD, "                              '伝区コード
            strSQL = strSQL & " SW.DENKU_RM, "                              '伝区名
            strSQL = strSQL & " SW.KNG_FUGO, "                              '金額符号
            strSQL = strSQL & " SW.M24_YAYOI_HJO, "                         '弥生補助コード 
            strSQL = strSQL & " SW.KARI_KMK, "                              '借方科目
            strSQL = strSQL & " SW.KASI_KMK, "                              '貸方科目
            strSQL = strSQL & " YSM.KARI_HJO_FL, "                          '借方補助フラグ
            strSQL = strSQL & " YSM.KARI_HJO, "                             '借方補助
            strSQL = strSQL & " YSM.KARI_BMN_FL, "                          '借方部門フラグ
            strSQL = strSQL & " YSM.KARI_BMN, "                             '借方部門
            strSQL = strSQL & " YSM.KARI_ZEIKBN, "                          '借方税区分
            strSQL = strSQL & " YSM.KASI_HJO_FL, "                          '貸方補助フラグ
            strSQL = strSQL & " YSM.KASI_HJO, "                             '貸方補助
            strSQL = strSQL & " YSM.KASI_BMN_FL, "                          '貸方部門フラグ
            strSQL = strSQL & " YSM.KASI_BMN, "                             '貸方部門
            strSQL = strSQL & " YSM.KASI_ZEIKBN, "                          '貸方税区分
            strSQL = strSQL & " YSM.TEKIYOU, "                              '摘要
            strSQL = strSQL & " YSM.TORI_TYPE, "                            '取込種別
            strSQL = strSQL & " YSM.SEISEIMOTO, "                           '生成元
            strSQL = strSQL & " YSM.MEMO, "                                 'メモ
            strSQL = strSQL & " YSM.FUSEN1, "                               '付箋1
            strSQL = strSQL & " YSM.FUSEN2, "                               '付箋2
            strSQL = strSQL & " YSM.TYOUSEI "                               '調整
            strSQL = strSQL & ") AS WK "                                                '----- 集計 終了

            strSQL = strSQL & "WHERE "
            ' Drops groups whose amount, net amount and tax all total zero. This applies after
            ' negation too, so reversed groups cancelling to zero produce no record.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "     '税合計額0を除外

            strSQL = strSQL & "ORDER BY "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                ' Sorting by department first keeps each department's rows contiguous. The break
                ' test below depends on this, since it only compares a row with the row before it.
                strSQL = strSQL & " WK.M28_YAYOI_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.KASI_KMK, WK.DENKU_CD "
            End If

            'DBアクセス
            ds = New DataSet
            ' Com01Err.Inv is turned into the 15 return with no message. Any other nonzero result
            ' leaves -255 with a read-failure message.
            com01Result = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If com01Result <> 0 Then
                If com01Result = Com01Def.Com01Err.Inv Then
                    ReadWkData_Nyk_4_Gokei = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' New records go after the existing ones. Example: with 5 existing entries (0–4) and 3
            ' result rows, intNo starts at 4, the array grows to indices 0–7, and rows fill 5, 6
            ' and 7.
            intNo = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(intNo + ds.Tables(0).Rows.Count)

            ' A key no trimmed department code is expected to equal, so the first row always
            ' counts as a break.
            typBuka_BK.BUKA_YAYOI_BMN = "*---Dummy---*"             '部門に合算し始めたのが集計
            ' intWk counts rows written in the current voucher, and IsNewBuka marks that the next
            ' row written opens one.
            intWk = 0                   'ブレイク時合算出力行ポインタ
            IsNewBuka = False           '集計行出力要求フラグ

            Dim i As Integer

            For i = 0 To ds.Tables(0).Rows.Count - 1
                dsRow = ds.Tables(0).Rows(i)

                ' A department change starts a new voucher. At this point intNo still points at
                ' the last record of the previous voucher, which is closed below.
                If CStr(dsRow.Item("M28_YAYOI_BMN")).Trim <> typBuka_BK.BUKA_YAYOI_BMN Then
                    'ブレイク（新伝票)

                    IsNewBuka = True

                    typBuka_BK.DATA_NO = 0
                    ' Every record of a voucher gets DATA_NO 0 and the total voucher number
                    ' C_DEN_NO_TOTAL.
                    typBuka_BK.DEN_NO = C_DEN_NO_TOTAL

                    ' g_nSyutuKjn decides the voucher date: 0 uses the period end as given, and
                    ' any other value uses the period start passed through Com06_99toDD.
                    If g_nSyutuKjn = 0 Then
                        typBuka_BK.DEN_YMD = VoucherDateTo.Trim
                    Else
                        typBuka_BK.DEN_YMD = Com06.Com06_99toDD(VoucherDateFrom.Trim)
                    End If

                    typBuka_BK.TORISK_CD = ""
                    typBuka_BK.TORISK_YAYOI_HJO = ""


                    typBuka_BK.BUKA_YAYOI_BMN = CStr(dsRow.Item("M28_YAYOI_BMN")).Trim

                    ' Closes the previous voucher. If it had one row, that row (written as FIRST)
                    ' becomes ALONE; otherwise its final row becomes LAST. Nothing is closed on
                    ' the first break, because intWk is still 0.
                    If intWk > 0 Then
                        If intWk = 1 Then
                            g_NykSiwake(intNo).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_NykSiwake(intNo).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If
                    intWk = 0

                End If

                ' A sign of -1 marks the group for a debit/credit swap once the record is filled.
                If CInt(dsRow.Item("KNG_FUGO")) = -1 Then
                    IsDescChecked = True
                Else
                    IsDescChecked = False
                End If


                ' Incrementing before the write keeps intNo on the latest written record, which
                ' the break and the after-loop closing use.
                intNo = intNo + 1                   '---> 先頭行へ回った時にも対応する為、IF STATMENT 外に移動
                intWk = intWk + 1

                With g_NykSiwake(intNo)

                    If IsNewBuka = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    .DATA_NO = typBuka_BK.DATA_NO
                    .DENPYO_NO = CStr(typBuka_BK.DEN_NO)
                    .KESSAN = Space(4)
                    .DENPYO_YMD = typBuka_BK.DEN_YMD

                    .KARI_KMK = CStr(dsRow.Item("KARI_KMK")).Trim

                    ' The auxiliary code comes from the work row only when the mapping flag is 1;
                    ' otherwise the debit auxiliary is left blank.
                    If CInt(dsRow.Item("C81_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = CStr(dsRow.Item("M24_YAYOI_HJO")).Trim      'システム設定
                    Else
                        .KARI_HJO = ""
                    End If
                    ' With departments on, flag 1 takes the voucher's department and any other
                    ' value takes the fixed department from the mapping. With departments off, the
                    ' field stays blank.
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(dsRow.Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(typBuka_BK.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(dsRow.Item("C81_KARI_BMN")).Trim                   'リストNO4. 弥生部門コード表
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    Dim Zeirit As Integer = 0
                    ' The rate is looked up for the voucher date, so all rows of one run get the
                    ' same rate.
                    Zeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "A2", typBuka_BK.DEN_YMD)

                    '消費税非課税は内容を「対象外」とする
                    .KARI_ZEIKBN = CStr(dsRow.Item("C81_KARI_ZEIKBN")).Trim & Zeirit & "%"
                    ' A blank tax category leaves only the rate and "%" (e.g. rate 10 gives
                    ' "10%"). That exact match is replaced by "対象外", while "<category>10%" is
                    ' kept.
                    If .KARI_ZEIKBN = Zeirit & "%" Then .KARI_ZEIKBN = "対象外"

                    ' Debit and credit both carry the group total. Tax is put only on the debit
                    ' side, and the credit tax is set to 0 below.
                    .KARI_GAK = CDec(dsRow.Item("KIN"))         '金額
                    .KARI_ZEI = CDec(dsRow.Item("ZEI"))         '消費税額合計

                    '貸方
                    .KASI_KMK = CStr(dsRow.Item("KASI_KMK")).Trim

                    If CInt(dsRow.Item("C81_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(dsRow.Item("M24_YAYOI_HJO")).Trim   'システム設定
                    Else
                        .KASI_HJO = ""
                    End If

                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(dsRow.Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(typBuka_BK.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(dsRow.Item("C81_KASI_BMN")).Trim                   'リストNO4. 弥生部門コード表
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    Zeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "A2", typBuka_BK.DEN_YMD)
                    .KASI_ZEIKBN = CStr(dsRow.Item("C81_KASI_ZEIKBN")).Trim & Zeirit & "%"
                    If .KASI_ZEIKBN = Zeirit & "%" Then .KASI_ZEIKBN = "対象外"

                    .KASI_GAK = CDec(dsRow.Item("KIN"))         '金額
                    .KASI_ZEI = 0

                    .TEKIYOU = CStr(dsRow.Item("C81_TEKIYOU")).Trim
                    ' With no fixed description in the mapping, one is built from the last four
                    ' characters of the period dates plus the document-type name. Mode 0 shows the
                    ' from–to range and other modes show the start only.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = 0 Then
                            .TEKIYOU = Right(VoucherDateFrom, 4) & "～" & Right(VoucherDateTo, 4) & " " & CStr(dsRow.Item("DENKU_RM")).Trim
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(VoucherDateFrom), 4) & " " & CStr(dsRow.Item("DENKU_RM")).Trim
                        End If
                    End If
                    .BANGOU = CStr(dsRow.Item("TEG_NO")).Trim           'Com01で文字列化
                    .KIJITU = CStr(dsRow.Item("TEG_YMD")).Trim          '出力は「YYYY/MM/DD」
                    .TORI_TYPE = CInt(dsRow.Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(dsRow.Item("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(dsRow.Item("C81_MEMO")).Trim
                    .FUSEN1 = CInt(dsRow.Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(dsRow.Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(dsRow.Item("C81_TYOUSEI")).Trim
                    .GyakuSiwakeFlg = IsDescChecked
                End With

                ' The swap runs after every field is set, so it acts on the complete record, tax
                ' fields included.
                If g_NykSiwake(intNo).GyakuSiwakeFlg Then
                    Call GyakuSiwake(g_NykSiwake(intNo))            '借方貸方入替
                End If

                ' Cleared so the remaining rows of the same department are tagged MIDDLE until the
                ' next break.
                IsNewBuka = False
                ' This step's bar advances from its saved base up to base+100 as rows are
                ' processed, e.g. row 2 of 4 adds 50.
                Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / ds.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' Lets the form process the Cancel button click before the flag is checked.
                System.Windows.Forms.Application.DoEvents()   '中止ボタンが押下されたか？
                If (PI_frmSyori.CancelClicked = True) Then
                    ' Cancelling returns -100 and leaves the last voucher unclosed. The Finally
                    ' block still disposes the data and advances the progress.
                    ReadWkData_Nyk_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Closes the final voucher, which no further break reaches, with the same ALONE/LAST
            ' rule.
            If intWk > 0 Then
                If intWk = 1 Then
                    g_NykSiwake(intNo).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_NykSiwake(intNo).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ReadWkData_Nyk_4_Gokei = 0

        Catch excpException As Exception
            ' Frame 0 of a trace taken here is this function, so the message names its type and
            ' method. The return value stays -255.
            Dim stfFrame As New StackTrace
            Dim strErrInfo As String

            strErrInfo = excpException.Message & vbNewLine & vbNewLine
            strErrInfo = strErrInfo & stfFrame.GetFrame(0).GetMethod().ReflectedType.ToString &
                                        vbNewLine & stfFrame.GetFrame(0).GetMethod().Name
            PO_ErrMsg = strErrInfo
        Finally
            ' The inner Finally moves the saved progress base on by 100 and redraws it even if
            ' Dispose throws. The step therefore ends the same way on success, failure or cancel.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch excpThrowaway As Exception
            Finally
                m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
                Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
            End Try
        End Try

    End Function


#End Region


End Module
