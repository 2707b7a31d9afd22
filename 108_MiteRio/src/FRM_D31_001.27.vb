' Copies one order detail record into a line block of the spd1_Main entry grid, as part of a
' partial form class built on FRM_COM01_001. The order's slip code is first mapped to a receiving
' slip code and checked against the m_DenkuSir master. Then header, item and raw order values are
' written cell by cell, with quantity and weight reduced by what has already been received. Prices
' follow either the yen path or the foreign currency path, converted with the rate in txtRate.
' Finally it hands off to SpdInput_On_Kin, SpdSetCellState_OneLine, optional row appending and
' RefreshTotal, in that order, so each step sees the cells the previous one wrote.
Imports jp.co.calbetor.com.fk
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports jp.co.QUADAREN.com.FKCom

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001
#Region "定数定義"

#End Region

#Region "変数定義"
#End Region

#Region "明細グリッド関連"
    ''' <summary>
    ''' Fills the line block that starts at PI_FirstRow; each field sits at PI_FirstRow plus its Dan
    ''' offset, in column Retu, both taken from m_SpdInfo. Every cell is written with the last
    ''' argument False before tax, amount and cell-state logic run on the finished row.
    ''' PI_RefreshTotal = False skips the RefreshTotal call at the end, so a caller filling several
    ''' lines can recompute totals once afterward. Errors are not raised to the caller; they are
    ''' shown in a message box and the method returns.
    ''' </summary>
    Private Sub SpdInput_On_HLineNo_Input(ByVal PI_FirstRow As Integer, ByVal PI_MeiHLineNoInput As typMeiHLineNoInput, _
                                          Optional ByVal PI_RefreshTotal As Boolean = True, _
                                          Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' Msg is the single error channel for the method: the Finally block shows it whenever it
        ' is non-empty. So the validation branches only set it and Exit Sub, and the Catch block
        ' only fills it in.
        Dim Msg As String = ""

        ' This holds the slip code written to the grid, derived from the order's own code by the
        ' Select Case below. It is distinct from PI_MeiHLineNoInput.DENKU_CD, which is only read.
        Dim DENKU_CD As String                                                  ' 伝区コード
        ' Index of DENKU_CD within m_DenkuSir, or -1 when FK07_GetDenkuIdx finds no record. It is
        ' used to read the slip short name.
        Dim DenkuIdx As Integer                                                 ' 伝区IDX
        ' The tax rate for the line's tax code at the tax base date. It is written to the ZEIRIT
        ' cell.
        Dim Zeiritsu As Integer                                                 ' 税率

        ' 金額自動計算用
        Dim Iri_Sur As Decimal = 0      ' 入数
        ' Case count worked back from quantity. It stays 0 when the per-case quantity is 0 or the
        ' per-case feature is off.
        Dim Rate As Decimal = 0         ' 本数（逆算）
        ' Remaining quantity, which is the ordered quantity minus the quantity already received.
        ' The amount calculation uses this figure, not the full ordered quantity.
        Dim Gaka_Sur As Decimal = 0     ' 総数量（額計算の数量）
        ' Yen unit price written to TANKA. On the foreign path it is converted from the foreign
        ' unit price.
        Dim ref_src_Tanka As Decimal = 0   ' 単価（自動計算後）
        ' Yen amount written to KIN, which SpdInput_On_Kin later reworks with tax.
        Dim ref_Kin As Decimal = 0         ' 金額（自動計算後）
        ' Remaining weight, which is the ordered weight minus the weight already received.
        Dim Gaka_Jur As Decimal = 0     ' 総重量（額計算の重量）
        ' Foreign unit price. On the JPY path it simply mirrors the yen unit price.
        Dim ref_src_Gai_Tanka As Decimal = 0   ' 外貨単価（自動計算後）
        Dim ref_Gai_Kin As Decimal = 0         ' 外貨金額（自動計算後）

        ' An Exit Sub inside this Try still runs the Finally block. Both the validation exits and
        ' the normal exit therefore pass through the message check.
        Try
            ' Inside this block .Fld(fldId.X).Dan is the row offset of field X within one detail
            ' line, and .Retu is its column.
            With m_SpdInfo

                ' 課税区分に基づく税率の取得
                Zeiritsu = MDL_FK14.FK14_GetZeirit(m_KazeiAll, PI_MeiHLineNoInput.KAZEI_CD, m_KjnDate.TaxKjnYmd)

                ' --------伝票区分毎の設定内容
                Select Case PI_MeiHLineNoInput.DENKU_CD
                    ' For order codes in this group, the last digit 0 is kept and the leading 0
                    ' becomes 1. GENKAKE_FL on m_Target picks the middle digit, as traced below.
                    Case "010", "020", "030"
                        Select Case m_Target.GENKAKE_FL
                            ' If GENKAKE_FL is Cash, the middle digit becomes 2, so for example
                            ' "020" maps to "120".
                            Case FKDef.genmGenKakeFl.Cash
                                DENKU_CD = "120"
                            ' If GENKAKE_FL is Mae, the middle digit becomes 3. Any other flag
                            ' value gives 1, so "030" maps to "110".
                            Case FKDef.genmGenKakeFl.Mae
                                DENKU_CD = "130"
                            Case Else
                                DENKU_CD = "110"
                        End Select
                    ' This is the same mapping for codes ending in 2. For example, "022" with Cash
                    ' maps to "122".
                    Case "012", "022", "032"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                DENKU_CD = "122"
                            Case FKDef.genmGenKakeFl.Mae
                                DENKU_CD = "132"
                            Case Else
                                DENKU_CD = "112"
                        End Select
                    ' This is the same mapping for codes ending in 3. For example, "013" with Mae
                    ' maps to "133".
                    Case "013", "023", "033"
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Cash
                                DENKU_CD = "123"
                            Case FKDef.genmGenKakeFl.Mae
                                DENKU_CD = "133"
                            Case Else
                                DENKU_CD = "113"
                        End Select
                    ' "014" has no GENKAKE_FL variants and always maps to "114".
                    Case "014"
                        DENKU_CD = "114"
                    ' Any other order slip code is rejected. Msg lists the order number, data
                    ' number, detail SEQ, line number and the offending code and short name, so
                    ' the bad record can be located.
                    Case Else
                        Msg = "システムエラーです。" & vbCrLf & _
                              "仕入対象の発注明細に予期しない伝区が入力されています。" & vbCrLf & _
                              "（発注No＝" & PI_MeiHLineNoInput.Hd_HTU_NO & vbCrLf & _
                              "  発注データNo＝" & PI_MeiHLineNoInput.Hd_HDATA_NO & vbCrLf & _
                              "　発注明細SEQ＝" & PI_MeiHLineNoInput.HMEI_SEQ & vbCrLf & _
                              "　発注行No＝" & PI_MeiHLineNoInput.LINE_NO & vbCrLf & _
                              "　伝区コード＝" & PI_MeiHLineNoInput.DENKU_CD & vbCrLf & _
                              "　伝区略称＝" & PI_MeiHLineNoInput.DENKU_RM & "）"
                        ' This exit happens before any cell is written, so the grid row stays as
                        ' it was. The Finally block then shows Msg.
                        Exit Sub
                End Select

                ' The mapped code must exist in the m_DenkuSir master, because its short name is
                ' read from there a few steps below.
                DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSir, DENKU_CD)  ' 伝区IDX
                ' -1 means not found. Continuing would index m_DenkuSir with -1.
                If DenkuIdx = -1 Then
                    Msg = "システムエラーです。" & vbCrLf & _
                          "伝区マスタに伝区コード＝" & DENKU_CD & "のレコードがありません。"
                    ' Like the slip code check, this exit leaves the row unwritten, and the
                    ' message is shown by Finally.
                    Exit Sub
                End If
                '--------

                ' ヘッダー情報
                '発注データ№のセット
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HDATA_NO).Dan _
                                                      , .Fld(fldId.HDATA_NO).Retu _
                                                      , PI_MeiHLineNoInput.Hd_HDATA_NO, False)

                ' 発注No（頭のゼロを保持）
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HTU_NO).Dan _
                                                      , .Fld(fldId.HTU_NO).Retu _
                                                      , PI_MeiHLineNoInput.Hd_HTU_NO, False)
                '共同仕入区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HCNTER).Dan _
                                                      , .Fld(fldId.HCNTER).Retu _
                                                      , PI_MeiHLineNoInput.Hd_CNTER, False)

                'SEQ
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HMEI_SEQ).Dan _
                                                      , .Fld(fldId.HMEI_SEQ).Retu _
                                                      , PI_MeiHLineNoInput.HMEI_SEQ, False)

                ' HLINE_NO
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HLINE_NO).Dan _
                                                      , .Fld(fldId.HLINE_NO).Retu _
                                                      , CStr(PI_MeiHLineNoInput.LINE_NO), False)
                ' 伝区コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan _
                                                      , .Fld(fldId.DENKU_CD).Retu _
                                                      , DENKU_CD, False)

                ' 伝区名
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan _
                                                      , .Fld(fldId.DENKU_RM).Retu _
                                                      , m_DenkuSir(DenkuIdx).DENKU_RM, False)

                ' 納品区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.NYUUKA_FL).Dan _
                                                      , .Fld(fldId.NYUUKA_FL).Retu _
                                                      , 1, False)

                ' Warehouse code, name and business-unit cells are filled only when the USE_SOUKO
                ' setting is Ari. Otherwise those cells keep whatever they held.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' 倉庫コード
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan _
                                                          , .Fld(fldId.SOUKO_CD).Retu _
                                                          , PI_MeiHLineNoInput.SOUKO_CD, False)
                    ' 倉庫名
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan _
                                                          , .Fld(fldId.SOUKO_RM).Retu _
                                                          , PI_MeiHLineNoInput.SOUKO_RM, False)

                    ' 倉庫事業所コード
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_JIGYOU_CD).Dan _
                                                          , .Fld(fldId.Sou_JIGYOU_CD).Retu _
                                                          , PI_MeiHLineNoInput.Sou_JIGYOU_CD, False)
                End If
                ' 品名コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan _
                                                      , .Fld(fldId.HIN_CD).Retu _
                                                      , PI_MeiHLineNoInput.HIN_CD, False)

                ' 品名1
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan _
                                                      , .Fld(fldId.HIN_NM1).Retu _
                                                      , PI_MeiHLineNoInput.HIN_NM1, False)

                ' 規格
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan _
                                                      , .Fld(fldId.KIKAKU).Retu _
                                                      , PI_MeiHLineNoInput.KIKAKU, False)

                ' 品事業所コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan _
                                                      , .Fld(fldId.Hin_JIGYOU_CD).Retu _
                                                      , PI_MeiHLineNoInput.Hin_JIGYOU_CD, False)

                ' ロット区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_LOT_FL).Dan _
                                                      , .Fld(fldId.Hin_LOT_FL).Retu _
                                                      , PI_MeiHLineNoInput.Hin_LOT_FL, False)

                ' 諸掛区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_SYOKEIHI_FL).Dan _
                                                      , .Fld(fldId.Hin_SYOKEIHI_FL).Retu _
                                                      , PI_MeiHLineNoInput.Hin_SYOKEIHI_FL, False)

                ' 自社単位
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan _
                                                      , .Fld(fldId.Hin_TANI_JUR).Retu _
                                                      , PI_MeiHLineNoInput.Hin_TANI_JUR, False)

                ' 自社比率
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HIRI_SUR).Dan _
                                                      , .Fld(fldId.Hin_HIRI_SUR).Retu _
                                                      , PI_MeiHLineNoInput.Hin_HIRI_SUR, False)

                ' 残高管理
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan _
                                                      , .Fld(fldId.Hin_ZAIKO_YOUHI).Retu _
                                                      , PI_MeiHLineNoInput.Hin_ZAIKO_YOUHI, False)

                '品種コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan _
                                                      , .Fld(fldId.HIN_SYU_CD).Retu _
                                                      , PI_MeiHLineNoInput.HIN_SYU_CD, False)
                '品種区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan _
                                                      , .Fld(fldId.HIN_SYU_BNR).Retu _
                                                      , PI_MeiHLineNoInput.HIN_SYU_BNR, False)

                ' 課税区分CD
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan _
                                                      , .Fld(fldId.KAZEI_CD).Retu _
                                                      , PI_MeiHLineNoInput.KAZEI_CD, False)

                ' 課税区分名
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan _
                                                      , .Fld(fldId.KAZEI_RM).Retu _
                                                      , PI_MeiHLineNoInput.KAZEI_RM, False)


                '--------生データのセット

                ' 総重量計算
                Gaka_Jur = PI_MeiHLineNoInput.JUR - PI_MeiHLineNoInput.NyuukaJur

                ' 重量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JUR).Dan _
                                                      , .Fld(fldId.JUR).Retu _
                                                      , Gaka_Jur, False)

                ' 総数量計算
                Gaka_Sur = PI_MeiHLineNoInput.SUR - PI_MeiHLineNoInput.NyuukaSur

                ' 総数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan _
                                                      , .Fld(fldId.SUR).Retu _
                                                      , Gaka_Sur, False)

                ' 生単価フラグ
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.G_TANKA_FL).Dan _
                                                      , .Fld(fldId.G_TANKA_FL).Retu _
                                                      , PI_MeiHLineNoInput.G_TANKA_FL, False)

                ' 入数を使用する場合
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    '入数原本
                    Iri_Sur = PI_MeiHLineNoInput.IRI_SUR

                    ' The per-case cells IRI_SUR and CASE_SUR are written only in this branch.
                    ' With the setting off, both keep their previous contents.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.IRI_SUR).Dan _
                                                          , .Fld(fldId.IRI_SUR).Retu _
                                                          , Iri_Sur, False)
                    '本数を逆算計算し、セットする
                    If Iri_Sur <> 0 Then
                        ' Worked example: a remaining quantity of 60 with 12 per case gives 5. A
                        ' remaining quantity of 50 gives 4.1666…, rounded to gKetaSUR_SYOSU_CALC
                        ' decimals in the supplier's KNG_HSU_FL rounding mode. The enclosing check
                        ' avoids division by zero.
                        Rate = Com07.COM07_RoundDecimal((Gaka_Sur / Iri_Sur), FK01.gKetaSUR_SYOSU_CALC, m_Sirsk.KNG_HSU_FL, False)
                    End If

                    ' Rate is written even when it was not computed, which puts 0 in CASE_SUR for
                    ' a zero per-case quantity.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.CASE_SUR).Dan _
                                                       , .Fld(fldId.CASE_SUR).Retu _
                                                       , Rate, False)
                End If

                ' 単位
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan _
                                                       , .Fld(fldId.TANI_NM).Retu _
                                                       , PI_MeiHLineNoInput.TANI_NM, False)
                '重量単位
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.JUR_TANI_NM).Dan _
                                                       , .Fld(fldId.JUR_TANI_NM).Retu _
                                                       , PI_MeiHLineNoInput.Hin_JUR_TANI_NM, False)
                ' 備考1
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan _
                                                       , .Fld(fldId.BIKOU).Retu _
                                                       , PI_MeiHLineNoInput.BIKOU, False)

                ' 備考2
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU2).Dan _
                                                       , .Fld(fldId.BIKOU2).Retu _
                                                       , PI_MeiHLineNoInput.BIKOU2, False)


                ' 発注データNo(生)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JDATA_NO).Dan _
                                                      , .Fld(fldId.JDATA_NO).Retu _
                                                      , PI_MeiHLineNoInput.JDATA_NO, False)

                ' 発注№(生)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_NO).Dan _
                                                      , .Fld(fldId.JYU_NO).Retu _
                                                      , PI_MeiHLineNoInput.JYU_NO, False)

                ' 発注明細SEQ(生)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JMEI_SEQ).Dan _
                                                      , .Fld(fldId.JMEI_SEQ).Retu _
                                                      , PI_MeiHLineNoInput.JMEI_SEQ, False)

                ' 発注行№(生)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JLINE_NO).Dan _
                                                      , .Fld(fldId.JLINE_NO).Retu _
                                                      , PI_MeiHLineNoInput.JLINE_NO, False)

                ' 税区分（税率）
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan _
                                                      , .Fld(fldId.ZEIRIT).Retu _
                                                      , Zeiritsu, False)

                ' 入荷回数（生）
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.NyuukaCnt_Other).Dan _
                                                      , .Fld(fldId.NyuukaCnt_Other).Retu _
                                                      , PI_MeiHLineNoInput.NyuukaCnt, False)

                ' 入荷数量（生）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NyuukaSur_Other).Dan _
                                                      , .Fld(fldId.NyuukaSur_Other).Retu _
                                                      , PI_MeiHLineNoInput.NyuukaSur, False)

                ' 入荷重量（生）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NyuukaJur_Other).Dan _
                                                      , .Fld(fldId.NyuukaJur_Other).Retu _
                                                      , PI_MeiHLineNoInput.NyuukaJur, False)

                ' 入荷金額（生）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NyuukaKin_Other).Dan _
                                                      , .Fld(fldId.NyuukaKin_Other).Retu _
                                                      , PI_MeiHLineNoInput.NyuukaKin, False)

                ' 入荷予定日（生）
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HMeiNoukiYmd).Dan _
                                                  , .Fld(fldId.HMeiNoukiYmd).Retu _
                                                  , PI_MeiHLineNoInput.NOUKI_YMD, False)

                '---------発注情報
                ' 発注数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HtuSur).Dan _
                                                      , .Fld(fldId.HtuSur).Retu _
                                                      , PI_MeiHLineNoInput.SUR, False)

                ' 発注重量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HtuJur).Dan _
                                                      , .Fld(fldId.HtuJur).Retu _
                                                      , PI_MeiHLineNoInput.JUR, False)

                ' 発注金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HtuKin).Dan _
                                                      , .Fld(fldId.HtuKin).Retu _
                                                      , PI_MeiHLineNoInput.KIN, False)

                ' 通貨コードがJPYの場合
                If m_Target.TUKA_CD = "JPY" Then
                    ' On the yen path the order's unit price is used unchanged, with no rounding.
                    ref_src_Tanka = PI_MeiHLineNoInput.TANKA
                    ' 単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan _
                                                          , .Fld(fldId.TANKA).Retu _
                                                          , ref_src_Tanka, False)

                    '最初の入力時は、発注金額を表示できるが、それ以降はできない。
                    '仮で計算し、次項で計算したものと置き換え
                    If PI_MeiHLineNoInput.NyuukaCnt = 0 Then
                        ' Before any receipt, the ordered amount is taken as-is. After a receipt,
                        ' AutoCalc_Kin fills ref_Kin (passed ByRef) from the remaining weight, the
                        ' remaining quantity, the unit price and the unit price flag. So a line
                        ' ordered at 100 with 40 already received is priced on 60.
                        ref_Kin = PI_MeiHLineNoInput.KIN
                    Else
                        '外貨は円で同じだが、内部的には外貨
                        AutoCalc_Kin(Gaka_Jur, PI_MeiHLineNoInput.G_TANKA_FL, Gaka_Sur, ref_src_Tanka, m_Sirsk.KNG_HSU_FL, ref_Kin)
                    End If
                    '金額
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan _
                                                          , .Fld(fldId.KIN).Retu _
                                                          , ref_Kin, False)

                    ' The foreign unit price cell is given the yen unit price as well, so the
                    ' foreign price column is never left empty for JPY targets.
                    ref_src_Gai_Tanka = ref_src_Tanka
                    ' 外貨単価（表示する必要はないが、単価で金額計算するため）
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan _
                                                          , .Fld(fldId.GAI_TANKA).Retu _
                                                          , ref_src_Gai_Tanka, False)

                Else
                    ' 通貨コードがJPY以外 （表示を見ながらの自動計算は実施できない）
                    ref_src_Gai_Tanka = PI_MeiHLineNoInput.GAI_TANKA
                    ' 外貨単価
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_TANKA).Dan _
                                                          , .Fld(fldId.GAI_TANKA).Retu _
                                                          , ref_src_Gai_Tanka, False)

                    '最初の入力時は、発注金額を表示できるが、それ以降はできない。
                    '仮で計算し、次項で計算したものと置き換え
                    If PI_MeiHLineNoInput.NyuukaCnt = 0 Then
                        ' This mirrors the yen path. Before any receipt the ordered foreign amount
                        ' is kept. Otherwise AutoCalc_GaiKin recomputes it on the remaining
                        ' quantity and weight, also using the foreign-amount digit count from
                        ' m_Target.
                        ref_Gai_Kin = PI_MeiHLineNoInput.GAI_KIN
                    Else
                        '外貨は円で同じだが、内部的には外貨
                        AutoCalc_GaiKin(Gaka_Jur, PI_MeiHLineNoInput.G_TANKA_FL, Gaka_Sur, ref_src_Gai_Tanka, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, ref_Gai_Kin)
                    End If

                    ' 外貨金額
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GAI_KIN).Dan _
                                                          , .Fld(fldId.GAI_KIN).Retu _
                                                          , ref_Gai_Kin, False)

                    '円でセットするため、表示を見ての計算を実施
                    ref_src_Tanka = Com07.COM07_RoundDecimal(ref_src_Gai_Tanka * txtRate.Value.Value, FK01.gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                    ' 単価(円)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan _
                                                          , .Fld(fldId.TANKA).Retu _
                                                          , ref_src_Tanka, False)

                    ' Worked example of the yen amount: a foreign amount of 123.45 at a rate of
                    ' 150 gives 18517.5. This is rounded to 0 decimals in the KNG_HSU_FL mode, for
                    ' example to 18518 when that mode rounds half up. The unit price above is
                    ' converted the same way but keeps gKetaTANKA_SYOSU_DISP decimals. Both read
                    ' txtRate.Value.Value, so the rate box must hold a value before a non-JPY line
                    ' is filled.
                    ref_Kin = Com07.COM07_RoundDecimal(ref_Gai_Kin * txtRate.Value.Value, 0, m_Sirsk.KNG_HSU_FL, False)
                    ' 金額(円)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan _
                                                          , .Fld(fldId.KIN).Retu _
                                                          , ref_Kin, False)

                End If

                End With

            ' 税区分からの金額、税計算
            SpdInput_On_Kin(PI_FirstRow, False)

            ' 明細行、税行のセル属性をセット
            SpdSetCellState_OneLine(PI_FirstRow)

            ' ＬＯＯＰ時の行追加
            If m_GamenKyoka.RowAdd AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' 行削除が許可されている場合
                '[Add] 2012.03.02 --->>>
                '行追加するときは最後の行の行削除を許可する。
                If m_GamenKyoka.RowDel = True Then
                    ' 最後行の行削除を許可する。
                    With m_SpdInfo.Fld(fldId.DelChk)
                        ' The condition above is true only for the last line block. For example,
                        ' with 30 rows and a DanSuu of 3, only the line starting at row 27
                        ' qualifies. Its delete check box is unlocked before a new empty line is
                        ' appended below it.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        ' The lock flag is cleared directly, and SpdComm is also asked to mark the
                        ' cell editable, so both the lock and the editable state agree.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If
                '[Add] 2012.03.02 <<<---
                SpdAddNewRow(spd1_Main.RowCount, "")

                ' Renumbering runs after the append, so it sees the new row count.
                SpdReNumber()
            End If

            ' 合計表示がTrueの場合
            If PI_RefreshTotal Then
                ' Totals are refreshed last, after SpdInput_On_Kin has set this line's amount and
                ' tax cells.
                RefreshTotal(PI_FirstRow)
            End If

            ' Normal exit. Msg is still empty here, so the Finally block shows nothing.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method itself. This lets the message
            ' name the declaring type and the method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The exception is not rethrown. The error text goes into Msg and is reported by the
            ' Finally block, and the grid keeps whatever cells were written before the failure.
            Msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' A non-empty Msg comes from one of three places: the slip code check, the master
            ' lookup, or the Catch block.
            If Msg <> "" Then
                ' The form's C_GAMEN_NAME is used as the dialog caption, with only an OK button
                ' and a warning icon.
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
