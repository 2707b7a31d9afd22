' Recalculates the dependent cells of one entry in the spd1_Main grid after one of its input cells
' changes, with one handler per triggering cell. Each handler reads the entry's cells through
' m_SpdInfo.Fld(n), adding Dan to the entry's first row and using Retu as the column. It runs the
' AutoCalc_ helpers, writes the results back with SpdComm, and then calls the next SpdInput_On_
' handler so that later derived cells see the new values. m_Target.TUKA_CD picks the yen or
' foreign-currency amount path. Exceptions are shown in a warning box instead of propagating to
' the caller.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '登録対象

    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' The handler for the entry starting at PI_FirstRow recomputes Fld(23) with AutoCalc_Genka
        ' and then the amount cell for the target currency, chaining to SpdInput_On_Genka and then
        ' to SpdInput_On_Kin or SpdInput_On_GaiKin. WL_ERR_MSG stays empty unless the Catch fills
        ' it, and the Finally shows a message only in that case.
        Dim WL_ERR_MSG As String = ""

        Dim WL_JURYO_SU1 As Decimal
        Dim WL_JURYO_SU2 As Decimal
        Dim WL_JURYO_TANKA As Decimal
        Dim WL_SHIIRE_TANKA As Decimal
        Dim WL_LOT_SU As Decimal

        ' These defaults are placeholders; both are overwritten from Fld(13) and Fld(12) before
        ' they are used.
        Dim WL_SYOSU_4_TANI As String = "P"
        Dim WL_SYOSU_4_TANKA As String = "P"

        Dim WL_LOT_FL As FKDef.genmLotFl
        Dim WL_GENKA_UP_HOU As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot

        Dim WL_GAI_SHIIRE_TANKA As Decimal
        Dim WL_GAI_SHIIRE_KIN As Decimal

        Try

            With m_SpdInfo

                Dim WL_SYOSU_8_KETA As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)
                Dim WL_TUKA_CD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)

                WL_JURYO_SU2 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)

                WL_LOT_FL = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu)

                WL_SYOSU_4_TANKA = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                WL_SYOSU_4_TANI = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)

                ' The lot quantity is read only when the global setting equals Ari; otherwise
                ' WL_LOT_SU keeps the Decimal default of 0 when it is passed to the AutoCalc
                ' helpers.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    WL_LOT_SU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                End If
                WL_JURYO_SU1 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)

                WL_JURYO_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)

                WL_SHIIRE_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)

                WL_GAI_SHIIRE_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)

                WL_GENKA_UP_HOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu)

                Dim WL_GENKA As Decimal
                ' AutoCalc_Genka returns its result through the last argument, WL_GENKA. The cell
                ' is written before SpdInput_On_Genka runs because that handler receives only the
                ' row index and must take the new value from the grid.
                AutoCalc_Genka(WL_JURYO_SU2, WL_SYOSU_4_TANKA, WL_LOT_SU, WL_LOT_FL, WL_JURYO_SU1, WL_JURYO_TANKA, WL_GENKA_UP_HOU, m_Toksk.KNG_HSU_FL, WL_GENKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, WL_GENKA, False)

                ' The chained handler is passed False for PI_RefreshTotal, so totals are refreshed
                ' at most once, at the end of this method.
                Call SpdInput_On_Genka(PI_FirstRow, False)

                Dim WL_SHIIRE_KIN As Decimal
                ' For JPY the amount goes to Fld(25), computed from the price in Fld(24). For any
                ' other currency the foreign amount goes to Fld(21), computed from Fld(20) and
                ' m_Target.GAI_KIN_KETA.
                If m_Target.TUKA_CD = "JPY" Then
                    AutoCalc_Kin(WL_JURYO_SU2, WL_SYOSU_4_TANI, WL_LOT_SU, WL_JURYO_SU1, WL_SHIIRE_TANKA, m_Toksk.KNG_HSU_FL, WL_SHIIRE_KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, WL_SHIIRE_KIN, False)
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    AutoCalc_GaiKin(WL_JURYO_SU2, WL_SYOSU_4_TANI, WL_LOT_SU, WL_JURYO_SU1, WL_GAI_SHIIRE_TANKA, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, WL_GAI_SHIIRE_KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, WL_GAI_SHIIRE_KIN, False)
                    Call SpdInput_On_GaiKin(PI_FirstRow, False)

                End If

            End With

            ' This is the only refresh for the whole chain; a caller that recalculates several
            ' entries can pass False and refresh once itself.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' A new StackTrace taken inside the Catch has this method as frame 0, so the message
            ' names the declaring type and this handler rather than the deeper method that threw.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WL_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            ' Exit Sub inside Catch still runs the Finally block, which is where the message is
            ' displayed.
            Exit Sub

        Finally
            If WL_ERR_MSG <> "" Then
                MessageBox.Show(WL_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' The handler recomputes the entry after Fld(16) changes. In order, it updates the status
        ' cell Fld(46), may replace the unit prices from a price lookup, recomputes Fld(17) with
        ' AutoCalc_Jur, then Fld(23), then the currency amount, chaining to the same handlers as
        ' SpdInput_On_Jur.
        Dim WL_ERR_MSG As String = ""

        Dim WL_SYOSU_4_TANKA As String = "P"
        Dim WL_SYOSU_4_TANI As String = "P"

        Dim WL_LOT_SU As Decimal = 0

        Dim WL_LOT_FL As FKDef.genmLotFl
        Dim WL_GENKA_UP_HOU As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot

        Try

            With m_SpdInfo

                ' A nonzero Fld(37) value enables the status update below; a zero value leaves
                ' Fld(46) untouched.
                Dim WL_SIIRE_KIN_FL As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu)

                Dim WL_SYOSU_8_KETA As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)

                Dim WL_HINBAN As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)

                Dim WL_JURYO_SU1 As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                ' Unlike in the other two handlers, the lot quantity here is read whatever the
                ' global setting.
                WL_LOT_SU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                Dim WL_JURYO_SU3 As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)

                Dim WL_SIIRE_KIN As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu)

                Dim WL_JURYO_TANKA As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)

                Dim WL_SHIIRE_TANKA As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)

                Dim WL_GAI_SHIIRE_TANKA As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)

                WL_SYOSU_4_TANI = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                WL_SYOSU_4_TANKA = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)

                WL_LOT_FL = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu)

                WL_GENKA_UP_HOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu)


                Dim WL_ZAIKO_FL As FKDef.genmSyukkaFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu)

                Dim WL_SIIRE_ZAI_SU As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu)
                Dim WL_ISEKI_SU As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu)


                ' The status becomes All when Fld(16) plus Fld(48) reaches Fld(51), or when
                ' Fld(51) is 0, and Itibu otherwise. For example, 5 + 3 against 10 gives Itibu,
                ' while against 8 or 0 it gives All. The cell is written only when the status
                ' actually changes.
                If WL_SIIRE_KIN_FL <> 0 Then
                    Dim WL_ZAIKO_FL_AFTER As FKDef.genmSyukkaFl

                    '出荷状況更新
                    If WL_JURYO_SU3 + WL_SIIRE_ZAI_SU >= WL_ISEKI_SU OrElse WL_ISEKI_SU = 0 Then
                        WL_ZAIKO_FL_AFTER = FKDef.genmSyukkaFl.All
                    Else
                        WL_ZAIKO_FL_AFTER = FKDef.genmSyukkaFl.Itibu
                    End If

                    If WL_ZAIKO_FL_AFTER <> WL_ZAIKO_FL Then
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu, WL_ZAIKO_FL_AFTER, False)
                    End If

                End If

                '*******************
                '*** 売上単価再計算
                '*******************
                If FK01.gunyTOKHIN_TANKA_KBN >= 2 Then
                    ' The price lookup runs only when the global setting is 2 or more, Fld(39)
                    ' holds one of these six codes, and Fld(4) is not empty; other rows keep their
                    ' current prices.
                    Select Case WL_SYOSU_8_KETA
                        Case "510", "520", "530", "511", "521", "531"

                            If WL_HINBAN <> "" Then

                                Dim WL_UriTnk As Decimal = 0
                                Dim WL_SourceTable As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None

                                If m_Target.TUKA_CD = "JPY" Then

                                    ' In yen, the looked-up price replaces Fld(24) only when the
                                    ' call returns 0, reports SurTnk as its source, and yields a
                                    ' value different from the current one.
                                    If FK08.GetUriTnk(m_FK08UriTnkArg, txtNounyuCd.Text, WL_HINBAN, WL_SYOSU_4_TANKA, WL_JURYO_SU3, 0, WL_JURYO_SU1, WL_UriTnk, WL_SourceTable, FKDef.genmKakerituYouhi.Need) = 0 AndAlso WL_SourceTable = FK08.FK08GetUriTnk_SorceTable.SurTnk Then
                                        '主通貨価格策定マスタから取得&変更有り → 登録
                                        '**2017.01.19 コード最適化
                                        If WL_UriTnk <> WL_SHIIRE_TANKA Then

                                            WL_SHIIRE_TANKA = WL_UriTnk
                                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, WL_SHIIRE_TANKA, False)

                                        End If
                                        '**END※
                                    End If

                                Else
                                    '2016.09.22 本関数内にて売上単価の再設定処理を行う（売買単価（外貨）はこの時点にて設定済みのため）

                                    Call FK08.GetUriTnk_Gai(m_FK08UriTnkArg, WL_HINBAN, WL_SYOSU_4_TANKA, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA,
                                                            WL_JURYO_SU3, 0, WL_JURYO_SU1, WL_UriTnk, WL_SourceTable, FKDef.genmKakerituYouhi.Need)

                                    ' In a foreign currency, a different WL_UriTnk replaces
                                    ' Fld(20). The yen price in Fld(24) is then derived from it,
                                    ' so the two prices stay consistent.
                                    If WL_UriTnk <> WL_GAI_SHIIRE_TANKA Then
                                        WL_GAI_SHIIRE_TANKA = WL_UriTnk
                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, WL_GAI_SHIIRE_TANKA, False)

                                        '円建ての場合は「売上金額」も再計算（売買単価≠売上単価となるため）
                                        If txtRate.Value.GetValueOrDefault() = 0 Then
                                            ' GetValueOrDefault turns an empty rate into 0, and a
                                            ' zero rate sets the yen price to 0 rather than
                                            ' multiplying.
                                            WL_SHIIRE_TANKA = 0
                                        Else
                                            ' For example, a foreign price of 2.5 at rate 150
                                            ' gives 375. That result is then rounded by
                                            ' COM07_RoundDecimal to FK01.gKetaTANKA_SYOSU_DISP
                                            ' places using m_Toksk.KNG_HSU_FL.
                                            WL_SHIIRE_TANKA = Com07.COM07_RoundDecimal(WL_GAI_SHIIRE_TANKA * txtRate.Value.Value, FK01.gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL, False)
                                        End If

                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, WL_SHIIRE_TANKA, False)

                                    End If
                                End If

                            End If
                    End Select
                End If


                Dim WL_GENKA As Decimal
                ' AutoCalc_Jur leaves its result in WL_JURYO_SU1, working from the Fld(56) and
                ' Fld(16) values. It must run before AutoCalc_Genka and the amount calculation,
                ' because both take the recomputed WL_JURYO_SU1. The amount calculation also uses
                ' whichever prices the lookup above left in the locals.
                Call AutoCalc_Jur(WL_SIIRE_KIN, WL_JURYO_SU3, WL_JURYO_SU1)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, WL_JURYO_SU1, False)

                AutoCalc_Genka(WL_JURYO_SU1, WL_SYOSU_4_TANI, WL_LOT_SU, WL_LOT_FL, WL_JURYO_SU3, WL_JURYO_TANKA, WL_GENKA_UP_HOU, m_Toksk.KNG_HSU_FL, WL_GENKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, WL_GENKA, False)

                ' The chained handler again gets False so that totals are not refreshed mid-chain.
                Call SpdInput_On_Genka(PI_FirstRow, False)

                Dim WL_SHIIRE_KIN2 As Decimal
                Dim WL_GAI_SHIIRE_KIN As Decimal
                ' As in SpdInput_On_Jur, JPY writes the amount to Fld(25) and any other currency
                ' writes the foreign amount to Fld(21).
                If m_Target.TUKA_CD = "JPY" Then
                    Call AutoCalc_Kin(WL_JURYO_SU1, WL_SYOSU_4_TANKA, WL_LOT_SU, WL_JURYO_SU3, WL_SHIIRE_TANKA, m_Toksk.KNG_HSU_FL, WL_SHIIRE_KIN2)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, WL_SHIIRE_KIN2, False)
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    Call AutoCalc_GaiKin(WL_JURYO_SU1, WL_SYOSU_4_TANKA, WL_LOT_SU, WL_JURYO_SU3, WL_GAI_SHIIRE_TANKA, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, WL_GAI_SHIIRE_KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, WL_GAI_SHIIRE_KIN, False)
                    Call SpdInput_On_GaiKin(PI_FirstRow, False)

                End If

            End With

            ' Totals are refreshed once here, after every derived cell of the entry has been
            ' written.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The message combines the exception text, the declaring type and the method name; the
            ' Finally block shows it.
            WL_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Sub

        Finally
            If WL_ERR_MSG <> "" Then
                MessageBox.Show(WL_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' The handler recomputes Fld(23) from Fld(17), Fld(16), Fld(22) and the lot settings. It
        ' chains to SpdInput_On_Genka only when the written value changed, then clears the Boolean
        ' cell Fld(28). It never calls RefreshTotal itself, so totals are refreshed only through
        ' the chained handler, which receives PI_RefreshTotal unchanged.
        Dim WL_ERR_MSG As String = ""

        Dim WL_CHG_FL As Boolean = False

        Dim WL_JURYO_SU1 As Decimal
        Dim WL_JURYO_TANKA As Decimal
        Dim WL_SHIIRE_TANKA As Decimal
        Dim WL_LOT_SU As Decimal = 0

        Dim WL_SYOSU_4_TANKA As String = "P"
        Dim WL_LOT_FL As FKDef.genmLotFl
        Dim WL_GENKA_UP_HOU As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot

        Try

            With m_SpdInfo

                WL_JURYO_SU1 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)

                ' Without the Ari setting WL_LOT_SU stays at its initial 0.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    WL_LOT_SU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                End If

                WL_SYOSU_4_TANKA = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                WL_LOT_FL = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu)
                WL_JURYO_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)

                WL_SHIIRE_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)

                WL_GENKA_UP_HOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu)

                Dim WL_JURYO_SU2 As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu)

                Dim WL_GENKA As Decimal
                ' In this call the Fld(16) and Fld(22) values take the argument positions that
                ' SpdInput_On_Jur fills with its own locals, so the same helper computes Fld(23)
                ' from this handler's inputs.
                AutoCalc_Genka(WL_JURYO_SU1, WL_SYOSU_4_TANKA, WL_LOT_SU, WL_LOT_FL, WL_JURYO_TANKA, WL_SHIIRE_TANKA, WL_GENKA_UP_HOU, m_Toksk.KNG_HSU_FL, WL_GENKA)

                ' WL_CHG_FL starts as False and is tested right after this call. It can only
                ' become True if SetCellValue_Decimal sets it through its last argument, which
                ' makes the chained handler depend on that report.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, WL_GENKA, WL_CHG_FL)
                If WL_CHG_FL Then

                    ' PI_RefreshTotal is passed on, so any total refresh for this trigger happens
                    ' inside SpdInput_On_Genka.
                    Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)

                End If

                ' Fld(28) is cleared on every pass that reaches this line, whether or not Fld(23)
                ' changed.
                SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, False, False)

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' As in the other handlers, the Finally block displays the message, and Exit Sub does
            ' not skip it.
            WL_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Exit Sub

        Finally
            If WL_ERR_MSG <> "" Then
                MessageBox.Show(WL_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub


End Class
