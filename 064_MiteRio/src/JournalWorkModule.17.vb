' Reads the purchase journal work table into the shared purchase journal array g_SirSiwake, for
' either the red (reversing) transfer or the normal blue transfer. One SQL statement sums the work
' rows per voucher date, optional department and every account and flag column, and joins the
' slip-type master for the department, sub-account, summary and tag settings. Each result row is
' appended to g_SirSiwake, and a new voucher number is drawn from the shared counter
' _journalSlipNo whenever the date or department changes. Rows that count as reverse entries are
' passed to GyakuSiwake after they are stored. The shared progress state m_Step_ReadWk drives the
' progress form.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

    '↓↓大臣仮締処理用 09/09/14 add
    '↑↑大臣仮締処理用 09/09/14 add


    '----------------------------------------------------------------------------------------------------
    '　機能：[大臣仮締]ワークデータ読込処理(仕入伝票明細レコード:Wf24_Siwake_Sir)
    '    :赤転記／青転記  共有  (1日単位/グループ化)
    '　引数：PI_frmSyori As ProgressForm       （I/ )画面モジュール
    '　　　：PI_IsAkaTenki As Boolean          （I/ )赤転記データ対象
    '  排他関連のERRメッセージ追加
    '　　　：PO_ErrMsg As String               （ /O)エラーメッセージ
    '　戻値：ステータスコード                  ( /O)0：正常終了, 0以外：異常終了
    '　備考：
    '----------------------------------------------------------------------------------------------------
    Private Function ReadWkData_Sir_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                            ByVal PI_IsAkaTenki As Boolean,
                                            ByRef PO_ErrMsg As String) As Integer

        Const THIS_FUNC_NAME As String = "ReadWkData_Sir_2_DayGrp"

        ' Stays -255 unless a path below sets it. Other return values are 0 for success, 15 for a
        ' lock conflict, and -100 for a user cancel.
        Dim myReturn As Integer = -255 'ﾘﾀｰﾝ値 初期値(-255:ｼｽﾃﾑｴﾗｰ)
        Dim udtError As Com01Def.Com01Err    'ｴﾗｰ

        Dim strSQL As String   'SQL文
        Dim oraDB_ds As System.Data.DataSet = Nothing  'DB用レコードセット

        ' Holds the last used index of g_SirSiwake. New rows are written after any rows already in
        ' the array, so it grows across calls.
        Dim nDataCnt As Integer    'ｵｰﾙ読込み時のﾃｰﾌﾞﾙの有効ﾃﾞｰﾀ件数
        ' Holds the grouping key of the voucher being built. Every detail row in the same group
        ' takes its date and voucher number from here.
        Dim key As typGrpKey       'グループキー部ワーク
        Dim nGetCnt As Integer     '読込み行数

        Dim IsGyakuSiwake As Boolean '逆仕訳判定

        key = New typGrpKey  'ワーク初期化

        Try

            'ｴﾗｰﾒｯｾｰｼﾞｸﾘｱ
            PO_ErrMsg = ""

            strSQL = "" 'SQL文の初期化

            'SQL文生成
            strSQL &= "SELECT "
            ' The outer query exists only so that groups whose summed amounts are all zero can be
            ' filtered out after aggregation.
            strSQL &= " WK.* "
            strSQL &= "FROM "
            strSQL &= " ("
            strSQL &= "SELECT "
            strSQL &= " SW.DEN_YMD, "
            'UPD 2009/08/18 START
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL &= " SW.M28_DAIJIN_BMN, "
            Else
                ' Without department-based journals, the department column is a constant of four
                ' spaces. After Trim it becomes "", so vouchers then break on the date alone.
                strSQL &= " SPACE(4) AS M28_DAIJIN_BMN, "
            End If
            'UPD 2009/08/18 END
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.ZEIDEN_FL, "
            strSQL &= " SW.GENKAKE_FL, "
            strSQL &= " SW.SUR_FUGO, "
            strSQL &= " SW.TANKA_FUGO, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.DAIJIN_ZEIKBN, "
            strSQL &= " SW.M52_KARI_KMK, "
            strSQL &= " SW.M52_KARI_HJO_FL, "
            strSQL &= " SW.M52_KARI_HJO, "
            strSQL &= " SW.KARI_KMK, "
            strSQL &= " SW.KARI_ZEI_KMK, "
            strSQL &= " SW.KARI_ZEI_HJO_FL, "
            strSQL &= " SW.KASI_KMK, "
            strSQL &= " SW.KASI_ZEI_KMK, "
            strSQL &= " SW.KASI_ZEI_HJO_FL, "

            ' Slip-type master columns get the C84_ prefix so the detail loop can tell them apart
            ' from work-table columns with the same names.
            strSQL &= " DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, "
            strSQL &= " DSM.KARI_BMN AS C84_KARI_BMN, "
            strSQL &= " DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, "
            strSQL &= " DSM.KARI_HJO AS C84_KARI_HJO, "
            strSQL &= " DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, "
            strSQL &= " DSM.KASI_BMN AS C84_KASI_BMN, "
            strSQL &= " DSM.KASI_HJO_FL AS C84_KASI_HJO_FL, "
            strSQL &= " DSM.KASI_HJO AS C84_KASI_HJO, "
            strSQL &= " DSM.TEKIYOU AS C84_TEKIYOU, "
            strSQL &= " DSM.FUSEN AS C84_FUSEN, "
            strSQL &= " DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "

            'V2.4.2.0①↓
            If PI_IsAkaTenki = True Then  '負数登録の場合
                ' For the red transfer, every summed amount is negated so the output entries
                ' cancel the earlier ones. For example, KIN rows of 1000 and 500 produce -1500.
                strSQL &= " SUM(SW.KIN) * -1 AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL &= " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL &= " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL &= " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL &= " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL &= " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI " 'V3.0.2.1②
            Else  '通常の場合
                strSQL &= " SUM(SW.KIN) AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) AS ZEI, "
                strSQL &= " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL &= " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL &= " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL &= " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL &= " SUM(SW.KASI_ZEI) AS KASI_ZEI " 'V3.0.2.1②
            End If
            'V2.4.2.0①↑
            strSQL &= "FROM "
            strSQL &= " WF24_SIWAKE_SIR AS SW "

            strSQL &= " INNER JOIN C84_DAIJIN AS DSM ON "
            strSQL &= "  (SW.DENKU_CD = DSM.DENKU_CD AND "
            ' The company code is embedded as a SQL literal, so each single quote in it is
            ' doubled.
            strSQL &= "   DSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL &= "   DSM.TENKI_KBN = " & CStr(2) & ") "

            strSQL &= "WHERE "
            ' Only rows flagged for posting are read. Rows are also excluded when they are tax
            ' slips (ZEIDEN_FL=1) with TAX_PROC_FL 1 or 3 and zero tax.
            strSQL &= " SW.KEIJO_FL = " & CStr(1) & " AND "
            strSQL &= " NOT (SW.TAX_PROC_FL IN ( " & CStr(1) & ", " & CStr(3) & ") AND " &
                                           " SW.ZEI = 0 AND " &
                                           "SW.ZEIDEN_FL = " & CStr(1) & ") AND "

            ' Red transfer reads rows whose DATA_KBN is not 0, and the normal transfer reads only
            ' DATA_KBN 0. The two calls therefore never read the same rows.
            If PI_IsAkaTenki = True Then  '負数登録の場合以外
                strSQL &= " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                strSQL &= " SW.DATA_KBN = " & CStr(0) & " "
            End If

            'UPD 2009/08/18 START
            strSQL &= "GROUP BY "
            ' The GROUP BY list must match the non-aggregated SELECT list exactly; the department
            ' column is added only when it is selected from the table.
            strSQL &= " SW.DEN_YMD, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL &= " SW.M28_DAIJIN_BMN, "
            End If
            strSQL &= " SW.DENKU_CD, "
            'UPD 2009/08/18 END
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.ZEIDEN_FL, "
            strSQL &= " SW.GENKAKE_FL, "
            strSQL &= " SW.SUR_FUGO, "
            strSQL &= " SW.TANKA_FUGO, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.DAIJIN_ZEIKBN, "
            strSQL &= " SW.M52_KARI_KMK, "
            strSQL &= " SW.M52_KARI_HJO_FL, "
            strSQL &= " SW.M52_KARI_HJO, "
            strSQL &= " SW.KARI_KMK, "
            strSQL &= " SW.KARI_ZEI_KMK, "
            strSQL &= " SW.KARI_ZEI_HJO_FL, "
            strSQL &= " SW.KASI_KMK, "
            strSQL &= " SW.KASI_ZEI_KMK, "
            strSQL &= " SW.KASI_ZEI_HJO_FL, "

            strSQL &= " DSM.KARI_BMN_FL, "
            strSQL &= " DSM.KARI_BMN, "
            strSQL &= " DSM.KARI_HJO_FL, "
            strSQL &= " DSM.KARI_HJO, "
            strSQL &= " DSM.KASI_BMN_FL, "
            strSQL &= " DSM.KASI_BMN, "
            strSQL &= " DSM.KASI_HJO_FL, "
            strSQL &= " DSM.KASI_HJO, "

            strSQL &= " DSM.TEKIYOU, "
            strSQL &= " DSM.FUSEN, "
            strSQL &= " DSM.DENSI_BUNSYO "

            strSQL &= ") AS WK "

            strSQL &= "WHERE "
            ' Drops a group only when all four debit and credit amounts sum to zero. A group with
            ' any nonzero amount is kept.
            strSQL &= " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "

            'ソート順
            strSQL &= "ORDER BY "

            'UPD 2009/08/18 START
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                ' The date, then department, comes first in the sort order, so rows of one voucher
                ' arrive together and the key-break test below works. Within a voucher, rows are
                ' ordered by credit account and then slip type.
                strSQL &= " WK.DEN_YMD, WK.M28_DAIJIN_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                strSQL &= " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If
            'UPD 2009/08/18 END

            'SQL実行
            oraDB_ds = New System.Data.DataSet()
            ' An Inv result means the data is locked: the function returns 15 and leaves the
            ' message empty. Any other failure keeps the return value at -255 and sets the
            ' message.
            udtError = FK01.gcnnMain.ExecuteAdapter(strSQL, oraDB_ds, "")
            '▼ 排他関連のERRメッセージ追加
            If udtError <> Com01Def.Com01Err.Ok Then
                If udtError = Com01Def.Com01Err.Inv Then
                    myReturn = 15      '排他中
                Else
                    'DBｴﾗｰ
                    PO_ErrMsg = "大臣仕訳ワーク(仕入)の読み込みに失敗しました。"
                End If

                Exit Try
            End If
            '▲ 排他関連のERRメッセージ追加

            '配列のサイズ再定義
            nDataCnt = g_SirSiwake.Length - 1  '現在の行数を保持
            ' The array grows by the number of result rows before the loop starts. On a cancel or
            ' exception, the slots after the last filled row keep their default values.
            ReDim Preserve g_SirSiwake(nDataCnt + oraDB_ds.Tables(0).Rows.Count)

            'データ該当なしに仮値設定
            key.VoucherDate = "*---Dummy---*"
            ' The dummy values make the first row always count as a key break, so it gets a fresh
            ' voucher number.
            key.BUKA_DAIJIN_BMN = "*---Dummy---*" 'ADD 2009/08/18

            '読込んだデータ数分繰り返し
            nGetCnt = 0
            ' Each result row becomes one journal entry. With 3 rows for one date and 2 for the
            ' next, the first date gets voucher number N+1 and the next date gets N+2.
            For i As Integer = 0 To oraDB_ds.Tables(0).Rows.Count - 1
                'レコード取得
                With oraDB_ds.Tables(0).Rows.Item(i)

                    '集計キー項目がブレイクしていればグループ情報をセット
                    If CStr(.Item("DEN_YMD")).Trim <> key.VoucherDate OrElse
                        CStr(.Item("M28_DAIJIN_BMN")).Trim <> key.BUKA_DAIJIN_BMN Then

                        '新しい科目コードでデータが来たので、前の集計データを確定

                        '新しいキー項目セット
                        key.DATA_NO = 0 'DATA_NOは自動ｾｯﾄなのでQRYになし。下でｾｯﾄ
                        ' _journalSlipNo is module-level, so voucher numbers continue from
                        ' whatever earlier reads left in it.
                        _journalSlipNo = _journalSlipNo + 1
                        key.VoucherNo = _journalSlipNo  'DEN_NOは採番する 
                        key.VoucherDate = CStr(.Item("DEN_YMD")).Trim
                        key.TORISK_CD = ""
                        ' TAX_PROC_FL is -1 for every voucher built here. That value is what
                        ' GetKariZeiFl receives below.
                        key.TAX_PROC_FL = -1
                        key.TORISK_DAIJIN_HJO = ""
                        key.BUKA_DAIJIN_BMN = CStr(.Item("M28_DAIJIN_BMN")).Trim 'ADD 2009/08/18

                        '伝票内明細№を初期化
                        nGetCnt = 0

                    End If

                    '逆仕訳判定
                    '数量/単価/金額符号=1,-1の場合は逆仕訳。
                    If CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO")) = -1 Then
                        ' The signs multiply to -1 only when one is 1 and the other is -1. For
                        ' example, quantity sign -1 with unit-price sign 1 marks a reverse entry,
                        ' while -1 with -1 does not.
                        IsGyakuSiwake = True

                        '数量/単価符号=0で全額(金額/符号=1 )のときも逆仕訳とする
                    ElseIf CInt(.Item("SUR_FUGO")) = 0 AndAlso
                             CInt(.Item("TANKA_FUGO")) = 0 AndAlso
                             CInt(.Item("KNG_FUGO")) = -1 Then

                        ' With no quantity or unit-price sign, the amount sign alone decides: -1
                        ' marks a reverse entry.
                        IsGyakuSiwake = True
                    Else
                        IsGyakuSiwake = False

                    End If

                    '明細情報をセット
                    nDataCnt = nDataCnt + 1
                    nGetCnt += 1 '読込み行数

                    ' The row is kept in a variable because the inner With block refers to the
                    ' array element, not to the data row.
                    Dim wkRow As DataRow = oraDB_ds.Tables(0).Rows.Item(i)
                    With g_SirSiwake(nDataCnt)
                        .DATA_NO = key.DATA_NO
                        .DENPYO_YMD = key.VoucherDate
                        .DENPYO_NO = key.VoucherNo
                        '借方
                        '無記名定数対応 2024/10/28 CHANGE START
                        '大臣仕訳ワーク.M52_KARI_KMK設定必須化により, 以下の場合分けを上記処理に集約 ※最後の比較項目として追加.
                        If CStr(wkRow.Item("DENKU_CD")).Trim = "114" Then
                            '無記名定数対応 2024/10/28 CHANGE END
                            'ｺｰﾄﾞ定数から伝表作成した場合(消費税仕訳では無いケース)
                            .KARI_KMK = CStr(wkRow.Item("M52_KARI_KMK")).Trim

                            ' For slip type 114, the debit sub-account comes from the M52 columns
                            ' only when their flag is 1. The debit tax account and tax sub-account
                            ' then copy the debit account and sub-account.
                            If CInt(wkRow.Item("M52_KARI_HJO_FL")) = 1 Then
                                .KARI_HJO = CStr(wkRow.Item("M52_KARI_HJO")).Trim
                            Else
                                .KARI_HJO = ""
                            End If

                            .KARI_ZEI_KMK = .KARI_KMK        'UPD 2009/09/18
                            .KARI_ZEI_HJO = .KARI_HJO
                        Else
                            ' For any other slip type, the debit account and tax account come
                            ' straight from the work row, and the debit sub-account is four
                            ' spaces.
                            .KARI_KMK = CStr(wkRow.Item("KARI_KMK"))
                            .KARI_HJO = Space(4)
                            .KARI_ZEI_KMK = CStr(wkRow.Item("KARI_ZEI_KMK"))

                            If CInt(wkRow.Item("KARI_ZEI_HJO_FL")) = 1 Then
                                .KARI_ZEI_HJO = .KARI_HJO
                            Else
                                .KARI_ZEI_HJO = Space(4)
                            End If
                        End If

                        'UPD 2009/08/18 START
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(wkRow.Item("C84_KARI_BMN_FL")) = 1 Then
                                ' When the master flag is 1, the entry takes the grouped
                                ' department, trimmed and right-aligned to four characters. For
                                ' example, "12" becomes "  12". Otherwise it takes the fixed
                                ' department from the master.
                                .KARI_BMN = key.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                            Else
                                .KARI_BMN = CStr(wkRow.Item("C84_KARI_BMN"))
                            End If
                        Else
                            .KARI_BMN = Space(4)
                        End If
                        'UPD 2009/08/18 END

                        .KARI_ZEIKBN = CStr(wkRow.Item("DAIJIN_ZEIKBN"))
                        .KARI_GAK = CDec(wkRow.Item("KARI_GAK"))
                        .KARI_ZEI = CDec(wkRow.Item("KARI_ZEI"))
                        ' The debit tax flag depends on the module's purchase transfer kind, the
                        ' voucher's TAX_PROC_FL (always -1 here), the row's tax-slip flag and the
                        ' reverse-entry result.
                        .KARI_ZEI_FL = GetKariZeiFl(g_nSirTenkiKbn, key.TAX_PROC_FL, CType(CInt(wkRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), IsGyakuSiwake)

                        '貸方
                        .KASI_KMK = CStr(wkRow.Item("KASI_KMK"))
                        ' The credit sub-account is always four spaces, so the credit tax
                        ' sub-account is four spaces whichever way the flag falls.
                        .KASI_HJO = Space(4)
                        .KASI_ZEI_KMK = CStr(wkRow.Item("KASI_ZEI_KMK"))

                        If CInt(wkRow.Item("KASI_ZEI_HJO_FL")) = 1 Then
                            .KASI_ZEI_HJO = .KASI_HJO
                        Else
                            .KASI_ZEI_HJO = Space(4)
                        End If

                        'UPD 2009/08/18 START
                        If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(wkRow.Item("C84_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = key.BUKA_DAIJIN_BMN.Trim.PadLeft(4)
                            Else
                                .KASI_BMN = CStr(wkRow.Item("C84_KASI_BMN"))
                            End If
                        Else
                            .KASI_BMN = Space(4)
                        End If
                        'UPD 2009/08/18 END

                        .KASI_ZEIKBN = C_ZEIKBN_BLANK
                        .KASI_GAK = CDec(wkRow.Item("KASI_GAK"))
                        .KASI_ZEI = CDec(wkRow.Item("KASI_ZEI"))
                        .KASI_ZEI_FL = JournalTaxFlag.Exclude

                        .Summary = CStr(wkRow.Item("C84_TEKIYOU")).Trim
                        ' When the master has no summary text, one is built from the voucher date
                        ' in slash format plus the slip-type name, joined by a space.
                        If .Summary = "" Then .Summary = Com06.ToYMDFormat(key.VoucherDate, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(wkRow.Item("DENKU_RM")).Trim
                        .FUSEN = CInt(wkRow.Item("C84_FUSEN"))
                        .DENSI_BUNSYO = CStr(wkRow.Item("C84_DENSI_BUNSYO")).Trim
                        .BillNo = ""
                        .TEG_SYUBETU = genmDjnTegSyubetu.None
                        .BillDate = ""
                        .TORISK_NM = ""
                        .BANK_NM = ""

                        'データ格納した項目セット
                        .GyakuSiwakeFlg = IsGyakuSiwake
                    End With

                    'UPD 2009/09/14 add START
                    '逆仕訳の場合は借方と貸方を入れ替える処理
                    If g_SirSiwake(nDataCnt).GyakuSiwakeFlg = True Then
                        ' The swap runs after the entry is fully filled, so it works on the
                        ' finished debit and credit values.
                        Call GyakuSiwake(g_SirSiwake(nDataCnt))
                    End If
                    'UPD 2009/09/14 add END
                    'プログレスパーをアップ
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                                m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100 / oraDB_ds.Tables(0).Rows.Count)), _
                                                m_Step_ReadWk.PbrMax)
                    Application.DoEvents() '画面強制描画

                    '中止ボタンがｸﾘｯｸされていれば以降の処理を行わない
                    If PI_frmSyori.CancelClicked = True Then
                        ' Returning -100 stops the read at the current row. Rows stored so far
                        ' stay in g_SirSiwake.
                        myReturn = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                End With

            Next

            ' Reached only when every row was stored without a cancel. Zero result rows also
            ' return 0, and the loop body is skipped.
            myReturn = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' myReturn stays -255 here, and the message carries the exception text, the declaring
            ' type and the method name.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString _
                    & ControlChars.CrLf & sf.GetMethod.Name

        Finally

            'ADD 09/09/09 START 
            Try
                ' Runs on every exit path, including lock errors, cancels and exceptions, so the
                ' dataset is always released.
                If Not oraDB_ds Is Nothing Then
                    oraDB_ds.Dispose()
                    oraDB_ds = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try
            'ADD 09/09/09 END 

            'プログレスパーをアップ
            m_Step_ReadWk.PbrVal += 100
            ' Advancing PbrVal by 100 here means the next step's progress starts after this step's
            ' full range, even when this step failed or was cancelled.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

        ' The function returns through its name, with the status chosen in the Try block.
        ReadWkData_Sir_2_DayGrp = myReturn
    End Function

End Module
