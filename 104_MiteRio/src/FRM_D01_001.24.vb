' Recalculates one record of the main grid spd1_Main after an edit, reading cells at PI_FirstRow
' plus m_SpdInfo.Fld(n).Dan with Fld(n).Retu as the second coordinate, and writing derived prices,
' costs, weights and amounts back into the same record. Prices come from the FK08 sales-price
' lookups and from item records, and totals come from the AutoCalc_* helpers. The code branches on
' m_Target.TUKA_CD, using yen cells when it is "JPY" and foreign-currency cells otherwise. The
' handlers chain into other SpdInput_On_* handlers, and pass False or the caller's flag so totals
' are refreshed at most once per chain. Each handler catches its own exceptions and reports them
' in a message box, so no exception reaches the caller.
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数定義"
    '画面名
#End Region

#Region "変数定義"

#End Region

#Region "入力チェック"

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Empty means no error occurred; the Finally block shows a message only when Catch has
        ' filled this text.
        Dim wkErrSyoriNm As String = ""
        Try

            Dim wkHincd As String                                       '品コード
            Dim wkDenku As String                                       '伝区コード
            Dim wkHJurRate As Decimal                                   '比重単価
            Dim wkKanzan As Decimal                                     '換算係数
            Dim wkJur As Decimal                                        '重量
            Dim wkSSuuryou As Decimal                                   '数量（表示中（数量使用区分により入数を使用する場合がある））
            Dim wkTanka As Decimal                                      '（原）単価
            ' "P" and the other initial values here are only defaults; the cell reads below
            ' overwrite them.
            Dim wkZei As String = "P"                                   '課税区分
            Dim wkTaxKbn As String = "P"                                '税転嫁
            Dim wkHGenTnk As Decimal = 0                                '品原価単価
            Dim wkGaikaTanka As Decimal                                 '外貨単価
            Dim wkLotFl As FKDef.genmLotFl                              'ロット区分
            Dim wkGenkaHou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot   '原価方法区分
            Dim wkTNyu As Decimal = 0
            Dim wkTKin As Decimal = 0
            Dim wkGKin As Decimal = 0
            Dim wkFk08TnkRec As FK08.FK08GetUriTnk_SorceTable
            ' The field numbers below decide the meaning of each value: 32 is item code, 4 is
            ' slip-type code, 12 weight, 10 rate, 11 conversion factor, 41 quantity, 17 unit cost,
            ' 19 yen price, 15 foreign price, 7 and 8 tax codes, 40 lot flag, 44 cost method.
            With m_SpdInfo
                wkHincd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)
                wkDenku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                wkJur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                wkHJurRate = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                wkKanzan = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)
                wkSSuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu)
                wkTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                wkHGenTnk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu)
                wkGaikaTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                wkTaxKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                wkZei = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu)
                ' The lot flag and the cost method are read as integers and assigned straight to
                ' enum-typed variables.
                wkLotFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu)
                wkGenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu)

                '※単価区分が「品毎」の時だけ
                If FK01.gunyTOKHIN_TANKA_KBN >= 2 Then
                    '売上単価・外貨単価を設定
                    If wkHincd = "C10" Then
                        ' This point is reached only when FK01.gunyTOKHIN_TANKA_KBN is at least 2
                        ' and field 32 holds "C10". An empty slip-type code skips the lookup
                        ' entirely, so the prices read above are used unchanged.
                        If wkDenku <> "" Then

                            '2022.02　見積書改善
                            Dim wkHGenTnkNuki As Decimal = 0

                            ' The source marker is reset before each lookup, so the value tested
                            ' afterwards is the one the lookup reported rather than a leftover.
                            wkFk08TnkRec = FK08.FK08GetUriTnk_SorceTable.None
                            ' Yen records look up a price by the delivery code in txtNounyuCd.
                            ' Other currencies use the foreign lookup with m_Target's currency
                            ' code and unit-price digits.
                            If m_Target.TUKA_CD = "JPY" Then

                                '納入先商品コードにて売上単価取得
                                If FK08.GetUriTnk(m_FK08UriTnkArg,
                                                  txtNounyuCd.Text, wkDenku, wkZei, wkKanzan, 0, wkJur, wkHGenTnkNuki, wkFk08TnkRec, FKDef.genmKakerituYouhi.Need) = 0 Then
                                    ' The grid is changed only when the lookup returns 0 and
                                    ' reports SurTnk as the source. Any other outcome keeps the
                                    ' existing price.
                                    If wkFk08TnkRec = FK08.FK08GetUriTnk_SorceTable.SurTnk Then

                                        '前回売上単価と異なる場合は置き換える
                                        If wkHGenTnkNuki <> wkHGenTnk Then
                                            ' In yen mode the new price goes into field 19 and is
                                            ' also copied unchanged into the foreign-price field
                                            ' 15, so both cells agree.
                                            wkHGenTnk = wkHGenTnkNuki
                                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, wkHGenTnk, False)
                                            wkGaikaTanka = wkHGenTnk
                                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, wkGaikaTanka, False)
                                        End If
                                    End If
                                End If
                            Else

                                'DBより取得した金額（外貨）をセット（税抜き）
                                FK08.GetUriTnk_Gai(m_FK08UriTnkArg,
                                                   wkDenku, wkZei, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, wkKanzan, 0, wkJur, wkHGenTnkNuki, wkFk08TnkRec, FKDef.genmKakerituYouhi.Need)
                                ' The return value of GetUriTnk_Gai is not checked here. Only a
                                ' result that differs from the current field 15 value triggers the
                                ' rewrite and the yen conversion.
                                If wkHGenTnkNuki <> wkGaikaTanka Then
                                    wkGaikaTanka = wkHGenTnkNuki
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, wkGaikaTanka, False)

                                    '売上外貨単価が異なる場合は再設定
                                    If txtRate.Value.GetValueOrDefault() = 0 Then
                                        wkHGenTnk = 0
                                    Else
                                        wkHGenTnk = CDec(Com07.COM07_RoundDecimal(wkGaikaTanka * CDec(txtRate.Value), FK01.gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL, False))
                                    End If
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, wkHGenTnk, False)

                                End If

                            End If
                        End If
                    End If
                End If

                '重量計算
                AutoCalc_Jur(wkSSuuryou, wkKanzan, wkJur)
                ' Field 12 receives the weight as wkJur holds it after AutoCalc_Jur.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, wkJur, False)

                '原価（計算）
                AutoCalc_Genka(wkJur, wkTaxKbn, wkHJurRate, wkLotFl, wkKanzan, wkTanka, wkGenkaHou, m_Toksk.KNG_HSU_FL, wkTNyu)
                ' AutoCalc_Genka's result is stored as the cost figure in field 18, which
                ' SpdInput_On_Genka then works from.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, wkTNyu, False)

                ' False keeps the cost handler from refreshing totals; the single refresh happens
                ' at the end of this method.
                SpdInput_On_Genka(PI_FirstRow, False)

                '重量再セット
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, wkJur, False)

                '金額
                If m_Target.TUKA_CD = "JPY" Then
                    ' The yen amount uses wkHGenTnk, which may have been replaced by the lookup
                    ' above. It is stored in field 20 and then passed on to SpdInput_On_Kin
                    ' without refreshing totals.
                    AutoCalc_Kin(wkJur, wkZei, wkHJurRate, wkKanzan, wkHGenTnk, m_Toksk.KNG_HSU_FL, wkTKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, wkTKin, False)

                    SpdInput_On_Kin(PI_FirstRow, False)

                Else
                    ' The foreign amount uses wkGaikaTanka rounded to m_Target.GAI_KIN_KETA
                    ' digits. It is stored in field 16 and then passed to SpdInput_On_GaiKin.
                    AutoCalc_GaiKin(wkJur, wkZei, wkHJurRate, wkKanzan, wkGaikaTanka, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, wkGKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, wkGKin, False)

                    SpdInput_On_GaiKin(PI_FirstRow, False)

                End If

            End With
            ' Callers that update several records can pass False and refresh totals once
            ' themselves.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If
        Catch ex As Exception
            ' Frame 0 of a trace created here is this catching method, so the message names this
            ' handler even when the exception came from a helper it called.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wkErrSyoriNm = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                                    sf.GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) + _
                                    sf.GetMethod.Name
        Finally
            If wkErrSyoriNm <> "" Then
                MessageBox.Show(wkErrSyoriNm, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 入力チェック（原価単価）
    ''' </summary>
    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' wkOutsideFl is passed as the last argument of the cell write and is then tested to
        ' decide whether the cost handler runs.
        Dim wkErrSyoriNm As String = ""
        Dim wkOutsideFl As Boolean = False
        Try

            Dim wkTanka As Decimal                          '(原)単価
            Dim wkSuuryou As Decimal                        '数量
            Dim wkIrisu As Decimal                          '入数
            Dim wkHGenTnk As Decimal                        '品原価単価
            Dim wkGenkaFl As FKDef.genmLotFl                'ロット区分
            Dim wkGenkaHou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot   '原価方法区分
            Dim wkTNyu As Decimal                           '（原）入数

            Dim wkTaxKbn As String = "P"

            With m_SpdInfo
                ' The values are gathered in the argument order AutoCalc_Genka expects: field 12,
                ' tax code from 7, field 10, lot flag 40, field 11, field 17 and cost method 44.
                wkTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                ' When FK01.gunyUSE_IRISU_CASE is not Ari, wkIrisu stays at its default of 0 and
                ' AutoCalc_Genka receives zero for that argument.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    '入数使用あり
                    wkIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                End If
                wkTaxKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                wkGenkaFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu)
                wkSuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)
                wkHGenTnk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                wkGenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu)

                '原価再計算
                AutoCalc_Genka(wkTanka, wkTaxKbn, wkIrisu, wkGenkaFl, wkSuuryou, wkHGenTnk, wkGenkaHou, m_Toksk.KNG_HSU_FL, wkTNyu)
                ' The recalculated cost goes into field 18.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, wkTNyu, wkOutsideFl)

                ' The caller's PI_RefreshTotal is forwarded here; this method never calls
                ' RefreshTotal itself.
                If wkOutsideFl Then
                    SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
                End If
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wkErrSyoriNm = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                                    sf.GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) + _
                                    sf.GetMethod.Name
        Finally
            If wkErrSyoriNm <> "" Then
                MessageBox.Show(wkErrSyoriNm, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 入力チェック（外税方式フラグ対応)
    ''' </summary>
    Private Sub SpdInput_On_GTankaFl(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim wkErrSyoriNm As String = ""
        Dim wkOutsideFl As Boolean = False
        Dim wkHinGenTnkNuki As Decimal
        Dim wkZaikoTnkNuki As Decimal
        Dim wkGenkaHou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim wkGNyu As Decimal

        Dim wkNounyuSuuryou As Decimal
        Try

            With m_SpdInfo
                ' Field 4 is read here as wkHinCd.
                Dim wkHinCd As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                Dim wkGenkNuki As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                wkNounyuSuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                Dim wkHonGenkNyu As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)
                Dim wkTanka As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                Dim wkZei As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                Dim wkHGtanka As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                wkGenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu)

                Dim wkLotFl As FKDef.genmLotFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu)
                ' A Normal lot with StandardCost takes the item's cost price into field 46, and
                ' LastSir, MonthAvg or SoukoMovingAvg take the stock price into field 47. A
                ' Lot-flag record only replaces wkHGtanka. In each case "P" picks the per-unit
                ' value and "K" the weight-based one. For example, Normal, StandardCost and "K"
                ' give HGEN_JUR_TNK_NUKI.
                If wkLotFl = FKDef.genmLotFl.Normal And PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.StandardCost Then
                    Select Case wkZei
                        Case "P"
                            ' Any tax code other than "P" or "K" leaves wkHinGenTnkNuki at 0, and
                            ' that 0 is still written to field 46 and used as the cost price.
                            wkHinGenTnkNuki = PI_HinStruct.HGEN_TNK_NUKI
                        Case "K"
                            wkHinGenTnkNuki = PI_HinStruct.HGEN_JUR_TNK_NUKI
                    End Select
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu, wkHinGenTnkNuki, False)
                    wkHGtanka = wkHinGenTnkNuki
                ElseIf wkLotFl = FKDef.genmLotFl.Normal And (PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.LastSir Or PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.MonthAvg Or PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg) Then
                    Select Case wkZei
                        Case "P"
                            wkZaikoTnkNuki = PI_HinStruct.ZAIKO_TNK_NUKI
                        Case "K"
                            wkZaikoTnkNuki = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                    End Select
                    ' Here too, a tax code that is neither "P" nor "K" writes 0 to field 47 and
                    ' uses 0 as the cost price.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, wkZaikoTnkNuki, False)
                    wkHGtanka = wkZaikoTnkNuki
                ElseIf wkLotFl = FKDef.genmLotFl.Lot Then
                    'ロットの場合
                    Select Case wkZei
                        ' For a Lot record with another tax code, or for any lot flag and
                        ' cost-method pair not listed above, wkHGtanka keeps the field 17 value
                        ' read earlier.
                        Case "P"
                            wkHGtanka = PI_HinStruct.HGEN_TNK_NUKI
                        Case "K"
                            wkHGtanka = PI_HinStruct.HGEN_JUR_TNK_NUKI
                    End Select
                End If
                ' AutoCalc_Genka uses the cost method read from grid field 44, not
                ' PI_HinStruct.GENKA_HOU.
                wkGenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu)

                '原価再計算
                AutoCalc_Genka(wkTanka, wkZei, wkNounyuSuuryou, wkLotFl, wkHonGenkNyu, wkHGtanka, wkGenkaHou, m_Toksk.KNG_HSU_FL, wkGNyu)
                ' Both the chosen unit cost (field 17) and the recalculated cost (field 18) are
                ' written back, so the record matches the item record used.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, wkHGtanka, wkOutsideFl)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, wkGNyu, wkOutsideFl)


                ' As in SpdInput_On_GenTanka, the cost handler runs only when wkOutsideFl is true
                ' and receives the caller's refresh flag.
                If wkOutsideFl Then
                    SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)

                End If
            End With
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wkErrSyoriNm = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                                    sf.GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) + _
                                    sf.GetMethod.Name

        Finally
            If wkErrSyoriNm <> "" Then
                MessageBox.Show(wkErrSyoriNm, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 入力チェック（単価区分）
    ''' </summary>
    Private Sub SpdInput_On_TankaFl(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_GetTanka As Boolean = True)
        Dim wkErrSyoriNm As String = ""
        Try

            Dim wkZeiTuka As String                                     '税抜・外の区分
            Dim wkDenku As String                                       '伝区コード
            Dim wkDenkuIdx As Integer                                   '伝区マスタ配列位置
            Dim wkSuuryou As Decimal                                    '数量
            Dim wkIrisu As Decimal                                      '入数
            Dim wkJur As Decimal                                        '重量
            Dim wkTanka As Decimal                                      '（原）単価
            Dim wkGaikaTanka As Decimal                                 '外貨単価

            Dim wkZei As String = "P"                                   '課税区分
            Dim wkFk08TnkRec As FK08.FK08GetUriTnk_SorceTable

            With m_SpdInfo

                ' Field 32 gives the slip-type code used to find its entry in m_DenkuMit. Field 4
                ' is the code passed first to the price lookups.
                wkDenku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)
                wkDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, wkDenku)
                wkZeiTuka = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                wkIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                wkSuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)
                wkJur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                wkZei = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu)

                ' The current prices act as fallbacks: they are kept when PI_GetTanka is False,
                ' and they seed the lookup outputs otherwise.
                wkTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu)
                wkGaikaTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                '2022.02 見積書改善
                If PI_GetTanka Then
                    '売上単価を再取得する(単価区分が変更された場合に取得する)
                    If m_Target.TUKA_CD = "JPY" Then
                        '円の場合
                        wkFk08TnkRec = FK08.FK08GetUriTnk_SorceTable.None
                        ' The lookup's return value is not checked, so wkTanka holds whatever the
                        ' call leaves in it, starting from the field 19 value.
                        FK08.GetUriTnk(m_FK08UriTnkArg,
                                            txtNounyuCd.Text, wkZeiTuka, wkZei, wkSuuryou, wkIrisu, wkJur, wkTanka, wkFk08TnkRec, FKDef.genmKakerituYouhi.Need)
                        ' The sign comes only from the slip type's TANKA_FUGO. For example, a
                        ' looked-up -150 or 150 becomes 150 when TANKA_FUGO is 1 and -150 when it
                        ' is -1.
                        wkTanka = Math.Abs(wkTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                    Else
                        wkFk08TnkRec = FK08.FK08GetUriTnk_SorceTable.None
                        FK08.GetUriTnk_Gai(m_FK08UriTnkArg,
                                            wkZeiTuka, wkZei, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, wkSuuryou, wkIrisu, wkJur, wkGaikaTanka, wkFk08TnkRec, FKDef.genmKakerituYouhi.Need)
                        ' The foreign price gets the same sign rule, so a slip type with
                        ' TANKA_FUGO -1 always stores a non-positive foreign price.
                        wkGaikaTanka = Math.Abs(wkGaikaTanka) * m_DenkuMit(wkDenkuIdx).TANKA_FUGO
                    End If
                End If

                ' Only the price cell for the active currency is written. The matching price
                ' handler then recalculates the dependent values with True, whatever
                ' PI_RefreshTotal was.
                If m_Target.TUKA_CD = "JPY" Then
                    '円表示の場合
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, wkTanka, False)
                    ' SpdInput_On_Tanka receives the yen price now in field 19.
                    SpdInput_On_Tanka(PI_FirstRow, True)
                Else
                    '外貨表示の場合
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, wkGaikaTanka, False)
                    ' SpdInput_On_GaiTanka receives the foreign price now in field 15.
                    SpdInput_On_GaiTanka(PI_FirstRow, True)
                End If
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            wkErrSyoriNm = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                                    sf.GetMethod.ReflectedType.ToString + Chr(13) + Chr(10) + _
                                    sf.GetMethod.Name
        Finally
            If wkErrSyoriNm <> "" Then
                MessageBox.Show(wkErrSyoriNm, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
