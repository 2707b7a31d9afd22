' Recalculates one detail line of the spd1_Main grid when its price flag, unit price, foreign unit
' price, cost, amount or foreign amount changes, by reading cells, calculating, writing cells and
' calling the next handler. Yen lines (m_Target.TUKA_CD = "JPY") run SpdInput_On_TankaFl, then
' SpdInput_On_Tanka, then SpdInput_On_Kin, then RefreshTotal. Other currencies run
' SpdInput_On_TankaFl, then SpdInput_On_GaiTanka, SpdInput_On_GaiKin and SpdInput_On_Kin, with
' RefreshTotal at the end and txtRate converting foreign values to yen. All handlers share the
' field layout in m_SpdInfo and the rounding and tax flags in m_Toksk and m_Target. Each handler
' catches its own exceptions and shows them in a message box instead of raising them.
Option Explicit On
Imports MiteRio.FKCom
Imports FarPoint.Win.Spread
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001


#Region "イベント処理＋コンボ追加＋スプレッド制御＋明細クリア"

#Region "単価/金額/原価の個別計算"

    ''' <summary>
    ''' ■スプレッドの単価項目が変更された
    ''' </summary>
    ''' <param name="PI_FirstRow">対象となる対象行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_TankaFl(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec,
                                      Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_GetTanka As Boolean = True)
        Const C_MODULE_NAME As String = "単価項目変更処理関数"
        Dim RtnMessage As String = ""

        Dim wDenku As String

        Dim wHinKbn As String
        Dim wDenkuIdx As Integer

        Dim wIrisu As Decimal
        Dim wTkSu As Decimal
        Dim wTkGt As Decimal
        Dim wTanka As Decimal
        Dim wKin As Decimal

        Dim wTankaFl As String = "P"        '定価フラグ入力値

        Try

            With m_SpdInfo

                ' Each field's cell is at row PI_FirstRow plus that field's Dan offset, in its
                ' Retu column, so a line's fields may lie on different grid rows; every handler
                ' below addresses cells this way.
                wDenku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)                     '通貨コード
                ' The currency-table index is used only to read TANKA_FUGO, and only when
                ' PI_GetTanka is True.
                wDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, wDenku)                                               '通貨コードから通貨情報テーブルのインデックスを取得

                wHinKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)    '品名区分
                wIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)       '入数
                wTkSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)          '他入数
                wTkGt = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)          '他まとめ

                wTankaFl = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu) '単価フラグ
                ' Fld(24) and Fld(20) are read before any lookup so that, when PI_GetTanka is
                ' False, their current values are written back unchanged and the downstream
                ' recalculation still runs.
                wKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)             '単価（更新）
                wTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)       '外貨単価（更新）

                ' When True, the price is looked up again through FK08 from the flag and quantity
                ' cells instead of being kept from the grid.
                If PI_GetTanka Then

                    If m_Target.TUKA_CD = "JPY" Then

                        ' The yen lookup is given txtNounyuCd.Text along with the line's class,
                        ' flag and quantities; wKin is the variable passed for the price and is
                        ' what later goes to Fld(24).
                        Call FK08.GetUriTnk(m_FK08UriTnkArg, txtNounyuCd.Text, wHinKbn, wTankaFl, wIrisu, wTkSu, wTkGt, wKin,
                                            FK08.FK08GetUriTnk_SorceTable.None, FKDef.genmKakerituYouhi.Need)

                        ' The sign comes from the currency entry, not from the lookup: with wKin
                        ' of 120 or -120 and a TANKA_FUGO of -1, the price becomes -120.
                        wKin = Math.Abs(wKin) * m_Denku(wDenkuIdx).TANKA_FUGO

                    Else

                        ' The foreign lookup uses the target currency code and GAI_TANKA_KETA
                        ' instead of the delivery code, and its price reaches Fld(20) through
                        ' wTanka.
                        Call FK08.GetUriTnk_Gai(m_FK08UriTnkArg, wHinKbn, wTankaFl, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA,
                                                wIrisu, wTkSu, wTkGt, wTanka, FK08.FK08GetUriTnk_SorceTable.None, FKDef.genmKakerituYouhi.Need)

                        ' Same sign rule as the yen branch, applied to the foreign price.
                        wTanka = Math.Abs(wTanka) * m_Denku(wDenkuIdx).TANKA_FUGO

                    End If
                End If

                ' Only the price cell for the line's currency is written here, and that currency's
                ' handler then fills the other price cell and carries on with the amount, tax and
                ' totals.
                If m_Target.TUKA_CD = "JPY" Then
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, wKin, False)
                    Call SpdInput_On_Tanka(PI_FirstRow)
                Else
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wTanka, False)
                    Call SpdInput_On_GaiTanka(PI_FirstRow)
                End If
            End With


        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names the class and this
            ' method; Finally shows it, and the error is not passed to the caller.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMessage <> "" Then
                '処理抜け
                MessageBox.Show(RtnMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ■スプレッドの単価が変更された
    ''' </summary>
    ''' <param name="PI_FirstRow">対象となる行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Const C_MODULE_NAME As String = "単価変更処理関数"  '関数名
        Dim RtnMessage As String = ""                      '関数の戻り値

        Dim wDispMsgFl As Boolean = False

        Dim wIrisu As Decimal
        Dim wTkSu As Decimal
        Dim wTanka As Decimal
        Dim wKin As Decimal
        Dim wTankaFl As String = "P"        '定価フラグ入力値
        Dim wDmySu As Decimal = 0 'ミシン      受注数量

        Try
            '円以外は、掛け計算なし
            If m_Target.TUKA_CD <> "JPY" Then
                ' Exit Try jumps to Finally with an empty message, so a non-yen line leaves with
                ' no change and no dialog.
                Exit Try
            End If

            With m_SpdInfo
                wIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)       '入数　
                '20200219 ミシン 要望 ↓
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' wDmySu stays 0 unless FK01.gunyUSE_IRISU_CASE is Ari; in that case the
                    ' Fld(15) value is passed to the amount calculation.
                    wDmySu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)          '数量（ケース数）
                End If
                '20200219 ミシン 要望 ↑

                wTankaFl = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu) '単価フラグ
                ' The amount is calculated from this Fld(17) value together with the flag, the
                ' Fld(16) value and the Fld(24) value read next.
                wTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)      '単価（入力）

                wTkSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)          '他入数

                ' AutoCalc_Kin gets the customer's KNG_HSU_FL rounding flag; wKin starts at 0 and
                ' is the result written to Fld(25).
                Call AutoCalc_Kin(wTanka, wTankaFl, wDmySu, wIrisu, wTkSu, m_Toksk.KNG_HSU_FL, wKin)

                ' For yen lines the Fld(20) cell receives wTkSu, the value read from Fld(24) and
                ' passed through AutoCalc_Kin.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wTkSu, False)
                '掛け計算後の金額を金額(税抜)セット

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, wKin, wDispMsgFl) '単価変更時金額は確定します。
                ' SpdInput_On_Kin reads Fld(25) back, so it must run after that write; an
                ' exception inside it is shown by its own handler and does not reach this Catch.
                Call SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMessage <> "" Then
                '処理抜け
                MessageBox.Show(RtnMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ■スプレッドの外貨単価が変更された
    ''' </summary>
    ''' <param name="PI_FirstRow">対象となる行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_GaiTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Const C_MODULE_NAME As String = "外貨単価変更処理関数"  '関数名
        Dim RtnMessage As String = ""                      '関数の戻り値

        Dim wDispMsgFl As Boolean = False

        Dim wIrisu As Decimal
        Dim wTkSu As Decimal
        Dim wTanka As Decimal
        Dim wDmyTanka As Decimal
        Dim wGairkin As Decimal
        Dim wTankaFl As String = "P"        '定価フラグ入力値
        Dim wDmySu As Decimal = 0 'ミシン      受注数量

        Try

            '円の場合は、掛け計算なし
            If m_Target.TUKA_CD = "JPY" Then
                ' Yen lines are handled by SpdInput_On_Tanka; this path leaves through Finally
                ' with no change and no dialog.
                Exit Try
            End If

            With m_SpdInfo
                wTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)       '入数
                '20200219 ミシン 要望 ↓
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' Same Fld(15) rule as in SpdInput_On_Tanka.
                    wDmySu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)          '数量（ケース数）
                End If
                '20200219 ミシン 要望 ↑

                wTankaFl = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu) '単価フラグ
                wIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                ' This Fld(20) value is both converted to yen below and passed to AutoCalc_GaiKin.
                wTkSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)          '外貨単価（入力）

                '2020.01.30　消費税正規対応  ---------------begin
                If txtRate.Value.GetValueOrDefault() = 0 Then
                    ' An empty (null) or zero rate gives 0. Otherwise the foreign unit price times
                    ' the rate is rounded to FK01.gKetaTANKA_SYOSU_DISP decimals with the
                    ' KNG_HSU_FL rounding kind; for example, 1.25 at rate 150 is 187.5 before
                    ' rounding.
                    wGairkin = 0
                Else
                    '2020.01.30　消費税正規対応  ---------------end

                    wGairkin = Com07.COM07_RoundDecimal(
                                wTkSu * txtRate.Value,
                                FK01.gKetaTANKA_SYOSU_DISP, CType(m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)
                End If '2020.01.30　消費税正規対応

                ' AutoCalc_GaiKin gets m_Target.GAI_KIN_KETA as well as the rounding flag;
                ' wDmyTanka is the value written to Fld(21), which SpdInput_On_GaiKin reads as the
                ' foreign amount.
                Call AutoCalc_GaiKin(wTanka, wTankaFl, wDmySu, wIrisu, wTkSu, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, wDmyTanka)
                ' The converted yen unit price goes to Fld(24), the same cell SpdInput_On_TankaFl
                ' writes for yen lines.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, wGairkin, False)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, wDmyTanka, wDispMsgFl)
                ' Fld(21) must be written before this call, because SpdInput_On_GaiKin converts it
                ' into the yen amount.
                Call SpdInput_On_GaiKin(PI_FirstRow, PI_RefreshTotal)

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMessage <> "" Then
                '処理抜け
                MessageBox.Show(RtnMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ■スプレッドの一般原価が変更された
    ''' </summary>
    ''' <param name="PI_FirstRow">対象となる行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Const C_MODULE_NAME As String = "一般原価変更処理"  '関数名
        Dim RtnMessage As String = ""                      '関数の戻り値

        Dim wGenka As Decimal
        Dim wGKetc_HinKbn As Integer

        Try
            With m_SpdInfo
                wGenka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)   '原価単価
                wGKetc_HinKbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu)  '品区

            End With

            ' The only outward step here is RefreshTotal, and it is skipped when PI_RefreshTotal
            ' is False.
            If PI_RefreshTotal Then Call RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMessage <> "" Then
                '処理抜け
                MessageBox.Show(RtnMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ■行の金額が変更された
    '''   （税抜金額を元に行税額を自動計算）
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Const C_MODULE_NAME As String = "金額変更処理関数"    '関数名
        Dim RtnMessage As String = ""             '関数の戻り値

        Dim wKin As Decimal                     '金額(税抜)
        Dim wSH_Kbn As Integer                  '品区

        Dim wLineZei As Decimal                 '行税額
        Dim wDmy As Decimal                     '行税込額

        Try

            With m_SpdInfo

                wKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu)         '金額(税抜)
                wSH_Kbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu)  '品区

                ' wDmy and wLineZei are filled by AutoCalc_LineZei from the net amount in Fld(25),
                ' the target's TAX_PROC_FL, the customer's TAX_HSU_FL and the Fld(41) class, then
                ' written to Fld(43) as the tax-included amount and Fld(44) as the line tax.
                Call AutoCalc_LineZei(wKin, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, wSH_Kbn, wDmy, wLineZei)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, wDmy, False)           '行税込額 
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, wLineZei, False)                  '行税額

                '2020.01.30　消費税正規対応改 ---------------begin
                If m_Target.TUKA_CD = "JPY" Then
                    '円
                    SpdComm.SetCellValue_Decimal(
                        spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, wKin, False)                                        '外貨金額
                    '2020.01.30　消費税正規対応改 ---------------end
                End If

                ' Runs last so the totals see the new tax cells and, for yen lines, Fld(21) set
                ' equal to the net amount.
                If PI_RefreshTotal Then Call RefreshTotal(PI_FirstRow)
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMessage <> "" Then
                '処理抜け
                MessageBox.Show(RtnMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ■行の外貨金額が変更された
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_GaiKin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Const C_MODULE_NAME As String = "外貨金額変更処理関数"    '関数名
        Dim RtnMessage As String = ""             '関数の戻り値

        Dim wGaiKin As Decimal                  '外貨額
        Dim wDmy As Decimal                     '外貨額(税抜)
        Dim wChgFl As Boolean = False           '外貨額をセットしたらTrue

        Try
            '円の場合は、掛け計算なし
            If m_Target.TUKA_CD = "JPY" Then
                ' A yen line's foreign amount is its yen amount, so nothing is converted and the
                ' method leaves through Finally without a dialog.
                Exit Try
            End If

            With m_SpdInfo
                wDmy = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu)

                '2020.01.30 消費税正規対応  ---------------begin
                If txtRate.Value.GetValueOrDefault() = 0 Then
                    ' An empty or zero rate gives 0. Otherwise the foreign amount times the rate
                    ' is rounded to whole yen with the KNG_HSU_FL rounding kind; for example,
                    ' 10.01 at rate 150 is 1501.5, which becomes 1502 or 1501 depending on that
                    ' kind.
                    wGaiKin = 0
                Else
                    '2020.01.30 消費税正規対応  ---------------end

                    wGaiKin = Com07.COM07_RoundDecimal(wDmy * txtRate.Value, 0, CType(m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False)   '結果は小数点第0位に丸め
                End If '2020.01.30 消費税正規対応  

                ' wChgFl is passed to SetCellValue_Decimal and read right after, so the tax
                ' recalculation runs only when the call reports that Fld(25) was set.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, wGaiKin, wChgFl)
                If wChgFl Then
                    ' Passing False makes the RefreshTotal below the only totals refresh.
                    ' SpdInput_On_Kin copies to Fld(21) only for yen, so it cannot overwrite the
                    ' foreign amount read above.
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                End If

                If PI_RefreshTotal Then
                    ' Runs even when Fld(25) was not reported as set, as long as PI_RefreshTotal
                    ' is True.
                    Call RefreshTotal(PI_FirstRow)    '単価が変わったので、集計し直し
                End If

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMessage <> "" Then
                '処理抜け
                MessageBox.Show(RtnMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


#End Region

End Class
