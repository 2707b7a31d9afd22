' Builds the order header and order detail structures for one row of imported order data,
' converting row columns through Option Strict Off implicit conversions. SetJyuStructForAdd must
' run first: it fills the header, derives the settlement date and copies the rounding flags from
' the customer master entry at TokskLstIdx. SetJyuBdStructForAdd then reads the header's currency,
' rate, rounding flags, tax method and delivery date to fill one line with prices, amounts, tax,
' cost price and cost. Validation failures are added to m_ImpErrLst under the row's
' RowIdxInTxtFile and make the function return -50 while the structure is still filled. A caught
' exception leaves -255 and puts a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Partial Module OrderImportModule

    '********************************************************************************
    '関数名  : SetJyuStructForAdd
    '機能    : 受注テーブルに更新するヘッダー情報をセットする
    '引数    : IN     PI_ImpData------------取り込みデータ一行分
    '        : OUT    PO_HdStruct-----------セットした構造体
    '        : OUT    PO_ErrMsg-------------エラー文
    '返り値  : 0以上=インポート正常、0未満=インポート異常（取込対象外（スキップ）を含む）
    '
    '         0=インポート正常
    '         非0=インポートスキップ
    '            -50=エラーあり（エラーが発生した場合、PO_ErrMsgにメッセージをセット、
    '                ただし、エラーであってもデータのインポートは行う）
    '
    '能書き  :
    '********************************************************************************
    Private Function SetJyuStructForAdd(ByVal PI_ImpData As DataRow, ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
        ' -255 is only returned when an exception is caught before either assignment at the end,
        ' so the caller can tell an exception (-255) from a logged validation error (-50).
        Dim sRtn As Integer = -255
        Dim KetteiRtn As Integer
        Dim Fl_Error As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Initialize resets every field, so anything not assigned below (for example the
            ' rounding flags when no customer entry exists) keeps its initialized value.
            PO_HdStruct.Initialize()
            PO_HdStruct.KAISYA_CD = gstrKaiCd

            '採番方法が入力の時は、ファイルから取得した番号をセットする
            If g_Saiban.SaibanHou_Jyu = genmSaibanHou.Nyuryoku Then
                ' In input numbering mode the order number comes from the file; in any other mode
                ' it is left blank here.
                PO_HdStruct.JYU_NO = PI_ImpData.Item("JYU_NO").ToString
            Else
                PO_HdStruct.JYU_NO = ""             '受注№
            End If

            PO_HdStruct.DEN_YMD = PI_ImpData.Item("DEN_YMD").ToString                       '伝票日付

            '決算年月日を求める
            KetteiRtn = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            ' On any nonzero result only the company, order number and document date (plus
            ' whatever FK01 wrote to SETL_YMD) are set, and KousinSiji is never set to Add.
            If KetteiRtn <> 0 Then
                ' -100 has its own message: the document date is older than the oldest registered
                ' settlement period. Every other nonzero code gets a generic message that includes
                ' the date.
                If KetteiRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "受注日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" & PO_HdStruct.DEN_YMD & ")"
                End If
                ' The error is keyed by the row's position in the text file, and Fl_Error turns
                ' the return value into -50 instead of skipping the row.
                AddToImpErrLst(m_ImpErrLst, CInt(PI_ImpData.Item("RowIdxInTxtFile")), PO_ErrMsg)
                Fl_Error = True
            Else
                PO_HdStruct.NOUKI_YMD = PI_ImpData.Item("NOUKI_YMD").ToString              '納期日

                PO_HdStruct.TIKU_CD = PI_ImpData.Item("TIKU_CD").ToString                  '地区CD
                PO_HdStruct.TOKSK_CD = PI_ImpData.Item("TOKSK_CD").ToString                '得意先コード

                PO_HdStruct.TOKSK_NM1 = PI_ImpData.Item("TOKSK_NM1").ToString.Trim        '得意先名1
                PO_HdStruct.TOKSK_NM2 = PI_ImpData.Item("TOKSK_NM2").ToString.Trim        '得意先名2

                PO_HdStruct.GOTANTOU = PI_ImpData.Item("GOTANTOU").ToString                '御担当
                PO_HdStruct.TOKSK_TNO = PI_ImpData.Item("TOKSK_TNO").ToString              '得意先TEL_NO

                ' CType converts the stored value to the enum; a DBNull or non-numeric value
                ' throws and ends in the Catch with -255.
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData.Item("GENKAKE_FL"), genmGenKakeFl)    '現金掛区分
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData.Item("TAX_PROC_FL"), genmTaxProcFl)  '税処理方法
                PO_HdStruct.TAN_CD = PI_ImpData.Item("TAN_CD").ToString                      '担当者コード
                PO_HdStruct.BUKA_CD = PI_ImpData.Item("BUKA_CD").ToString                    '部課コード
                PO_HdStruct.JIGYOU_CD = PI_ImpData.Item("JIGYOU_CD").ToString                '事業区分

                PO_HdStruct.KENMEI = PI_ImpData.Item("KENMEI").ToString.Trim                    '件名

                PO_HdStruct.NOUNYU_CD = PI_ImpData.Item("NOUNYU_CD").ToString.Trim              '納入先CD
                PO_HdStruct.NOUNYU_NM1 = PI_ImpData.Item("NOUNYU_NM1").ToString.Trim            '納入先名1
                PO_HdStruct.NOUNYU_NM2 = PI_ImpData.Item("NOUNYU_NM2").ToString.Trim            '納入先名2
                PO_HdStruct.POST_NO = PI_ImpData.Item("POST_NO").ToString.Trim                  '郵便番号
                PO_HdStruct.ADR1 = PI_ImpData.Item("ADR1").ToString.Trim                        '住所1
                PO_HdStruct.ADR2 = PI_ImpData.Item("ADR2").ToString.Trim                        '住所2
                PO_HdStruct.ADR3 = PI_ImpData.Item("ADR3").ToString.Trim                        '住所3
                PO_HdStruct.ADR4 = PI_ImpData.Item("ADR4").ToString.Trim                        '住所4
                PO_HdStruct.TELNO = PI_ImpData.Item("TELNO").ToString.Trim                      '電話番号
                PO_HdStruct.FAXNO = PI_ImpData.Item("FAXNO").ToString.Trim                      'FAX№
                PO_HdStruct.NOUNYU_GOTANTOU = PI_ImpData.Item("NOUNYU_GOTANTOU").ToString.Trim  '納入先御担当
                PO_HdStruct.TEKI_CD = PI_ImpData.Item("TEKI_CD").ToString.Trim                  '摘要CD
                PO_HdStruct.TEKI_NM1 = PI_ImpData.Item("TEKI_NM1").ToString.Trim                '摘要名1
                PO_HdStruct.TEKI_NM2 = PI_ImpData.Item("TEKI_NM2").ToString.Trim                '摘要名2
                PO_HdStruct.TUKA_CD = PI_ImpData.Item("TUKA_CD").ToString.Trim                  '通貨CD
                ' RATE is assigned without ToString and relies on the implicit numeric conversion;
                ' the detail builder later treats a rate of 0 as meaning no conversion.
                PO_HdStruct.RATE = PI_ImpData.Item("RATE")                                      'レート
                PO_HdStruct.SHIP_VIA = PI_ImpData.Item("SHIP_VIA").ToString.Trim                'SHIP_VIA
                PO_HdStruct.VESSEL_NAME_TITLE = PI_ImpData.Item("VESSEL_NAME_TITLE").ToString.Trim  'VESSEL_NAME_TITLE
                PO_HdStruct.VESSEL_NAME = PI_ImpData.Item("VESSEL_NAME").ToString.Trim          'VESSEL_NAME
                PO_HdStruct.MEMO = PI_ImpData.Item("MEMO").ToString.Trim                        'メモ

                PO_HdStruct.DEN_FL = 0          '伝票区分(0=受注データ)
                PO_HdStruct.IMPORT_FL = 1       'インポートフラグ
                PO_HdStruct.INPMAN = gstrInpMan
                '得意先マスタからセット
                If CInt(PI_ImpData.Item("TokskLstIdx")) >= 0 Then
                    ' The index comes from the DataRow as an Object and is converted implicitly
                    ' for the list lookup.
                    PO_HdStruct.KNG_HSU_FL = g_TokskLst(PI_ImpData.Item("TokskLstIdx")).TokskMst.KNG_HSU_FL
                End If
                ' Same guard as above, for the tax rounding flag that AutoCalc_LineZei uses on
                ' every detail line.
                If CInt(PI_ImpData.Item("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_TokskLst(PI_ImpData.Item("TokskLstIdx")).TokskMst.TAX_HSU_FL
                End If
                PO_HdStruct.CNTER_Tok = -1                            'カウンター登録フラグ

                ' Marks the header for insertion; this happens only on the successful
                ' settlement-date path.
                PO_HdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add                         '更新指示
            End If
            ' A logged validation error still returns a fully populated header with -50, so the
            ' caller can import it anyway.
            If Fl_Error = True Then
                sRtn = -50                    'エラーあり
            Else
                sRtn = 0
            End If

        Catch Ex As Exception
            ' The message combines the exception text with the declaring type and name of the
            ' current method, taken from frame 0 of a new stack trace; sRtn stays -255.
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return sRtn
    End Function

    '********************************************************************************
    '関数名  : SetJyuBdStructForAdd
    '機能    : 受注明細テーブルに更新する行情報をセットする
    '引数    : IN     PO_ImpData------------取り込みデータ一行分
    '        : IN     PO_HdStruct-----------ヘッダー情報
    '        : OUT    PO_BdStruct-----------セットした構造体
    '        : IN     PI_BodySeq------------受注明細行連番(SeqNo)
    '        : OUT    PO_ErrMsg-------------エラー文
    '戻り値  : 0=インポート正常
    '          非0=インポートスキップ
    '            -50=エラーあり（エラーが発生した場合、PO_ErrMsgにメッセージをセット、ただし、エラーあってもデータのインポートは行う）
    '能書き  :
    '********************************************************************************
    Private Function SetJyuBdStructForAdd(ByRef PO_ImpData As DataRow _
                                            , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                            , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                            , ByVal PI_BodySeq As Integer _
                                            , ByRef PO_ErrMsg As String) As Integer

        ' As in the header builder, -255 survives only when the Catch is reached.
        Dim sRtn As Integer = -255
        Dim GenkaHou As genmGenkaHou
        Dim WkYmd As String = ""
        Dim Fl_Error As Boolean = False

        Try

            PO_ErrMsg = ""

            ' Clears the line, so fields set only conditionally below (warehouse, unit weight,
            ' cost price) default to their initialized values.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False                              '削除チェック

            ' Sequence and line number both take the caller's PI_BodySeq, so the caller must give
            ' a distinct value for each line of the same order.
            PO_BdStruct.JMEI_SEQ = PI_BodySeq                       '受注明細行連番(SeqNo)
            PO_BdStruct.LINE_NO = PI_BodySeq                        '行番号
            ' The trimmed code is compared below against "410", "420" and "430" to decide whether
            ' lot data is kept.
            PO_BdStruct.DENKU_CD = PO_ImpData.Item("DENKU_CD").ToString.Trim         '伝区CD

            PO_BdStruct.SYUKKA_FL = genmSyukkaFl.Mi                 '出荷フラグ

            '在庫管理する品番の場合
            If CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need Then
                ' The warehouse is taken only when the item has a master entry and requires stock
                ' control; otherwise it stays at its initialized value.
                PO_BdStruct.SOUKO_CD = PO_ImpData.Item("SOUKO_CD").ToString.Trim     '倉庫CD
            End If
            PO_BdStruct.HIN_CD = PO_ImpData.Item("HIN_CD").ToString.Trim            '品番CD
            PO_BdStruct.HIN_NM1 = PO_ImpData.Item("HIN_NM1").ToString               '品名1
            PO_BdStruct.KIKAKU = PO_ImpData.Item("KIKAKU").ToString                 '規格

            'LOTフラグが LOTありの場合
            '伝区が、410, 420, 430の場合のみロットデータを受入れる（他の伝区は、ロット関連項目を全てクリアする）
            If CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.LOT_FL = genmLotFl.Lot _
            AndAlso (PO_BdStruct.DENKU_CD = "410" OrElse PO_BdStruct.DENKU_CD = "420" OrElse PO_BdStruct.DENKU_CD = "430") Then
                ' Lot data is kept only for lot-managed items whose code is 410, 420 or 430; for
                ' example a lot item with code "440" takes the Else branch and has its lot number,
                ' sequence and expiry date cleared.
                PO_BdStruct.LOT_RENBAN = PO_ImpData.Item("LOT_RENBAN")    'LOT連番
                PO_BdStruct.LOT_NO = PO_ImpData.Item("LOT_NO").ToString     'LOTNO
                PO_BdStruct.SELL_BY_YMD = PO_ImpData.Item("SELL_BY_YMD").ToString       '使用期限日付
            Else
                'LOT関連項目：全クリア
                PO_BdStruct.LOT_RENBAN = 0
                PO_BdStruct.LOT_NO = ""
                PO_BdStruct.SELL_BY_YMD = ""
            End If

            ' The item type code is always blank for imported lines.
            PO_BdStruct.HIN_SYU_CD = ""
            ' These flags and quantities are assigned straight from the row's Object values
            ' through implicit conversion; the unit flags drive every AutoCalc call below.
            PO_BdStruct.G_TANKA_FL = PO_ImpData.Item("G_TANKA_FL")                  '原単価区分
            PO_BdStruct.TANKA_FL = PO_ImpData.Item("TANKA_FL")                      '単価区分
            PO_BdStruct.IRI_SUR = PO_ImpData.Item("IRI_SUR")                        '入り数
            PO_BdStruct.CASE_SUR = PO_ImpData.Item("CASE_SUR")                      'ケース数
            '単位重量
            If CInt(PO_ImpData.Item("HinLstIdx")) >= 0 Then
                ' The unit weight always comes from the item master, never from the file; with no
                ' master entry it stays at its initialized value.
                PO_BdStruct.TANI_JUR = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.TANI_JUR
            End If
            PO_BdStruct.SUR = PO_ImpData.Item("SUR")                                '数量
            PO_BdStruct.TANI_NM = PO_ImpData.Item("TANI_NM").ToString.Trim          '単位名
            PO_BdStruct.JUR = PO_ImpData.Item("JUR")                                '重量
            ' Any currency code other than "JPY", including an empty one, takes the foreign
            ' currency path.
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                '*******************************************************
                '取込対象が外貨の場合
                '*******************************************************
                Dim ketaKinGai As Integer = 0

                '金額小数点桁数
                If CInt(PO_ImpData.Item("TukaLstIdx")) >= 0 Then
                    ' Decimal places for foreign amounts come from the currency master; with no
                    ' master entry they stay 0.
                    ketaKinGai = g_TukaLst(PO_ImpData.Item("TukaLstIdx")).TukaMst.KIN_KETA
                End If

                '***************　外貨仮セット　***************
                '外貨単価（仮）   注：これは原単価算出のためだけに仮セットするもので、本当の外貨単価は、下段の個別の算出処理で計算する
                PO_BdStruct.GAI_TANKA = PO_ImpData.Item("GAI_TANKA")
                '外貨金額（仮）   注：これは原単価算出のためだけに仮セットするもので、本当の外貨金額は、下段の個別の算出処理で計算する
                If IsKoumokuSelected("GAI_KIN") = True Then
                    ' When the GAI_KIN column was chosen for import the file value is used as is;
                    ' otherwise it is computed from the unit flag, weight, cases, quantity and
                    ' foreign price.
                    PO_BdStruct.GAI_KIN = PO_ImpData.Item("GAI_KIN")
                Else
                    ' A calculation failure is logged against the row, but the line is still built
                    ' and returned with -50.
                    If AutoCalc_GaiKin(PO_BdStruct.TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.CASE_SUR, PO_BdStruct.SUR, PO_BdStruct.GAI_TANKA, PO_HdStruct.KNG_HSU_FL, ketaKinGai, PO_BdStruct.GAI_KIN, PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData.Item("RowIdxInTxtFile")), PO_ErrMsg)
                        Fl_Error = True
                    End If
                End If

                '*****************************************
                '本体の外貨単価(レートが未セットの場合、0にする)
                '*****************************************
                If PO_HdStruct.RATE = 0 Then
                    ' With no rate set, the yen price cannot be derived and is forced to 0 rather
                    ' than computed.
                    PO_BdStruct.TANKA = 0
                Else
                    ' Yen price = foreign price × rate, rounded to the display price digits with
                    ' the customer's rounding flag. For example 1.25 × 150 gives 187.5 before
                    ' rounding.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)                                  '単価
                End If

                '******************************
                '本体の金額     (外貨額を円額にレート換算する)
                '******************************
                If PO_HdStruct.RATE = 0 Then
                    ' With no rate the yen amount is 0. Otherwise it is the foreign amount × rate
                    ' rounded to whole yen, for example 10.50 × 150 = 1575.
                    PO_BdStruct.KIN = 0
                Else
                    '金額を計算(外貨額＊レートで求めた値を円額として計算する)
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                '*******************************************************
                '取込対象が円の場合
                '*******************************************************
                PO_BdStruct.TANKA = PO_ImpData.Item("TANKA")                            '単価
                '金額
                If IsKoumokuSelected("KIN") = True Then
                    ' Yen path: the amount comes from the file when its column is selected,
                    ' otherwise it is computed from the yen price in the same way as the foreign
                    ' amount.
                    PO_BdStruct.KIN = PO_ImpData.Item("KIN")
                Else
                    ' A failed calculation is logged but does not stop the line.
                    If AutoCalc_Kin(PO_BdStruct.TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.CASE_SUR, PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData.Item("RowIdxInTxtFile")), PO_ErrMsg)
                        Fl_Error = True
                    End If
                End If

                ' For yen lines the foreign fields mirror the yen price and amount, so they always
                ' match KIN and TANKA.
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA               '画面では、非表示の状態
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN                   '画面では、非表示の状態
            End If

            ' Every line inherits the header's delivery date; the row has no delivery date of its
            ' own here.
            PO_BdStruct.NOUKI_YMD = PO_HdStruct.NOUKI_YMD        '納期日

            PO_BdStruct.SIRSK_CD = PO_ImpData.Item("SIRSK_CD").ToString.Trim        '仕入先CD
            PO_BdStruct.BIKOU = PO_ImpData.Item("BIKOU").ToString.Trim              '備考
            PO_BdStruct.BIKOU2 = PO_ImpData.Item("BIKOU2").ToString.Trim            '備考2

            ' The check mark is taken from the row through implicit conversion, without trimming.
            PO_BdStruct.CHECK_MK = PO_ImpData.Item("CHECK_MK")                      'チェックマーク

            '*******************************************************
            '消費税
            '*******************************************************
            PO_BdStruct.KAZEI_CD = PO_ImpData.Item("KAZEI_CD").ToString

            ' The tax rate is looked up for the delivery date, not the document date, so a line's
            ' rate follows the header's NOUKI_YMD.
            WkYmd = PO_HdStruct.NOUKI_YMD                                           '税率適用年月日
            ' FK14_GetZeirit picks the rate for the tax class and date from the g_KazeiAll table.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, WkYmd)     'データをセット
            '消費税額
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                ' Line tax is computed from the yen amount with the header's tax method and tax
                ' rounding flag, and fills both ZEIOFF and ZEI.
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData.Item("RowIdxInTxtFile")), PO_ErrMsg)
                Fl_Error = True
            End If

            ' The lump-sum tax is never imported; it is always zero on imported lines.
            PO_BdStruct.IKKATUZEI = 0           '一括税は常に０にする

            '******************************************************
            '原単価 （自動算出：項目が選択されていない場合は、原単価をセットする時に同時にセットする）
            '******************************************************
            If CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.SoukoMovingAvg Then
                '移動平均
                Select Case CStr(PO_ImpData.Item("G_TANKA_FL"))
                    Case "P"        '基準単位
                        ' Warehouse moving average: the file's G_TANKA_FL chooses the per-unit
                        ' ("P") or per-weight ("K") stock price; any other value leaves the cost
                        ' price at its initialized value.
                        PO_BdStruct.GENTANKA = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.ZAIKO_TNK_NUKI
                    Case "K"        '重量単位
                        PO_BdStruct.GENTANKA = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.ZAIKO_JUR_TNK_NUKI
                End Select
            ElseIf CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.Lot Then
                'ロット原価法
                If g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.G_TANKA_FL = "P" OrElse g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.G_TANKA_FL = "C" Then
                    ' The lot method tests the master's G_TANKA_FL rather than the file's: "P" or
                    ' "C" uses the per-quantity lot cost, any other value uses the per-weight lot
                    ' cost.
                    PO_BdStruct.GENTANKA = PO_ImpData.Item("LOT_GENTANKA_SUR")
                Else
                    PO_BdStruct.GENTANKA = PO_ImpData.Item("LOT_GENTANKA_JUR")
                End If
            ElseIf CInt(PO_ImpData.Item("HinLstIdx")) >= 0 Then
                '移動平均、ロット以外は、原価法により異なる
                Dim GenkaSur As Decimal
                ' The standard cost for "P" or "K"; any other flag leaves GenkaSur at 0.
                Select Case CStr(PO_ImpData.Item("G_TANKA_FL"))
                    Case "P"        '基準単位
                        GenkaSur = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.HGEN_TNK_NUKI
                    Case "K"        '重量単位
                        GenkaSur = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.HGEN_JUR_TNK_NUKI
                End Select
                Dim ZaikoSur As Decimal
                ' The stock price is chosen by the same flag, so the case below can use either one
                ' without looking up the flag again.
                Select Case CStr(PO_ImpData.Item("G_TANKA_FL"))
                    Case "P"        '基準単位
                        ZaikoSur = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.ZAIKO_TNK_NUKI
                    Case "K"        '重量単位
                        ZaikoSur = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.ZAIKO_JUR_TNK_NUKI
                End Select
                ' The method is read again for the Select below, which decides between the stock
                ' price, the file column and the standard cost.
                GenkaHou = g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU
                ' LastSir, MonthAvg and SoukoMovingAvg always use the stock price. Other methods
                ' use the file GENTANKA if that column is selected, else the master standard cost.
                Select Case GenkaHou
                    Case genmGenkaHou.LastSir, genmGenkaHou.MonthAvg, genmGenkaHou.SoukoMovingAvg
                        PO_BdStruct.GENTANKA = ZaikoSur             '原単価セット

                    Case Else
                        ' The file's cost price is used only for the remaining methods and only
                        ' when the column was chosen for import.
                        If IsKoumokuSelected("GENTANKA") = True Then
                            PO_BdStruct.GENTANKA = PO_ImpData.Item("GENTANKA")
                        Else
                            PO_BdStruct.GENTANKA = GenkaSur         '原単価セット
                        End If
                End Select
            End If

            '***********************************************
            '原価（税抜き価額）　原単価および数量、重量から算出
            '***********************************************
            If (CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.SoukoMovingAvg) _
            OrElse (CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.Lot) _
            OrElse CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.MonthAvg _
            OrElse CInt(PO_ImpData.Item("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData.Item("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.LastSir Then
                ' For these four methods the cost is always recomputed from the GENTANKA set
                ' above, and a GEN_ZEIOFF column in the file is ignored.
                If AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GENTANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GEN_ZEIOFF, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData.Item("RowIdxInTxtFile")), PO_ErrMsg)
                    Fl_Error = True
                End If
            Else
                ' This branch also covers rows with no item master entry: their cost price was
                ' never set, so computing GEN_ZEIOFF here works from the initialized value unless
                ' the file column is selected.
                If IsKoumokuSelected("GEN_ZEIOFF") = True Then
                    PO_BdStruct.GEN_ZEIOFF = PO_ImpData.Item("GEN_ZEIOFF")      '本体にセット
                Else
                    ' Computes the cost from the cost price, quantity and weight using the
                    ' header's amount rounding flag; a failure is logged and the line continues.
                    If AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GENTANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GEN_ZEIOFF, PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData.Item("RowIdxInTxtFile")), PO_ErrMsg)
                        Fl_Error = True
                    End If
                End If
            End If

            ' The input user code is stamped on every line, as on the header.
            PO_BdStruct.INPMAN = gstrInpMan                         '入力者コード
            ' Marks the line for insertion in the order detail table.
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add                         '更新指示

            ' As for the header, -50 means the line is complete but at least one calculation
            ' failed and was logged against the row.
            If Fl_Error = True Then
                sRtn = -50                    'エラーあり
            Else
                sRtn = 0
            End If

        Catch Ex As Exception
            ' Same diagnostic message as the header builder; no error-list entry is added here, so
            ' the caller gets only PO_ErrMsg and -255.
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

        ' Returns 0, -50, or -255 after an exception.
        Return sRtn

    End Function

End Module
