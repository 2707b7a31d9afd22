' Reads grouped rows of the in-house slip journal work table, for either the normal run or the
' negated reversing run, and appends one journal line per row to the shared g_ShaSiwake array.
' ReadWkData_Sha_1_Denpyo runs one grouped query, then walks the result in order and starts a new
' slip each time DATA_NO changes. For each row it fills the debit and credit accounts, subsidiary,
' department, tax and partner fields from the row and its joined master settings. When a slip
' closes, a nonzero MIHA_KIN total becomes one extra line built by SetMiharaiSiwake_Sha_1_Denpyo,
' if the unpaid option is on. Progress goes to PI_frmSyori after each row, and a cancel click
' stops the read.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Module DepositJournalLoader

    ''' <summary>
    ''' 処理概要　奉行仕訳ワークデータ(社内伝票)の読み込み
    ''' </summary>
    ''' <param name="PI_frmSyori">(INP)進捗表示画面</param>
    ''' <param name="PI_IsAkaTenki">(INP)赤伝処理中か否か</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PI_MiharaiKariKmk"></param>
    ''' <param name="PI_MiharaiKasiKmk"></param>
    ''' <returns>0以外:失敗</returns>
    ''' <remarks>共通処理</remarks>
    Private Function ReadWkData_Sha_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String,
                                             Optional ByVal PI_MiharaiKariKmk As String = "",
                                             Optional ByVal PI_MiharaiKasiKmk As String = "") As Integer
        ' Result code: it stays -255 for a query failure other than Inv and for any caught
        ' exception, becomes 15 on Inv, -100 on cancel and 0 only when every row and the final
        ' slip close have been handled.
        Dim intRet As Integer = -255
        Dim udtError As Com01Def.Com01Err
        Dim strSql As String
        Dim rsWk As DataSet = Nothing
        ' Starts at the current last index, so new lines go after rows already in g_ShaSiwake
        ' instead of overwriting them. With 3 existing rows it starts at 2, and the first new row
        ' lands at index 3.
        Dim intMaxRowInx As Integer = g_ShaSiwake.Length - 1 '行数　0始まり
        Dim intDenyoKensu As Integer = 0
        Dim decMihaKin As Decimal = 0
        Dim udtGrpKey As New typGrpKey
        Dim blnIsFirstRec As Boolean = False
        Dim strDate As String = ""
        ' Set per row from KNG_FUGO and copied into the line's GyakuSiwakeFlg.
        Dim IsGyakuSiwake As Boolean

        Try
            PO_ErrMsg = ""

            '**********************************
            '奉行仕訳ワーク読込
            '**********************************
            strSql = ""
            ' The outer SELECT wraps the grouped subquery so that its summed amounts can be
            ' filtered and ordered by alias.
            strSql = strSql & "SELECT "
            strSql = strSql & " WK.* "
            strSql = strSql & "FROM "
            strSql = strSql & " ("

            'SELECT 内部ソート
            strSql = strSql & "SELECT "
            strSql = strSql & " SW.DATA_NO, "
            strSql = strSql & " SW.DEN_YMD, "            '伝票年月日
            strSql = strSql & " SW.TEKI_NM1, "           '摘要名称１
            strSql = strSql & " SW.TEKI_NM2, "           '摘要名称２
            strSql = strSql & " SW.DEN_NO, "             '伝票番号
            strSql = strSql & " SW.SIRSK_CD, "           '仕入先コード
            strSql = strSql & " SW.M42_SIRSK_RM, "       '仕入先略称
            strSql = strSql & " SW.M42_BUGYO_TORISK, "   '仕入先コード(奉行)
            strSql = strSql & " SW.M28_BUGYO_BMN, "      '部門コード(奉行)
            strSql = strSql & " SW.DENKU_CD, "           '伝票区分コード
            strSql = strSql & " SW.DENKU_RM, "           '伝票区分略称
            strSql = strSql & " SW.KNG_FUGO, "           '金額符号
            strSql = strSql & " SW.M24_BUGYO_HJO, "      '補助科目コ－ド(奉行)
            ' Note number and date are not grouping keys, so rows that differ only in these are
            ' merged, and the largest value of each is kept.
            strSql = strSql & " MAX(SW.TEG_NO) AS TEG_NO, "                           '手形番号
            strSql = strSql & " MAX(SW.TEG_YMD) AS TEG_YMD, "                         '手形振出日
            strSql = strSql & " SW.KARI_KMK, "           '借方科目コード
            strSql = strSql & " SW.KASI_KMK, "           '貸方科目コード
            '抽出建物・部門マスターより
            strSql = strSql & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "                 '借方部門フラグ
            strSql = strSql & " BSM.KARI_BMN AS C83_KARI_BMN, "                       '借方部門コード
            strSql = strSql & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "                 '借方補助科目フラグ
            strSql = strSql & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "         '借方取引先区分
            strSql = strSql & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "                 '貸方部門フラグ
            strSql = strSql & " BSM.KASI_BMN AS C83_KASI_BMN, "                       '貸方部門コード
            strSql = strSql & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "                 '貸方補助科目フラグ
            strSql = strSql & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "         '貸方取引先区分
            strSql = strSql & " BSM.TEKIYOU AS C83_TEKIYOU, "                         '摘要（建物・部門）
            strSql = strSql & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "                 '付箋色コード（建物・部門）
            strSql = strSql & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "                   '付箋文字（建物・部門）
            ' In the reversing run, every summed amount is negated in SQL. KIN, ZEIOFF, ZEI and
            ' MIHA_KIN therefore reach the loop already signed, and the same line-building code
            ' serves both runs.
            If PI_IsAkaTenki Then
                strSql = strSql & " SUM(SW.KIN) * -1 AS KIN, "      '金額(赤伝のため)
                strSql = strSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "    '本体価格(赤伝のため)
                strSql = strSql & " SUM(SW.ZEI) * -1 AS ZEI, "        '消費税額(赤伝のため)
                strSql = strSql & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "  '未払金額(赤伝のため)
            Else
                strSql = strSql & " SUM(SW.KIN) AS KIN, "      '金額
                strSql = strSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "    '本体価格
                strSql = strSql & " SUM(SW.ZEI) AS ZEI, "        '消費税額
                strSql = strSql & " SUM(SW.MIHA_KIN) AS MIHA_KIN "  '未払金額
            End If

            strSql = strSql & "FROM "
            strSql = strSql & " WF23_SIWAKE_SHA AS SW "
            ' The inner join keeps only work rows whose DENKU_CD has a master row for the current
            ' company with TENKI_KBN 1. Work rows without such a master row are silently left out.
            ' The company code has its quotes doubled before it is concatenated into the SQL text.
            strSql = strSql & " INNER JOIN C83_BUGYO AS BSM ON "
            strSql = strSql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            strSql = strSql & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSql = strSql & "   BSM.TENKI_KBN = " & 1 & ") "

            strSql = strSql & "WHERE "

            ' DATA_KBN 0 selects the rows for the normal run; any other value selects the rows for
            ' the reversing run.
            If PI_IsAkaTenki Then
                '赤伝処理の場合
                strSql = strSql & " SW.DATA_KBN <> " & 0 & " "
            Else
                '黒伝処理の場合
                strSql = strSql & " SW.DATA_KBN = " & 0 & " "
            End If

            ' Grouping repeats every non-aggregated column of the select list, including each
            ' master flag, so rows of one slip with the same account pair and slip type add up
            ' into a single line.
            strSql = strSql & "GROUP BY "
            strSql = strSql & " SW.DATA_NO, "
            strSql = strSql & " SW.DEN_YMD, "            '伝票年月日
            strSql = strSql & " SW.TEKI_NM1, "           '摘要名称１
            strSql = strSql & " SW.TEKI_NM2, "           '摘要名称２
            strSql = strSql & " SW.DEN_NO, "             '伝票番号
            strSql = strSql & " SW.SIRSK_CD, "           '仕入先コード
            strSql = strSql & " SW.M42_SIRSK_RM, "       '仕入先略称
            strSql = strSql & " SW.M42_BUGYO_TORISK, "   '仕入先コード(奉行)
            strSql = strSql & " SW.M28_BUGYO_BMN, "      '部門コード(奉行)
            strSql = strSql & " SW.DENKU_CD, "           '伝票区分コード
            strSql = strSql & " SW.DENKU_RM, "           '伝票区分略称
            strSql = strSql & " SW.KNG_FUGO, "           '金額符号
            strSql = strSql & " SW.M24_BUGYO_HJO, "      '補助科目コ－ド(奉行)
            strSql = strSql & " SW.KARI_KMK, "           '借方科目コード
            strSql = strSql & " SW.KASI_KMK, "           '貸方科目コード
            '抽出建物・部門マスターより
            strSql = strSql & " BSM.KARI_BMN_FL, "                 '借方部門フラグ
            strSql = strSql & " BSM.KARI_BMN, "                       '借方部門コード
            strSql = strSql & " BSM.KARI_HJO_FL, "                 '借方補助科目フラグ
            strSql = strSql & " BSM.KARI_TORISK_KBN, "         '借方取引先区分
            strSql = strSql & " BSM.KASI_BMN_FL, "                 '貸方部門フラグ
            strSql = strSql & " BSM.KASI_BMN, "                       '貸方部門コード
            strSql = strSql & " BSM.KASI_HJO_FL, "                 '貸方補助科目フラグ
            strSql = strSql & " BSM.KASI_TORISK_KBN, "         '貸方取引先区分
            strSql = strSql & " BSM.TEKIYOU, "                         '摘要（建物・部門）
            strSql = strSql & " BSM.FUSEN_COLOR, "                 '付箋色コード（建物・部門）
            strSql = strSql & " BSM.FUSEN_MOJI "                   '付箋文字（建物・部門）

            strSql = strSql & ") AS WK "

            ' Grouped rows whose KIN, ZEIOFF and ZEI are all zero are dropped. MIHA_KIN is not
            ' tested, so an unpaid amount on such a row is never added to decMihaKin.
            strSql = strSql & "WHERE "
            '貸借金額がゼロの行は読まない
            strSql = strSql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            ' The break logic below treats a slip as finished as soon as DATA_NO differs from the
            ' previous row. It therefore depends on this order keeping the rows of one DATA_NO
            ' next to each other.
            strSql = strSql & "ORDER BY "
            strSql = strSql & " WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD "

            rsWk = New DataSet
            ' Fills rsWk.Tables(0) with the result. A Com01Err other than zero means the query
            ' failed.
            udtError = FK01.gcnnMain.ExecuteAdapter(strSql, rsWk, "")
            If udtError <> 0 Then
                ' Inv returns 15 and leaves PO_ErrMsg empty. Any other failure keeps -255 and sets
                ' a message.
                If udtError = Com01Def.Com01Err.Inv Then
                    intRet = 15
                    Exit Try
                End If
                PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                Exit Try
            End If

            ' Sentinel value that no real DATA_NO matches, so the first row always opens a new
            ' slip. Because intDenyoKensu is still 0 at that point, nothing is closed before it.
            udtGrpKey.DATA_NO = Short.MinValue

            ' Row loop. Each pass may close the previous slip, then appends exactly one line for
            ' the current row.
            For i = 0 To rsWk.Tables(0).Rows.Count - 1
                Dim Item As DataRow = rsWk.Tables(0).Rows(i)

                ' Slip break. Before the new key is loaded, the previous slip is closed: it either
                ' gets an unpaid line or has the flag on its last line set.
                If CInt(Item("DATA_NO")) <> udtGrpKey.DATA_NO Then
                    'ブレイク処理
                    If intDenyoKensu > 0 Then
                        '未払計上が発生している場合の処理
                        If decMihaKin <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            '未払仕訳を行配列に追加
                            intMaxRowInx = intMaxRowInx + 1
                            ReDim Preserve g_ShaSiwake(intMaxRowInx)
                            intDenyoKensu = intDenyoKensu + 1

                            ' strDate holds the supplier's partner code, not a date. It is passed
                            ' as both the debit and the credit partner of the unpaid line.
                            strDate = udtGrpKey.SIRSK_BUGYO_TORISK
                            SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(intMaxRowInx), udtGrpKey,
                                                          PI_MiharaiKariKmk, strDate, PI_MiharaiKasiKmk, strDate, decMihaKin)
                        Else
                            '未払計上が発生していない場合の処理
                            If intDenyoKensu = 1 Then
                                ' Without an unpaid line, the slip's last line is flagged "*" when
                                ' it is the slip's only line and " " otherwise. The first line was
                                ' already marked "*" in the row loop.
                                g_ShaSiwake(intMaxRowInx).DENPYO_FL = "*"
                            Else
                                g_ShaSiwake(intMaxRowInx).DENPYO_FL = " "
                            End If
                        End If
                    End If

                    '新規伝票処理
                    blnIsFirstRec = True
                    ' Loads the slip-level key that every line of this slip, and its unpaid line,
                    ' copies from.
                    udtGrpKey.DATA_NO = CInt(Item("DATA_NO"))
                    ' Pads the slip number on the left to the configured width. For example, "123"
                    ' with a width of 6 becomes "   123", and this padded form also appears in
                    ' generated summaries.
                    udtGrpKey.DEN_NO = CStr(Item("DEN_NO")).PadLeft(FK01.gunyBUGYO_I_KETA_DEN_NO)
                    udtGrpKey.DEN_YMD = CStr(Item("DEN_YMD")).Trim
                    udtGrpKey.TEKI_NM1 = CStr(Item("TEKI_NM1")).Trim
                    udtGrpKey.TEKI_NM2 = CStr(Item("TEKI_NM2")).Trim
                    udtGrpKey.TORISK_CD = CStr(Item("SIRSK_CD")).Trim
                    udtGrpKey.TORISK_RM = CStr(Item("M42_SIRSK_RM")).Trim
                    udtGrpKey.TOKSK_BUGYO_TORISK = ""   '特殊取引先コード(奉行)は、明細行にしか出ない
                    udtGrpKey.SIRSK_BUGYO_TORISK = CStr(Item("M42_BUGYO_TORISK")).Trim
                    udtGrpKey.BUKA_BUGYO_BMN = CStr(Item("M28_BUGYO_BMN")).Trim
                    intDenyoKensu = 0
                    decMihaKin = 0      'キーが変わると未払金額集計をクリア
                End If

                '逆仕訳の設定
                If CInt(Item("KNG_FUGO")) = -1 Then
                    IsGyakuSiwake = True
                Else
                    IsGyakuSiwake = False
                End If

                '奉行仕訳ワーク行データ(社内伝票)への情報の移送
                intMaxRowInx = intMaxRowInx + 1
                ReDim Preserve g_ShaSiwake(intMaxRowInx)
                intDenyoKensu = intDenyoKensu + 1
                ' Running unpaid total for the current slip. It is cleared at each DATA_NO break
                ' and read when the slip closes.
                decMihaKin = decMihaKin + CDec(Item("MIHA_KIN"))

                With g_ShaSiwake(intMaxRowInx)
                    '伝票単位の情報　将来複数伝票を一枚にまとめたときの拡張性のため、毎行に情報をセット
                    If blnIsFirstRec Then
                        .DENPYO_FL = "*"                  '新規伝票フラグ
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = udtGrpKey.DATA_NO
                    .DENPYO_YMD = udtGrpKey.DEN_YMD   '伝票年月日(６ケタYYMMDD)
                    .DENPYO_NO = udtGrpKey.DEN_NO     '伝票番号

                    '科目
                    .KARI_KMK = CStr(Item("KARI_KMK")).Trim        '借方科目コード
                    '補助科目
                    Dim strDenkuCode As String
                    ' When the master's debit subsidiary flag is 1, DENKU_CD 311 takes
                    ' M24_BUGYO_HJO and every other slip type takes the supplier's partner code.
                    ' When the flag is not 1, the field is left empty.
                    If CInt(Item("C83_KARI_HJO_FL")) = 1 Then
                        strDenkuCode = CStr(Item("DENKU_CD")).Trim
                        If strDenkuCode = "311" Then '支払・払出伝票
                            .KARI_HJO = CStr(Item("M24_BUGYO_HJO")).Trim
                        Else '振相殺・入金伝票・振込企業（間相手科目が　資産勘定）
                            .KARI_HJO = Trim(udtGrpKey.SIRSK_BUGYO_TORISK)
                        End If
                    Else
                        .KARI_HJO = ""
                    End If
                    '部門
                    If CInt(Item("C83_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = udtGrpKey.BUKA_BUGYO_BMN
                    Else
                        .KARI_BMN = CStr(Item("C83_KARI_BMN")).Trim        '固定 '借方部門コード
                    End If
                    '取引先
                    .KARI_GAK = CDec(Item("KIN"))       'その他(借方金額
                    .KARI_ZEI = 0                       '消費税　
                    .KARI_ZEIKEISAN = "1"               '税計算(1:税抜)
                    .KARI_ZEIKBN = "    "               '税区分
                    .KARI_ZEISYUBETSU = ""              '税種別
                    .KARI_ZEIRIT = ""                   '税率
                    ' The conversion from CInt to the enum relies on Option Strict Off. Only the
                    ' Sirsk class puts the supplier's partner code on the line.
                    Dim torisk_kbn_bugyo As FKDef.genmBubyoIToriskKbn
                    torisk_kbn_bugyo = CInt(Item("C83_KARI_TORISK_KBN"))
                    If torisk_kbn_bugyo = FKDef.genmBubyoIToriskKbn.Sirsk Then
                        .KARI_TORISK = udtGrpKey.SIRSK_BUGYO_TORISK
                    Else
                        .KARI_TORISK = ""
                    End If

                    '科目
                    .KASI_KMK = CStr(Item("KASI_KMK")).Trim         '貸方科目コード
                    '補助科目
                    If CInt(Item("C83_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(Item("M24_BUGYO_HJO")).Trim
                    Else
                        .KASI_HJO = ""
                    End If
                    '部門
                    If CInt(Item("C83_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = udtGrpKey.BUKA_BUGYO_BMN
                    Else
                        .KASI_BMN = CStr(Item("C83_KASI_BMN")).Trim        '固定 '貸方部門コード
                    End If
                    '取引先
                    .KASI_GAK = CDec(Item("KIN"))       'その他(貸方金額
                    strDenkuCode = CStr(Item("DENKU_CD")).Trim
                    ' Only DENKU_CD 311, 317, 318, 381 and 387 carry the summed ZEI on the credit
                    ' side, with tax calculation "2". Every other slip type gets tax 0 and
                    ' calculation "1".
                    If strDenkuCode = "311" OrElse strDenkuCode = "317" OrElse strDenkuCode = "318" OrElse
                       strDenkuCode = "381" OrElse strDenkuCode = "387" Then
                        .KASI_ZEI = CDec(Item("ZEI"))        '消費税　
                        .KASI_ZEIKEISAN = "2"               '税計算(2:税込) '消費税は、内税扱い。
                    Else
                        .KASI_ZEI = 0                       '消費税　
                        .KASI_ZEIKEISAN = "1"               '税計算(1:税抜)
                    End If
                    .KASI_ZEIKBN = "    "                      '税区分
                    .KASI_ZEISYUBETSU = ""                      '税種別
                    .KASI_ZEIRIT = ""                           '税率
                    '取引先
                    Dim torisk_kbn_bugyo2 As FKDef.genmBubyoIToriskKbn
                    torisk_kbn_bugyo2 = CInt(Item("C83_KASI_TORISK_KBN"))
                    If torisk_kbn_bugyo2 = FKDef.genmBubyoIToriskKbn.Sirsk Then
                        .KASI_TORISK = udtGrpKey.SIRSK_BUGYO_TORISK
                    Else
                        .KASI_TORISK = ""
                    End If

                    ' The master's summary text wins. A summary is generated only when the master
                    ' leaves it blank.
                    .TEKIYOU = CStr(Item("C83_TEKIYOU")).Trim                 '摘要

                    If .TEKIYOU = "" Then
                        Select Case PaymentSummaryKind
                            Case genmTekiyou.ToriskCd
                                ' For example, TORISK_CD "A01", DEN_NO "   123" and DATA_NO 45
                                ' give "A01    123(45)".
                                .TEKIYOU = Trim(udtGrpKey.TORISK_CD) & " " & udtGrpKey.DEN_NO & "(" & udtGrpKey.DATA_NO & ")"
                            Case genmTekiyou.ToriskRm
                                .TEKIYOU = Trim(udtGrpKey.TORISK_RM) & " " & udtGrpKey.DEN_NO & "(" & udtGrpKey.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(udtGrpKey.TEKI_NM1) & Trim(udtGrpKey.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If
                    ' The sticky-note colour and text come from the slip type's master row.
                    .FUSEN_COLOR = CInt(Item("C83_FUSEN_COLOR"))        '付箋色コード
                    .FUSEN_MOJI = CStr(Item("C83_FUSEN_MOJI")).Trim           '付箋文字

                    '逆仕訳フラグ
                    .GyakuSiwakeFlg = IsGyakuSiwake
                End With

                ' GyakuSiwake runs on the stored line only after all of its fields are set, so it
                ' sees the finished debit and credit values.
                If g_ShaSiwake(intMaxRowInx).GyakuSiwakeFlg Then GyakuSiwake(g_ShaSiwake(intMaxRowInx))

                blnIsFirstRec = False

                ' Progress advances within a 100-point band above the step's base value. For
                ' example, with 4 rows, row i=0 shows base+25 and the last row shows base+100.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / rsWk.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' Lets the form process pending clicks, so that CancelClicked can change during
                ' the loop.
                Application.DoEvents()

                ' On cancel, the lines already appended stay in g_ShaSiwake, and the current slip
                ' is never closed because the final break below is skipped.
                If PI_frmSyori.CancelClicked = True Then
                    intRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next i

            'ループ処理後、仕上げ処理
            'ブレイク処理
            If intDenyoKensu > 0 Then
                '未払計上が発生している場合の処理
                If decMihaKin <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    '未払仕訳を行配列に追加
                    intMaxRowInx = intMaxRowInx + 1
                    ' Closes the last slip after the loop, because no further DATA_NO change will
                    ' trigger the break inside the loop.
                    ReDim Preserve g_ShaSiwake(intMaxRowInx)
                    intDenyoKensu = intDenyoKensu + 1

                    ' As in the loop, the supplier's partner code is passed as the partner on both
                    ' sides of the unpaid line.
                    strDate = udtGrpKey.SIRSK_BUGYO_TORISK
                    SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(intMaxRowInx), udtGrpKey,
                                                  PI_MiharaiKariKmk, strDate, PI_MiharaiKasiKmk, strDate, decMihaKin)
                Else
                    '未払計上が発生していない場合の処理
                    If intDenyoKensu = 1 Then
                        ' Flag rule for the last slip, the same as at an in-loop break.
                        g_ShaSiwake(intMaxRowInx).DENPYO_FL = "*"
                    Else
                        g_ShaSiwake(intMaxRowInx).DENPYO_FL = " "
                    End If
                End If
            End If

            ' Reached only when every row and the last slip close have completed without cancel or
            ' error.
            intRet = 0
        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this function, so the message names this
            ' module and method.
            Dim objStack As New StackTrace()
            '下でコールスタック(0)としているのは当該関数の位置情報を取得するため
            Dim objFrame As StackFrame = objStack.GetFrame(0)

            ' intRet stays -255, so the caller sees a failure together with this text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name
        Finally
            ' Disposal errors are swallowed, so that cleanup cannot replace the result or message
            ' already set.
            Try
                If Not rsWk Is Nothing Then
                    rsWk.Dispose()
                    rsWk = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The step's base always advances by 100 in Finally, on success, cancel and error
            ' alike. This keeps the next step's progress band aligned.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        ' 0 is success; 15, -100 and -255 are failures.
        Return intRet

    End Function

    ''' <summary>
    ''' 処理概要　未払仕訳計上（1伝票）(社内伝票）
    ''' </summary>
    Private Sub SetMiharaiSiwake_Sha_1_Denpyo(ByRef P_ShaSiwake As gtypSiwakeRec,
                                              ByRef PI_GrpKey As typGrpKey,
                                              ByVal PI_MiharaiKariKmk As String,
                                              ByVal PI_MiharaiKariTorisk As String,
                                              ByVal PI_MiharaiKasiKmk As String,
                                              ByVal PI_MiharaiKasiTorisk As String,
                                              ByVal PI_MihaKin As Decimal)
        ' Fills one unpaid line for the slip in PI_GrpKey. It posts PI_MihaKin on both sides,
        ' between the two given accounts.
        With P_ShaSiwake
            ' The unpaid line always continues its slip and never opens one, even when the slip
            ' had a single line.
            .DENPYO_FL = " "        '未払仕訳の場合は常に計上扱い
            '伝票単位の情報　将来複数伝票を一枚にまとめたときの拡張性のため、毎行に情報をセット
            .DATA_NO = PI_GrpKey.DATA_NO
            .DENPYO_YMD = PI_GrpKey.DEN_YMD   '伝票年月日(６ケタYYMMDD)
            .DENPYO_NO = PI_GrpKey.DEN_NO     '伝票番号

            '科目
            .KARI_KMK = PI_MiharaiKariKmk                  '借方科目コード
            '補助科目
            .KARI_HJO = ""
            '部門
            .KARI_BMN = ""
            '取引先
            .KARI_GAK = PI_MihaKin       'その他借方金額
            ' Neither side of the unpaid line carries tax, subsidiary or department values.
            .KARI_ZEI = 0                   '消費税　
            .KARI_ZEIKEISAN = "1"           '税計算(1:税抜)
            .KARI_ZEIKBN = "    "           '税区分
            .KARI_ZEISYUBETSU = ""          '税種別
            .KARI_ZEIRIT = ""                   '税率
            ' Both partner fields come from the caller. ReadWkData_Sha_1_Denpyo passes the
            ' supplier's partner code for each.
            .KARI_TORISK = PI_MiharaiKariTorisk

            '科目
            .KASI_KMK = PI_MiharaiKasiKmk                   '貸方科目コード
            '補助科目
            .KASI_HJO = ""
            '部門
            .KASI_BMN = ""
            '取引先
            .KASI_GAK = PI_MihaKin       'その他貸方金額
            .KASI_ZEI = 0                       '消費税　
            .KASI_ZEIKEISAN = "1"               '税計算(1:税抜)
            .KASI_ZEIKBN = "    "               '税区分
            .KASI_ZEISYUBETSU = ""              '税種別
            .KASI_ZEIRIT = ""                   '税率
            ' The summary is always generated from PaymentSummaryKind, because an unpaid line has
            ' no master summary text.
            .KASI_TORISK = PI_MiharaiKasiTorisk

            ' Uses the same summary rules as ordinary lines, so the unpaid line reads the same as
            ' a generated summary on its slip.
            Select Case PaymentSummaryKind
                Case genmTekiyou.ToriskCd
                    .TEKIYOU = Trim(PI_GrpKey.TORISK_CD) & " " & PI_GrpKey.DEN_NO & "(" & PI_GrpKey.DATA_NO & ")"
                Case genmTekiyou.ToriskRm
                    .TEKIYOU = Trim(PI_GrpKey.TORISK_RM) & " " & PI_GrpKey.DEN_NO & "(" & PI_GrpKey.DATA_NO & ")"
                Case genmTekiyou.TekiNm
                    .TEKIYOU = Trim(PI_GrpKey.TEKI_NM1) & Trim(PI_GrpKey.TEKI_NM2)
                Case Else
                    .TEKIYOU = ""
            End Select
            ' The sticky-note fields are reset, because the array slot was grown by ReDim Preserve
            ' and has no master row to copy from.
            .FUSEN_COLOR = 0              '付箋色コード
            .FUSEN_MOJI = ""              '付箋文字
        End With


    End Sub


End Module
