' Turns one imported DataRow into the header and detail structures of a new purchase slip. The
' header function copies the row's columns and derives the settlement and monthly-closing dates
' from the slip date. It also takes the supplier master values through SirskLstIdx. The detail
' function reads the header's currency, rate, rounding flags, tax mode and slip date, so the
' header must be built first. It derives missing unit prices from amounts, converts foreign
' currency and computes line tax, lump-sum tax split and tax-excluded prices. Both return 0 on
' success, -50 when a row error was added to m_ImpErrLst, and -255 with PO_ErrMsg filled when an
' exception is caught.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Module ImportDataMapper
    '-----------------------------------------------------------------------------
    ' 機能 :　H/Fマージデータの設定（追加伝票－ヘッダ）
    '
    ' 返り値 : 0   :正常
    '          -255:例外エラー
    '
    ' 機能説明 :　H/Fマージデータの設定
    '             
    ' 備考 : 
    '-----------------------------------------------------------------------------
    Private Function SetSirStructForAdd(ByVal PI_ImpData As DataRow, ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Integer
        Dim wErrFlg As Boolean

        Const ThisMethodName As String = "SetSirStructForAdd"

        ' The function value stays -255 only when an exception reaches the Catch, because both
        ' normal paths leave through an explicit Return.
        SetSirStructForAdd = -255
        wErrFlg = False
        Try
            ' Cleared first so a caller sees an empty message on success; the Catch and the date
            ' check overwrite it.
            PO_ErrMsg = ""
            ' Initialize resets every field before filling, so fields skipped below, such as
            ' SIHSK_CD when the supplier index is negative, keep their initialized values.
            PO_HdStruct.Initialize()

            ' ヘッダデータの設定 
            ' 会社コード   
            PO_HdStruct.KAISYA_CD = FK01.gstrKaiCd

            ' 伝票番号
            If g_Saiban.SaibanHou_Sir = FKDef.genmSaibanHou.Nyuryoku Then
                ' Only in manual numbering mode is the slip number read from the file; CType
                ' throws on a non-numeric value, which ends in the Catch with -255. In other modes
                ' it stays 0.
                PO_HdStruct.DEN_NO = CType(PI_ImpData("DEN_NO"), Integer)
            Else
                PO_HdStruct.DEN_NO = 0
            End If

            ' 書の種類は挿入登録時に設定する

            ' 伝票日付
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString

            ' 配達日付
            PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString

            ' 締区分
            PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString

            '9) ->決算期間マスタより算出する
            RtnCd = FK01.FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            ' Any nonzero result fails the row, but only -100 gets a specific message; other codes
            ' are logged with an empty message.
            If RtnCd <> 0 Then
                If RtnCd = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "仕入日に指定することはできません。"
                End If
                'エラーリストへの書き込み 
                AddToImpErrLst(m_ImpErrLst, CType(PI_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                ' On this path the Else block is skipped, so all fields after SETL_YMD keep their
                ' initialized values and the function returns -50.
                wErrFlg = True
            Else
                '10) ->月次処理年月マスタより算出する
                FK01.FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)

                ' 締日付
                PO_HdStruct.SIME_YMD = Com06.Com06_DDto99(PI_ImpData("SIME_YMD").ToString)

                ' 計上区分
                PO_HdStruct.KEIJO_FL = CType(PI_ImpData("KEIJO_FL"), FKDef.genmKeijoFl)

                ' 仕入先
                If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                    ' A negative SirskLstIdx means the row has no entry in g_SirskLst. The master
                    ' code is then not taken, while the file's SIRSK_CD is still copied below.
                    PO_HdStruct.SIHSK_CD = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.SIHSK_CD.Trim
                End If
                PO_HdStruct.SIRSK_CD = PI_ImpData("SIRSK_CD").ToString
                PO_HdStruct.SIRSK_NM1 = PI_ImpData("SIRSK_NM1").ToString.Trim
                PO_HdStruct.SIRSK_NM2 = PI_ImpData("SIRSK_NM2").ToString.Trim

                ' 御担当
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString

                ' 掛現区分
                PO_HdStruct.GENKAKE_FL = PI_ImpData("GENKAKE_FL")

                ' 税処理区分
                PO_HdStruct.TAX_PROC_FL = PI_ImpData("TAX_PROC_FL")

                ' 単価、金額は明細で設定する
                ' 担当者コード
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString

                ' 部課コード
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString

                ' 事業コード
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString

                ' 件名
                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim

                ' 直送先コード 
                PO_HdStruct.CHOKUSO_CD = PI_ImpData("CHOKUSO_CD").ToString.Trim
                ' 直送先名１ 
                PO_HdStruct.CHOKUSO_NM1 = PI_ImpData("CHOKUSO_NM1").ToString.Trim
                ' 直送先名２
                PO_HdStruct.CHOKUSO_NM2 = PI_ImpData("CHOKUSO_NM2").ToString.Trim
                ' 直送先郵便番号 
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
                ' 直送先住所１
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
                ' 直送先住所２ 
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
                ' 直送先住所３  
                PO_HdStruct.ADR3 = PI_ImpData("ADR3").ToString.Trim
                ' 直送先住所４
                PO_HdStruct.ADR4 = PI_ImpData("ADR4").ToString.Trim
                ' 直送先電話番号 
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim
                ' 直送先FAX番号  
                PO_HdStruct.FAXNO = PI_ImpData("FAXNO").ToString.Trim

                ' 摘要コード 
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
                ' 摘要名１ 
                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
                ' 摘要名２ 
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim

                ' 通貨コード 
                PO_HdStruct.TUKA_CD = PI_ImpData("TUKA_CD").ToString.Trim
                ' 為替レート 
                PO_HdStruct.RATE = PI_ImpData("RATE")
                ' 出荷便 
                PO_HdStruct.SHIP_VIA = PI_ImpData("SHIP_VIA").ToString.Trim
                ' 伝票区分   ->システムから自動設定
                ' メモ        
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim

                ' Fixed defaults for an ordinary slip: no linked data numbers and no distribution
                ' yet, with the distribution flag 0 and the distribution detail strings empty.
                PO_HdStruct.SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.Normal
                PO_HdStruct.SIR_DATA_NO = 0
                PO_HdStruct.SIR_DEN_NO = 0
                PO_HdStruct.HAIFU_SUMI_FL = 0
                PO_HdStruct.HAIFU_MEI_SEQ = ""
                PO_HdStruct.HAIFU_MEI_KANZEI = ""
                PO_HdStruct.HAIFU_MEI_KEIHI = ""

                PO_HdStruct.CHECK_FL = 0

                ' 伝票状態
                PO_HdStruct.DEN_FL = 0
                ' The state is 0, and IMPORT_FL is set to 1 for every row built here.
                PO_HdStruct.IMPORT_FL = 1

                ' 入力者
                PO_HdStruct.INPMAN = FK01.gstrInpMan

                ' 自動計算
                If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                    ' Both rounding flags come from the supplier master. The detail function uses
                    ' KNG_HSU_FL when converting to yen and TAX_HSU_FL for line tax and
                    ' tax-excluded prices. Without a supplier entry they keep their Initialize
                    ' values.
                    PO_HdStruct.KNG_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.KNG_HSU_FL
                End If
                If CInt(PI_ImpData("SirskLstIdx")) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_SirskLst(CInt(PI_ImpData("SirskLstIdx"))).SirskMst.TAX_HSU_FL
                End If

                PO_HdStruct.CNTER_Sir = -1

                ' Marks the header for insertion when the slip is written.
                PO_HdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
            End If

            ' A row error is not an exception, so it returns -50 instead of the default -255.
            If wErrFlg = True Then
                Return (-50)
            Else
                Return (0)
            End If

        Catch Ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method's own frame, so the message ends
            ' with the declaring type and this method's name.
            Dim wStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf & wStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & wStackFrame.GetMethod().Name
        End Try
    End Function
    '-----------------------------------------------------------------------------
    ' 機能 :　H/Fマージデータの設定（追加伝票－明細）
    '
    ' 返り値 : 0   :正常
    '          -255:例外エラー
    '
    ' 機能説明 :　H/Fマージデータの設定
    '             
    ' 備考 : 
    '-----------------------------------------------------------------------------
    Private Function SetSirBdStructForAdd(ByRef PO_ImpData As DataRow, _
                                            ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd, _
                                            ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd, _
                                            ByVal PI_BodySeq As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim wDenYmd As String = ""
        Dim wTanka As Decimal
        Dim wJurTanka As Decimal
        Dim wErrFlg As Boolean

        Const ThisMethodName As String = "SetSirBdStructForAdd"

        ' Same default as the header: only a caught exception leaves -255 as the result.
        SetSirBdStructForAdd = -255

        wErrFlg = False

        Try
            PO_ErrMsg = ""

            ' Clears the detail struct before filling; fields set only conditionally below, such
            ' as SOUKO_CD and TANI_JUR, otherwise keep these values.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False

            ' マージしたデータの設定
            ' 明細連番
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            ' 行コード
            PO_BdStruct.LINE_NO = PI_BodySeq
            ' 伝区コード
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            'データNo.（受注データNo）
            PO_BdStruct.JDATA_NO = 0
            '受注伝票番号
            PO_BdStruct.JYU_NO = ""
            '受注明細連番
            PO_BdStruct.JMEI_SEQ = 0
            'データNo.（発注データNo）
            PO_BdStruct.HDATA_NO = 0
            '発注番号
            PO_BdStruct.HTU_NO = ""
            '発注明細連番
            PO_BdStruct.HMEI_SEQ = 0
            'データNo.（売上データNo）
            PO_BdStruct.UDATA_NO = 0
            '売上明細連番
            PO_BdStruct.UMEI_SEQ = 0

            ' 倉庫コード
            If CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                ' The warehouse code is kept only when the item is in g_HinLst and needs stock;
                ' otherwise SOUKO_CD stays at its initialized value.
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
            End If
            ' 品名コード
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            ' 品名名称
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            ' 規格
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            ' ロット対象  in ("110","120","130")
            If CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.LOT_FL = FKDef.genmLotFl.Lot Then
                ' Lot number and expiry are taken only for lot-managed items with slip class 110,
                ' 120 or 130. Every other case clears them, and LOT_RENBAN is 0 in all three
                ' branches.
                If PO_BdStruct.DENKU_CD = "110" OrElse PO_BdStruct.DENKU_CD = "120" OrElse PO_BdStruct.DENKU_CD = "130" Then
                    ' ロット連番
                    PO_BdStruct.LOT_RENBAN = 0
                    ' ロットNO 
                    PO_BdStruct.LOT_NO = PO_ImpData("LOT_NO").ToString
                    ' 有効期限  
                    PO_BdStruct.SELL_BY_YMD = PO_ImpData("SELL_BY_YMD").ToString
                Else
                    ' ロット連番
                    PO_BdStruct.LOT_RENBAN = 0
                    ' ロットNO 
                    PO_BdStruct.LOT_NO = ""
                    ' 有効期限  
                    PO_BdStruct.SELL_BY_YMD = ""
                End If
            Else
                ' ロット連番
                PO_BdStruct.LOT_RENBAN = 0
                ' ロットNO 
                PO_BdStruct.LOT_NO = ""
                ' 有効期限  
                PO_BdStruct.SELL_BY_YMD = ""
            End If
            ' 品種コード
            PO_BdStruct.HIN_SYU_CD = ""
            ' 個数管理  
            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")
            ' 入数
            PO_BdStruct.IRI_SUR = PO_ImpData("IRI_SUR")
            ' ケース数  
            PO_BdStruct.CASE_SUR = PO_ImpData("CASE_SUR")
            ' 単位重量               
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Unit weight comes from the item master, not from the file, and only when the
                ' item index is valid.
                PO_BdStruct.TANI_JUR = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.TANI_JUR
            End If
            ' 数量
            PO_BdStruct.SUR = PO_ImpData("SUR")
            ' 単位名称
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            ' 重量
            PO_BdStruct.JUR = PO_ImpData("JUR")

            ' Any currency code other than "JPY" takes the foreign-currency path, where yen values
            ' are derived from foreign ones through the header RATE.
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                Dim wKENTA As Integer = 0
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    ' The currency's unit-price decimal places. When the currency is not in
                    ' g_TukaLst this is 0, so derived foreign prices are rounded to whole units.
                    wKENTA = g_TukaLst(CInt(PO_ImpData("TukaLstIdx"))).TukaMst.TANKA_KETA
                End If

                ' 外貨単価
                If IsKoumokuSelected("GAI_TANKA") = True Then
                    PO_BdStruct.GAI_TANKA = PO_ImpData("GAI_TANKA")
                Else
                    ' 取り込まない場合
                    If CDec(PO_ImpData("GAI_KIN")) <> 0 Then
                        If PO_BdStruct.G_TANKA_FL = "K" Then
                            ' 金額入力の場合
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.JUR, wKENTA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Else
                            ' 個数入力の場合
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                ' Example: GAI_KIN 150 and SUR 4 give 37.5, which needs no
                                ' rounding at two decimal places.
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.SUR, wKENTA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        End If
                    Else
                        PO_BdStruct.GAI_TANKA = 0
                    End If
                End If

                ' 外貨金額
                PO_BdStruct.GAI_KIN = PO_ImpData("GAI_KIN")

                ' 単価・金額
                If PO_HdStruct.RATE = 0 Then
                    ' A zero rate zeroes both yen values instead of multiplying.
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    ' The yen unit price is the foreign price times the rate, rounded to the
                    ' display decimal places. The yen amount is the foreign amount times the rate,
                    ' rounded to 0 places. Both use the supplier's KNG_HSU_FL, e.g. 37.5 × 110
                    ' gives 4125.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                ' 単価
                If IsKoumokuSelected("TANKA") = True Then
                    PO_BdStruct.TANKA = PO_ImpData("TANKA")
                Else
                    ' 取り込まない場合
                    If CDec(PO_ImpData("KIN")) <> 0 Then
                        If PO_BdStruct.G_TANKA_FL = "K" Then
                            ' 金額入力の場合
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.JUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Else
                            ' 個数入力の場合
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        End If
                    Else
                        PO_BdStruct.TANKA = 0
                    End If
                End If
                ' 金額
                PO_BdStruct.KIN = PO_ImpData("KIN")
                '外貨単価（取込データなし）
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN
            End If
            ' 課税区分  
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            '算出した消費税率をセットする
            wDenYmd = PO_HdStruct.DEN_YMD
            ' The rate is looked up by tax code and slip date, so the header's DEN_YMD must
            ' already be set.
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, wDenYmd)
            ' 以下税額は明細毎に計算する
            ' 税額
            '税明細項目はマージのみでは入力されないともに、伝票前処理で自動計算を行う。 2011/11/14
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                'エラーリストへの書き込み 
                AddToImpErrLst(m_ImpErrLst, CType(PO_ImpData("RowIdxInTxtFile"), Integer), PO_ErrMsg)
                wErrFlg = True
            End If

            ' 一括消費税   
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti AndAlso PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake Then
                If PO_BdStruct.DENKU_CD.Trim = "114" Then
                    PO_BdStruct.IKKATUZEI = PO_BdStruct.ZEI
                    PO_BdStruct.KAIK_IKKATUZEI = 0
                    PO_BdStruct.MIHA_IKKATUZEI = PO_BdStruct.ZEI
                Else
                    PO_BdStruct.IKKATUZEI = PO_BdStruct.ZEI
                    PO_BdStruct.KAIK_IKKATUZEI = PO_BdStruct.ZEI
                    PO_BdStruct.MIHA_IKKATUZEI = 0
                End If
            End If

            ' 配布金額
            PO_BdStruct.HAIFU_KIN = 0

            ' 配布単価(税抜き)
            wTanka = 0
            wJurTanka = 0
            ' Per-quantity and per-weight prices derived from the yen amount, each 0 when its
            ' divisor is 0, so the divisions below never see a zero quantity or weight.
            If PO_BdStruct.SUR <> 0 Then
                wTanka = Com07.COM07_RoundDecimal(PO_BdStruct.KIN / PO_BdStruct.SUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
            Else
                wTanka = 0
            End If
            If PO_BdStruct.JUR <> 0 Then
                wJurTanka = Com07.COM07_RoundDecimal(PO_BdStruct.KIN / PO_BdStruct.JUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
            Else
                wJurTanka = 0
            End If

            ' 単価オフ率
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                If PO_BdStruct.G_TANKA_FL = "K" Then
                    PO_BdStruct.TANKA_ZEIOFF = (wTanka * 100) / (100 + PO_BdStruct.ZEIRIT)
                    PO_BdStruct.TANKA_ZEIOFF = Com07.COM07_RoundDecimal(PO_BdStruct.TANKA_ZEIOFF, FK01.gKetaTANKA_SYOSU_CALC, PO_HdStruct.TAX_HSU_FL, False)
                    PO_BdStruct.JUR_TANKA_ZEIOFF = (PO_BdStruct.TANKA * 100) / (100 + PO_BdStruct.ZEIRIT)
                    PO_BdStruct.JUR_TANKA_ZEIOFF = Com07.COM07_RoundDecimal(PO_BdStruct.JUR_TANKA_ZEIOFF, FK01.gKetaTANKA_SYOSU_CALC, PO_HdStruct.TAX_HSU_FL, False)
                Else
                    PO_BdStruct.TANKA_ZEIOFF = (PO_BdStruct.TANKA * 100) / (100 + PO_BdStruct.ZEIRIT)
                    PO_BdStruct.TANKA_ZEIOFF = Com07.COM07_RoundDecimal(PO_BdStruct.TANKA_ZEIOFF, FK01.gKetaTANKA_SYOSU_CALC, PO_HdStruct.TAX_HSU_FL, False)
                    PO_BdStruct.JUR_TANKA_ZEIOFF = (wJurTanka * 100) / (100 + PO_BdStruct.ZEIRIT)
                    PO_BdStruct.JUR_TANKA_ZEIOFF = Com07.COM07_RoundDecimal(PO_BdStruct.JUR_TANKA_ZEIOFF, FK01.gKetaTANKA_SYOSU_CALC, PO_HdStruct.TAX_HSU_FL, False)
                End If
            ElseIf PO_BdStruct.G_TANKA_FL = "K" Then
                ' Other tax modes copy the prices unchanged, with the same "K" swap of TANKA and
                ' the derived per-quantity or per-weight price.
                PO_BdStruct.TANKA_ZEIOFF = wTanka
                PO_BdStruct.JUR_TANKA_ZEIOFF = PO_BdStruct.TANKA
            Else
                PO_BdStruct.TANKA_ZEIOFF = PO_BdStruct.TANKA
                PO_BdStruct.JUR_TANKA_ZEIOFF = wJurTanka
            End If

            ' 配布単価
            PO_BdStruct.HAIFU_TANKA = PO_BdStruct.TANKA_ZEIOFF
            PO_BdStruct.JUR_HAIFU_TANKA = PO_BdStruct.JUR_TANKA_ZEIOFF

            '備考 
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            '備考２
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            '券売管理 
            PO_BdStruct.CHECK_MK = CType(PO_ImpData("CHECK_MK"), Integer)

            '入力者  
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            ' Marks the line for insertion; a row error flagged earlier still returns -50 after
            ' this.
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
            If wErrFlg = True Then
                Return (-50)
            Else
                Return (0)
            End If
        Catch Ex As Exception
            ' Builds the same message as the header function, naming this method through its own
            ' stack frame.
            Dim wStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf & wStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & wStackFrame.GetMethod().Name
        End Try
    End Function
End Module
