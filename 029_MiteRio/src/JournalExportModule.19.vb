' Turns the vehicle journal work table into Yayoi accounting journal records appended to the
' shared array g_ShaSiwake. ReadWkData_Sha_1_Denpyo reads work rows joined to the Yayoi journal
' master and already summed per group. It walks them in order and emits one record per row.
' Consecutive rows with the same DATA_NO form one voucher: its first record is flagged as the
' heading and its last as the end. When a voucher's unpaid total is nonzero and the unpaid option
' is on, SetMiharaiSiwake_Sha_1_Denpyo appends a closing unpaid record instead, and progress,
' cancellation and the step value in m_Step_ReadWk go through the passed processing form.
Option Strict Off
Option Explicit On

Partial Module JournalExportModule
    '弥生会計用データ作成

#Region " 弥生仕訳ワーク（車両）の区分設定 "
#End Region

#Region " 仕訳データワークを作成するための宣言 "

#End Region

#Region " 仕訳データワークを作成するための宣言（支払）"

    'ワーク作成用 消費税率情報

#End Region

#Region " 弥生仕訳ワーク（車両）を読み込んで仕訳データ作成 "

    '------------------------------------------------------------------------------------
    '   弥生仕訳ワーク（車両）を読み込んで仕訳データワークを作成する（請求明細後）
    '
    '   引数    ：  frmSyori  処理中フォーム
    '           ：  IsAkaTenki　修正作成区分(False:通常作成区分、True:赤黒伝票作成区分)
    '               PO_ErrMsg     エラーメッセージ  
    '
    '   戻り値  ：    0:正常終了
    ' 　　　　：　　-100:ユーザーキャンセル、-255:例外エラー
    '------------------------------------------------------------------------------------
    '
    '   弥生仕訳マスタに摘要ヘッダを設定された場合、
    '　 常にその摘要ヘッダで弥生仕訳作成から
    '　 請求明細・入出金明細の摘要をそのまま利用する
    '------------------------------------------------------------------------------------

    Private Function ReadWkData_Sha_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001,
                                          ByVal PI_IsAkaTenki As Boolean,
                                          ByRef PO_ErrMsg As String,
                                          Optional ByVal PI_MiharaiKariKmk As String = "",
                                          Optional ByVal PI_MiharaiKasiKmk As String = "",
                                          Optional ByVal PI_MiharaiFusen1 As Integer = 0,
                                          Optional ByVal PI_MiharaiFusen2 As Integer = 0) As Integer

        ' rc starts at -255, so a read failure or an exception returns -255 unless rc was already
        ' set to 15 or -100.
        Dim rc As Integer = -255
        Dim ErrCode As Com01Def.Com01Err
        Dim SQLStr As String
        Dim dsWF21 As DataSet = Nothing

        ' Starts at the last existing index, so new records are appended after whatever
        ' g_ShaSiwake already holds; with an empty array it starts at -1 and the first record goes
        ' to index 0.
        Dim nIndex As Integer = g_ShaSiwake.Length - 1     'データ管理番号(０スタート)
        Const nIndexPlus As Integer = 1
        Dim nLCnt As Integer = 0           'ブレークする毎に初期化する
        ' Running MIHA_KIN total of the current voucher, reset at each DATA_NO break; a nonzero
        ' total decides whether an unpaid record closes the voucher.
        Dim curMihaKin As Decimal
        ' True only for the first row after a group break, so only that record of each voucher
        ' gets the heading flag.
        Dim bFirst As Boolean
        Dim rwGrpKey As New typGrpKey
        Dim bGyaku As Boolean

        ' Passed as both the debit and credit sub-account of the unpaid record; it is reset to the
        ' supplier sub-account at each group break and overwritten by some debit rows.
        Dim KmkUserBMN As String = ""

        Try
            PO_ErrMsg = ""

            '------------------------------------------------------
            '   ＳＱＬ文の組み立て（主クエリー）　※LINE_NO 毎に仕訳データを設定
            '------------------------------------------------------
            SQLStr = ""
            ' The inner query merges work rows that share every grouping key into one row. It sums
            ' the amounts, keeps the smallest LINE_NO for ordering, and uses MAX to pick one bill
            ' number and date per group.
            SQLStr &= "SELECT "
            SQLStr &= " WK.* "
            SQLStr &= "FROM "
            SQLStr &= " ("
            SQLStr &= "SELECT "
            SQLStr &= " SW.DATA_NO, "
            SQLStr &= " SW.DEN_YMD, "
            SQLStr &= " SW.TEKI_NM1, "
            SQLStr &= " SW.TEKI_NM2, "
            SQLStr &= " SW.DEN_NO, "
            SQLStr &= " SW.SIRSK_CD, "
            SQLStr &= " SW.M42_YAYOI_HJO, "
            SQLStr &= " SW.M28_YAYOI_BMN, "
            SQLStr &= " SW.DENKU_CD, "
            SQLStr &= " SW.DENKU_RM, "
            SQLStr &= " SW.KNG_FUGO, "
            SQLStr &= " SW.M24_YAYOI_HJO, "
            SQLStr &= " MAX(SW.TEG_NO) AS TEG_NO, "
            SQLStr &= " MAX(SW.TEG_YMD) AS TEG_YMD, "
            SQLStr &= " SW.KARI_KMK, "
            SQLStr &= " SW.KASI_KMK, "
            SQLStr &= " YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, "
            SQLStr &= " YSM.KARI_HJO AS C81_KARI_HJO, "
            SQLStr &= " YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, "
            SQLStr &= " YSM.KARI_BMN AS C81_KARI_BMN, "
            SQLStr &= " YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, "
            SQLStr &= " YSM.KASI_HJO_FL AS C81_KASI_HJO_FL, "
            SQLStr &= " YSM.KASI_HJO AS C81_KASI_HJO, "
            SQLStr &= " YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, "
            SQLStr &= " YSM.KASI_BMN AS C81_KASI_BMN, "
            SQLStr &= " YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, "
            SQLStr &= " YSM.TEKIYOU AS C81_TEKIYOU, "
            SQLStr &= " YSM.TORI_TYPE AS C81_TORI_TYPE, "
            SQLStr &= " YSM.SEISEIMOTO AS C81_SEISEIMOTO, "
            SQLStr &= " YSM.MEMO AS C81_MEMO, "
            SQLStr &= " YSM.FUSEN1 AS C81_FUSEN1, "
            SQLStr &= " YSM.FUSEN2 AS C81_FUSEN2, "
            SQLStr &= " YSM.TYOUSEI AS C81_TYOUSEI, "
            SQLStr &= " MIN(SW.LINE_NO) AS MIN_LINE_NO, "
            ' In red/black mode every sum is negated, so a group totalling KIN 5000 comes out as
            ' -5000 and all records built from it carry negative amounts.
            If PI_IsAkaTenki = True Then
                SQLStr &= " SUM(SW.KIN) * -1 AS KIN, "
                SQLStr &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQLStr &= " SUM(SW.ZEI) * -1 AS ZEI, "
                SQLStr &= " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                SQLStr &= " SUM(SW.KIN) AS KIN, "
                SQLStr &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQLStr &= " SUM(SW.ZEI) AS ZEI, "
                SQLStr &= " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            SQLStr &= "FROM "
            SQLStr &= " WF21_SIWAKE_SHA AS SW "
            SQLStr &= " INNER JOIN C81_YAYOI AS YSM ON "
            SQLStr &= "  (SW.DENKU_CD = YSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so it stays inside the SQL string
            ' literal. Only master rows of this company with TENKI_KBN 1 join, so work rows
            ' without a matching master row produce nothing.
            SQLStr &= "   YSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            SQLStr &= "   YSM.TENKI_KBN = " & 1 & ") "
            SQLStr &= "WHERE "

            ' Normal mode reads only DATA_KBN 0 rows; red/black mode reads every other DATA_KBN
            ' value.
            If PI_IsAkaTenki = True Then                        '赤黒伝票作成区分
                SQLStr &= " SW.DATA_KBN <> " & 0 & " "
            Else                                                    '通常作成区分
                SQLStr &= " SW.DATA_KBN = " & 0 & " "           '通常対象
            End If

            SQLStr &= "GROUP BY "
            SQLStr &= " SW.DATA_NO, "
            SQLStr &= " SW.DEN_YMD, "
            SQLStr &= " SW.TEKI_NM1, "
            SQLStr &= " SW.TEKI_NM2, "
            SQLStr &= " SW.DEN_NO, "
            SQLStr &= " SW.SIRSK_CD, "
            SQLStr &= " SW.M42_YAYOI_HJO, "
            SQLStr &= " SW.M28_YAYOI_BMN, "
            SQLStr &= " SW.DENKU_CD, "
            SQLStr &= " SW.DENKU_RM, "
            SQLStr &= " SW.KNG_FUGO, "
            SQLStr &= " SW.M24_YAYOI_HJO, "
            SQLStr &= " SW.KARI_KMK, "
            SQLStr &= " SW.KASI_KMK, "
            SQLStr &= " YSM.KARI_HJO_FL, "
            SQLStr &= " YSM.KARI_HJO, "
            SQLStr &= " YSM.KARI_BMN_FL, "
            SQLStr &= " YSM.KARI_BMN, "
            SQLStr &= " YSM.KARI_ZEIKBN, "
            SQLStr &= " YSM.KASI_HJO_FL, "
            SQLStr &= " YSM.KASI_HJO, "
            SQLStr &= " YSM.KASI_BMN_FL, "
            SQLStr &= " YSM.KASI_BMN, "
            SQLStr &= " YSM.KASI_ZEIKBN, "
            SQLStr &= " YSM.TEKIYOU, "
            SQLStr &= " YSM.TORI_TYPE, "
            SQLStr &= " YSM.SEISEIMOTO, "
            SQLStr &= " YSM.MEMO, "
            SQLStr &= " YSM.FUSEN1, "
            SQLStr &= " YSM.FUSEN2, "
            SQLStr &= " YSM.TYOUSEI "
            SQLStr &= ") AS WK "
            SQLStr &= "WHERE "
            ' Groups whose KIN, ZEIOFF and ZEI all total zero are dropped even when MIHA_KIN is
            ' nonzero, so they add neither a record nor anything to the unpaid total.
            SQLStr &= " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            SQLStr &= "ORDER BY "
            ' Voucher breaks compare DATA_NO with the previous row only, so rows sharing a DATA_NO
            ' form one voucher only while they are adjacent; sorting by DEN_YMD first keeps them
            ' adjacent when they share a date.
            SQLStr &= " WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KARI_KMK, WK.DENKU_CD "

            '------------------------------------------------------
            '   弥生仕訳ワーク（車両）の読み込み
            '------------------------------------------------------
            dsWF21 = New DataSet
            ErrCode = FK01.gcnnMain.ExecuteAdapter(SQLStr, dsWF21, "")
            If ErrCode <> Com01Def.Com01Err.Ok Then
                ' An Inv result returns 15 with no message; any other failure sets the message and
                ' keeps -255.
                If ErrCode = Com01Def.Com01Err.Inv Then
                    rc = 15
                    Exit Try
                End If
                PO_ErrMsg = "弥生仕訳ワーク(支払)の読み込みに失敗しました。"
                Exit Try
            End If

            ' Int16.MinValue forces a group break on the first row unless that row's DATA_NO
            ' equals this value.
            rwGrpKey.DATA_NO = Int16.MinValue
            bFirst = False

            For nRow As Integer = 0 To dsWF21.Tables(0).Rows.Count - 1
                Dim Drow As DataRow = dsWF21.Tables(0).Rows(nRow)

                If CInt(Drow("DATA_NO")) <> rwGrpKey.DATA_NO Then
                    ' Closes the previous voucher before starting the next one. It either appends
                    ' an unpaid record, which carries the end flag itself, or re-flags the
                    ' voucher's last record: a one-row voucher changes from heading to alone, and
                    ' two rows end up as heading then end.
                    If nLCnt > 0 Then
                        If curMihaKin <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            nIndex = nIndex + nIndexPlus
                            ReDim Preserve g_ShaSiwake(nIndex)
                            nLCnt = nLCnt + 1
                            SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(nIndex), rwGrpKey,
                                                    PI_MiharaiKariKmk, KmkUserBMN, PI_MiharaiKasiKmk, KmkUserBMN, PI_MiharaiFusen1, PI_MiharaiFusen2, curMihaKin)
                        Else
                            If nLCnt = 1 Then
                                g_ShaSiwake(nIndex).SIKIBETU_FL = C_SIKIBETU_FL_ALONE '見出しのみ
                            Else
                                g_ShaSiwake(nIndex).SIKIBETU_FL = C_SIKIBETU_FL_LAST '末尾
                            End If
                        End If
                    End If
                    bFirst = True
                    ' The group key holds the voucher-level values that every record of this
                    ' voucher and its unpaid record copy.
                    rwGrpKey.DATA_NO = CInt(Drow("DATA_NO"))
                    rwGrpKey.DEN_NO = CInt(Drow("DEN_NO"))
                    rwGrpKey.DEN_YMD = CStr(Drow("DEN_YMD")).Trim
                    rwGrpKey.TEKI_NM1 = CStr(Drow("TEKI_NM1")).Trim
                    rwGrpKey.TEKI_NM2 = CStr(Drow("TEKI_NM2")).Trim
                    rwGrpKey.TORISK_CD = CStr(Drow("SIRSK_CD")).Trim
                    rwGrpKey.TORISK_YAYOI_HJO = CStr(Drow("M42_YAYOI_HJO")).Trim
                    rwGrpKey.BUKA_YAYOI_BMN = CStr(Drow("M28_YAYOI_BMN")).Trim
                    KmkUserBMN = rwGrpKey.TORISK_YAYOI_HJO
                    nLCnt = 0
                    curMihaKin = 0
                End If

                ' A KNG_FUGO of -1 sends the finished record through GyakuSiwake; any other value
                ' leaves the record as built.
                If CInt(Drow("KNG_FUGO")) = -1 Then
                    bGyaku = True
                Else
                    bGyaku = False
                End If

                ' Each row grows the array by one, and ReDim Preserve keeps all earlier records,
                ' including those from before this call.
                nIndex = nIndex + nIndexPlus
                ReDim Preserve g_ShaSiwake(nIndex)
                nLCnt = nLCnt + 1
                curMihaKin = curMihaKin + CDec(Drow("MIHA_KIN"))

                With g_ShaSiwake(nIndex)

                    If bFirst = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST '見出し
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE '内容
                    End If

                    .DATA_NO = rwGrpKey.DATA_NO
                    .DENPYO_NO = (CStr(rwGrpKey.DEN_NO))
                    .KESSAN = Space(04)
                    .DENPYO_YMD = rwGrpKey.DEN_YMD

                    '借方科目
                    .KARI_KMK = CStr(Drow("KARI_KMK")).Trim
                    ' With flag 1 the sub-account comes from the row: DENKU_CD 311 and 381 use
                    ' M24_YAYOI_HJO, and other codes use the supplier's sub-account. With flag 0
                    ' it is the master's fixed sub-account.
                    If CInt(Drow("C81_KARI_HJO_FL")) = 1 Then
                        '借方補助科目指定
                        Select Case CStr(Drow("DENKU_CD")).Trim
                            Case "311", "381"
                                .KARI_HJO = CStr(Drow("M24_YAYOI_HJO")).Trim
                            Case Else
                                .KARI_HJO = Trim(rwGrpKey.TORISK_YAYOI_HJO)
                                ' The unpaid row uses the value from the last row of its group that
                                ' set it, or the group's supplier sub-account set at the group break.
                                KmkUserBMN = .KARI_HJO
                        End Select
                    Else
                        .KARI_HJO = CStr(Drow("C81_KARI_HJO")).Trim
                        ' For codes other than 311 and 381, the master's fixed sub-account also
                        ' becomes the sub-account of a later unpaid record.
                        If CStr(Drow("DENKU_CD")).Trim <> "311" AndAlso CStr(Drow("DENKU_CD")).Trim <> "381" Then
                            KmkUserBMN = .KARI_HJO
                        End If
                    End If

                    ' Department flag 1 uses the group's department from the work row, otherwise
                    ' the master's fixed department; the credit side below follows the same rule.
                    If CInt(Drow("C81_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = Trim(rwGrpKey.BUKA_YAYOI_BMN)
                    Else
                        .KARI_BMN = CStr(Drow("C81_KARI_BMN")).Trim
                    End If

                    '消費税率の取得
                    Dim Idx As Integer = 0
                    ' The lookup in m_KazeiAll is keyed by the voucher date, so vouchers on
                    ' different dates can get different values.
                    Idx = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "Q2", rwGrpKey.DEN_YMD)

                    ' The master's tax category gets the value and a percent sign appended, so
                    ' category X and 10 give X10%. An empty category leaves just 10%, which is
                    ' replaced by 対象外.
                    .KARI_ZEIKBN = CStr(Drow("C81_KARI_ZEIKBN")).Trim & Idx & "%"
                    If .KARI_ZEIKBN = Idx & "%" Then
                        .KARI_ZEIKBN = "対象外"
                    End If
                    ' The debit carries the full KIN with zero tax, while the credit side below
                    ' carries the same KIN and ZEI as its tax amount.
                    .KARI_GAK = CDec(Drow("KIN"))
                    .KARI_ZEI = 0

                    '貸方科目
                    .KASI_KMK = CStr(Drow("KASI_KMK")).Trim
                    If CInt(Drow("C81_KASI_HJO_FL")) = 1 Then
                        '貸方補助科目指定
                        Select Case CStr(Drow("DENKU_CD")).Trim
                            ' With credit flag 1, codes 313, 310, 314, 383, 380 and 384 use
                            ' M24_YAYOI_HJO and all other codes use the supplier's sub-account;
                            ' credit rows never change KmkUserBMN.
                            Case "313", "310", "314", "383", "380", "384"
                                .KASI_HJO = CStr(Drow("M24_YAYOI_HJO")).Trim
                            Case Else
                                .KASI_HJO = Trim(rwGrpKey.TORISK_YAYOI_HJO)

                        End Select
                    Else
                        .KASI_HJO = CStr(Drow("C81_KASI_HJO")).Trim
                    End If

                    If CInt(Drow("C81_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = Trim(rwGrpKey.BUKA_YAYOI_BMN)
                    Else
                        .KASI_BMN = CStr(Drow("C81_KASI_BMN")).Trim
                    End If

                    ' Same lookup and date as the debit side, so both sides share the same value.
                    Idx = MDL_FK14.FK14_GetZeirit(m_KazeiAll, "Q2", rwGrpKey.DEN_YMD)
                    .KASI_ZEIKBN = CStr(Drow("C81_KASI_ZEIKBN")).Trim & Idx & "%"

                    If .KASI_ZEIKBN = Idx & "%" Then
                        .KASI_ZEIKBN = "対象外"
                    End If
                    .KASI_GAK = CDec(Drow("KIN"))
                    .KASI_ZEI = CDec(Drow("ZEI"))

                    '摘要設定
                    .TEKIYOU = CStr(Drow("C81_TEKIYOU")).Trim           '弥生仕訳マスタの摘要ヘッダ

                    ' With no master header, PaymentDescription picks the fallback. DataNo turns
                    ' supplier A01, sub-account B, DEN_NO 123 and DATA_NO 45 into A01 B 123(45);
                    ' TekiNm joins the two trimmed name fields; any other value leaves it empty.
                    If .TEKIYOU = "" Then
                        Select Case PaymentDescription
                            Case genmTekiyou.DataNo
                                .TEKIYOU = Trim(rwGrpKey.TORISK_CD) & " " & Trim(rwGrpKey.TORISK_YAYOI_HJO) & " " & rwGrpKey.DEN_NO & "(" & rwGrpKey.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(rwGrpKey.TEKI_NM1) & Trim(rwGrpKey.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If
                    .BANGOU = CStr(Drow("TEG_NO")).Trim
                    .KIJITU = CStr(Drow("TEG_YMD")).Trim
                    .TORI_TYPE = CInt(Drow("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(Drow("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(Drow("C81_MEMO")).Trim
                    .FUSEN1 = CInt(Drow("C81_FUSEN1"))
                    .FUSEN2 = CInt(Drow("C81_FUSEN2"))
                    .TYOUSEI = CStr(Drow("C81_TYOUSEI")).Trim

                    .GyakuSiwakeFlg = bGyaku

                    '逆仕訳セット
                    If g_ShaSiwake(nIndex).GyakuSiwakeFlg = True Then
                        ' GyakuSiwake receives the fully filled record, so it works on the values
                        ' set above.
                        GyakuSiwake(g_ShaSiwake(nIndex))
                    End If

                End With

                ' Cleared after the first row, so later rows of the same voucher get the middle
                ' flag.
                bFirst = False

                ' Adds the percentage of rows done to the step's base value; with 3 rows it adds
                ' 33, 67 and 100. DoEvents lets the form handle the cancel button between rows.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((nRow + 1) * 100) / dsWF21.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                System.Windows.Forms.Application.DoEvents()
                ' On cancel the function returns -100 at once. Records already appended stay in
                ' g_ShaSiwake, and the current voucher is not closed.
                If PI_frmSyori.CancelClicked = True Then
                    rc = -100       '中止ボタン押下
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next
            ' The loop closes a voucher only when the next one starts, so the last voucher is
            ' closed here with the same rule.
            If nLCnt > 0 Then
                If curMihaKin <> 0 AndAlso FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    nIndex = nIndex + nIndexPlus
                    ReDim Preserve g_ShaSiwake(nIndex)
                    nLCnt = nLCnt + 1
                    SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(nIndex), rwGrpKey,
                                            PI_MiharaiKariKmk, KmkUserBMN, PI_MiharaiKasiKmk, KmkUserBMN, PI_MiharaiFusen1, PI_MiharaiFusen2, curMihaKin)
                Else
                    If nLCnt = 1 Then
                        g_ShaSiwake(nIndex).SIKIBETU_FL = C_SIKIBETU_FL_ALONE '見出しのみ
                    Else
                        g_ShaSiwake(nIndex).SIKIBETU_FL = C_SIKIBETU_FL_LAST '末尾
                    End If
                End If
            End If
            rc = 0
        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message names this module
            ' and method after the exception text; rc stays -255.
            Dim st As New StackTrace()                              'StackTraceオブジェクトのインスタンスを作成
            Dim sf As StackFrame = st.GetFrame(0)                   'StackFrameオブジェクトを取得(0=現在位置,1=ひとつ前の呼び出し元)
            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                      & sf.GetMethod.Name                          'メソッドがどのクラスから呼ばれているか
        Finally
            ' Runs on success, failure and cancel alike. It releases the dataset, ignores disposal
            ' errors, and adds 100 to the step's base value so the bar shows the step as finished.
            Try
                If Not dsWF21 Is Nothing Then
                    dsWF21.Dispose()
                    dsWF21 = Nothing
                End If
            Catch inEx As Exception
                'DO NOTHING
            End Try

            '処理Step完了
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return rc
    End Function

    '------------------------------------------------------------------------------------
    Private Sub SetMiharaiSiwake_Sha_1_Denpyo(ByRef P_ShaSiwake As gtypSiwakeRec, ByRef PI_GrpKey As typGrpKey,
                                  ByVal PI_MiharaiKariKmk As String, ByVal PI_MiharaiKariHjo As String,
                                  ByVal PI_MiharaiKasiKmk As String, ByVal PI_MiharaiKasiHjo As String,
                                  ByVal PI_MiharaiFusen1 As Integer, ByVal PI_MiharaiFusen2 As Integer,
                                  ByVal PI_MihaKin As Decimal)

        ' Fills one closing unpaid record for the voucher in PI_GrpKey and always flags it as the
        ' end, so the record before it keeps its heading or middle flag. Both sides carry
        ' PI_MihaKin with no department, category 対象外 and zero tax, and the accounts, sub-accounts
        ' and FUSEN values come from the caller. The description uses only the PaymentDescription
        ' fallback, never the master header, and the bill, memo and source fields are cleared.
        P_ShaSiwake.SIKIBETU_FL = C_SIKIBETU_FL_LAST       '末尾
        P_ShaSiwake.DATA_NO = PI_GrpKey.DATA_NO
        P_ShaSiwake.DENPYO_NO = CStr(PI_GrpKey.DEN_NO)
        P_ShaSiwake.KESSAN = Space(04)
        P_ShaSiwake.DENPYO_YMD = (PI_GrpKey.DEN_YMD)

        '借方科目
        P_ShaSiwake.KARI_KMK = PI_MiharaiKariKmk
        P_ShaSiwake.KARI_HJO = PI_MiharaiKariHjo
        P_ShaSiwake.KARI_BMN = ""
        P_ShaSiwake.KARI_ZEIKBN = "対象外"               '課税区分＝対象外
        P_ShaSiwake.KARI_GAK = PI_MihaKin
        P_ShaSiwake.KARI_ZEI = 0

        '貸方科目
        P_ShaSiwake.KASI_KMK = PI_MiharaiKasiKmk
        P_ShaSiwake.KASI_HJO = PI_MiharaiKasiHjo
        P_ShaSiwake.KASI_BMN = ""
        P_ShaSiwake.KASI_ZEIKBN = "対象外"               '課税区分＝対象外
        P_ShaSiwake.KASI_GAK = PI_MihaKin
        P_ShaSiwake.KASI_ZEI = 0

        '摘要設定
        Select Case PaymentDescription
            Case genmTekiyou.DataNo
                P_ShaSiwake.TEKIYOU = Trim(PI_GrpKey.TORISK_CD) & " " & Trim(PI_GrpKey.TORISK_YAYOI_HJO) & " " & PI_GrpKey.DEN_NO & "(" & PI_GrpKey.DATA_NO & ")"
            Case genmTekiyou.TekiNm
                P_ShaSiwake.TEKIYOU = Trim(PI_GrpKey.TEKI_NM1) & Trim(PI_GrpKey.TEKI_NM2)
            Case Else
                P_ShaSiwake.TEKIYOU = ""
        End Select
        P_ShaSiwake.BANGOU = ""
        P_ShaSiwake.KIJITU = ""
        P_ShaSiwake.TORI_TYPE = 0
        P_ShaSiwake.SEISEIMOTO = ""
        P_ShaSiwake.MEMO = ""
        P_ShaSiwake.FUSEN1 = PI_MiharaiFusen1
        P_ShaSiwake.FUSEN2 = PI_MiharaiFusen2
        P_ShaSiwake.TYOUSEI = "no"
    End Sub

#End Region

End Module
