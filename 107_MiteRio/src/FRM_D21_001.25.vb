Option Strict Off
Option Explicit On

Imports MiteRio.CLS_M42_Sirsk
Imports MiteRio.FK02
Imports MiteRio.FK07
Imports MiteRio.FK08
Imports FarPoint.Win.Spread

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '=========================================
    '   画面構成
    '=========================================
    '明細部

    Private Sub SpdInput_On_MeiNoukiYmd(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)
        ' Recomputes the tax rate in field 32 of the line starting at PI_FirstRow. Amounts and
        ' totals are recalculated only when that rate actually changes.
        Dim wk_String1 As String
        Dim wk_String2 As String
        Dim wk_Changed As Boolean

        Dim WW_ErrMSG As String = ""
        Dim seigyo As String
        Dim WW_Zeiritu As Integer
        wk_Changed = False
        Try
            With m_SpdInfo
                ' Field 6 holds the line's delivery date and field 31 its tax code.
                wk_String1 = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu)
                wk_String2 = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu)
                ' An empty delivery date falls back to the form's tax reference date, so a rate is
                ' still found for lines without a date.
                If wk_String1 <> "" Then
                    seigyo = wk_String1
                Else
                    seigyo = m_KjnDate.TaxKjnYmd
                End If
                WW_Zeiritu = MDL_FK14.FK14_GetZeirit(m_KazeiAll, wk_String2, seigyo)
                ' wk_Changed is passed to the setter, and the checks below use it to decide
                ' whether the written rate differs from the old value.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, WW_Zeiritu, wk_Changed)
            End With
            ' Amounts are recomputed only on a real rate change. Writing the same rate again costs
            ' nothing downstream.
            If wk_Changed = True Then
                SpdInput_On_Kin(PI_FirstRow,
                                 False)
            End If

            If wk_Changed = True Then
                ' Callers that update several fields pass False here and refresh totals themselves
                ' afterwards, as SpdInput_On_HinCd_Input does.
                If PI_RefreshTotal Then
                    RefreshTotal(PI_FirstRow)
                End If
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is the current method, so the message names this
            ' handler and its type.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Errors are only reported here, never rethrown, so the caller continues after the
            ' message box closes.
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>［品名コード入力］処理/品コードの詳細情報がある時
    ''' </summary>
    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec, Optional PI_RefreshTotal As Boolean = True)

        Dim WW_Settei As String
        Dim WW_DenpyouKbn As String
        Dim WW_Sirsk As String
        Dim WW_IdxDenku, WW_Zeiritu As Integer
        Dim WW_IdxHinsyu As Integer
        Dim WW_KazeiIdx As Integer

        Dim WW_Set1 As Decimal
        Dim WW_Set2 As Decimal
        Dim WW_Set3 As Decimal
        Dim WW_Suu As Decimal
        Dim WW_DispKeiMode As Integer
        Dim WW_TanKa, WW_GaiTanKa As Decimal

        Dim WW_ErrMSG As String = ""
        Try

            ' The item's price flag is written to field 9 and later passed to the unit-price
            ' lookup.
            WW_Settei = PI_HinStruct.G_TANKA_FL
            With m_SpdInfo
                'デフォルト電区と単価、数量設定
                WW_DenpyouKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu)
                ' The index of the line's slip type (field 29) in m_DenkuHtu supplies the quantity
                ' sign SUR_FUGO and the price sign TANKA_FUGO used throughout this method.
                WW_IdxDenku = FK07.FK07_GetDenkuIdx(m_DenkuHtu, WW_DenpyouKbn)
                ' Pack fields 10 and 11 are read only when the pack/case feature is enabled;
                ' otherwise WW_Set1 and WW_Set2 stay 0.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    WW_Set1 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                    WW_Set2 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)
                End If
                WW_Set3 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)
                WW_Suu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                ' Field 28 is read before anything is written, because its original value decides
                ' below whether the previous line's values are carried over.
                WW_DispKeiMode = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu)

                'ヘッダ部仕入先に連動した税率・税区分を設定
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                    WW_Sirsk = "Q9"
                    WW_Zeiritu = 0
                Else
                    WW_Sirsk = Trim(PI_HinStruct.KAZEI_SIRCD)
                    WW_Zeiritu = MDL_FK14.FK14_GetZeirit(m_KazeiAll, WW_Sirsk, m_KjnDate.TaxKjnYmd)
                End If

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, PI_HinStruct.HIN_NM)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, PI_HinStruct.HIN_NM2)
                ' Warehouse fields are cleared first. Only the slip-type branches at the end
                ' refill them, for stock-managed items.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, "")
                End If
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, WW_Settei)
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    WW_Set1 = PI_HinStruct.HIRI_SUR
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, WW_Set1)
                    ' An existing pack count is kept; only 0 is replaced by 1 signed by the slip
                    ' type, giving -1 when SUR_FUGO is -1.
                    If WW_Set2 = 0 Then
                        WW_Set2 = 1
                        WW_Set2 = System.Math.Abs(WW_Set2) * m_DenkuHtu(WW_IdxDenku).SUR_FUGO '数量符号 1:入力 -1:入力と逆
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, WW_Set2)
                    End If
                End If

                ' Abs followed by the sign makes the slip type decide the sign whatever was typed.
                ' For example, 5 with SUR_FUGO -1 becomes -5, and -5 with SUR_FUGO 1 becomes 5.
                WW_Set3 = System.Math.Abs(WW_Set3) * m_DenkuHtu(WW_IdxDenku).SUR_FUGO '数量符号 1:入力 -1:入力と逆
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, WW_Set3)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, Trim(PI_HinStruct.JUR_TANI_NM))

                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' In pack mode the quantity is handed to AutoCalc_Sur together with the pack
                    ' values, and the sign rule of the other branch is not applied here.
                    AutoCalc_Sur(WW_Set1, WW_Set2, WW_Suu)
                Else
                    WW_Suu = System.Math.Abs(WW_Suu) * m_DenkuHtu(WW_IdxDenku).SUR_FUGO '数量符号 1:入力 -1:入力と逆
                End If

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, WW_Suu)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, Trim(PI_HinStruct.TANI_NM))

                ' All price fields (16 to 19) are reset to zero. Only slip types 010/020/030 set a
                ' price again below, so other types leave these fields at zero.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0)

                Dim WW_TNK As Decimal
                WW_TNK = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, WW_TNK)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)
            End With

            With m_SpdInfo
                Dim WW_InKaHanki_Cd As Integer
                Dim WW_JIgyou_Cd As String
                Dim WW_KeiMode_Mae As Integer
                Dim WW_Tati_Kinsyu As Integer
                ' WW_Row is the first spread row of the previous line. For example, with DanSuu 2
                ' and PI_FirstRow 4, WW_Row is 2.
                Dim WW_Row As Integer = PI_FirstRow - m_SpdInfo.DanSuu

                '前行の値を引き継ぐ
                If WW_DispKeiMode = 0 AndAlso PI_FirstRow > 0 Then
                    ' The values of fields 27, 22, 28 and 23 are inherited only when this line's
                    ' field 28 was 0 and the line is not the first one.
                    WW_InKaHanki_Cd = SpdComm.GetCellValue_Integer(spd1_Main, WW_Row + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu)
                    WW_JIgyou_Cd = SpdComm.GetCellValue_String(spd1_Main, WW_Row + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
                    WW_KeiMode_Mae = SpdComm.GetCellValue_Integer(spd1_Main, WW_Row + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu)
                    WW_Tati_Kinsyu = SpdComm.GetCellValue_Integer(spd1_Main, WW_Row + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu)

                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu,
                                                 WW_InKaHanki_Cd)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu,
                                                 WW_JIgyou_Cd)

                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu,
                                                 WW_KeiMode_Mae)

                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu,
                                                 WW_Tati_Kinsyu)
                End If
                ' The tax code is written after the carried-over values. The tax name in field 25
                ' comes from m_KazeiSir, looked up by the trimmed code.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu, WW_Sirsk)
                WW_KazeiIdx = FK07.FK07_GetKazeiIdx(m_KazeiSir, WW_Sirsk.Trim)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, m_KazeiSir(WW_KazeiIdx).KAZEI_RM)
                ' For slip types 010/020/030 with tax processing on, this rate is replaced below
                ' by the rate for the line's delivery date.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, WW_Zeiritu)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 0)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, 0)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, Trim(PI_HinStruct.HIN_SYU_CD_SIR))
                ' The item category's classification (field 36) is looked up from m_Hinsyu using
                ' the same trimmed category code written to field 35.
                WW_IdxHinsyu = FK07_GetHinsyuIdx(m_Hinsyu, Trim(PI_HinStruct.HIN_SYU_CD_SIR))
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, m_Hinsyu(WW_IdxHinsyu).HIN_SYU_BNR)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, Trim(PI_HinStruct.JIGYOU_CD))
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, PI_HinStruct.SYOKEIHI_FL)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, PI_HinStruct.TANI_JUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, PI_HinStruct.HIRI_SUR)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, PI_HinStruct.ZAIKO_YOUHI)
            End With

            Dim wkUnitprice As Decimal      'Y1.00 ADD(A00056)
            ' Slip types 010/020/030 get a warehouse, the header delivery date and a unit price.
            ' Types 012/022/032 get only a warehouse. Types 013/023/033 and 014 are left unchanged
            ' here.
            Select Case WW_DenpyouKbn
                Case "010", "020", "030"   '制作,移送,直送
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        If PI_HinStruct.ZAIKO_YOUHI = 1 Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, Trim(PI_HinStruct.SOUKO_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, Trim(PI_HinStruct.M50_SOUKO_RM))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, Trim(PI_HinStruct.M50_JIGYOU_CD))
                        End If
                    End If

                    ' The delivery date is copied from the header, and the tax rate set above is
                    ' recomputed for it.
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, Trim(Me.txtNoukiYmd.Text))
                    ' Skipped when tax processing is off, so the fixed code and zero rate set
                    ' above are kept.
                    If m_Target.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi Then
                        SpdInput_On_MeiNoukiYmd(PI_FirstRow, False)
                    End If
                    ' For JPY the looked-up price goes straight into the local price field 18. For
                    ' other currencies the foreign price goes into field 16 and is converted into
                    ' field 18.
                    If m_Target.TUKA_CD = "JPY" Then
                        'ローカル通貨
                        wkUnitprice = 0
                        FK08.GetSirTnk(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, WW_Settei, wkUnitprice, PI_HinStruct.KAKERITU_YOUHI)
                        ' As with quantities, the slip type's price sign overrides the sign of the
                        ' looked-up price.
                        wkUnitprice = System.Math.Abs(wkUnitprice) * m_DenkuHtu(WW_IdxDenku).TANKA_FUGO '単価符号 1:単価 -1:単価と逆
                        WW_TanKa = wkUnitprice
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, WW_TanKa)
                    Else
                        '外貨
                        wkUnitprice = 0
                        Call FK08.GetSirTnk_Gai(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, WW_Settei, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA,
                                                wkUnitprice, PI_HinStruct.KAKERITU_YOUHI)
                        wkUnitprice = System.Math.Abs(wkUnitprice) * m_DenkuHtu(WW_IdxDenku).TANKA_FUGO '単価符号 1:単価 -1:単価と逆
                        WW_GaiTanKa = wkUnitprice
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, WW_GaiTanKa)

                        ' A missing or zero exchange rate gives a local price of 0 and no
                        ' division. Otherwise the foreign price is multiplied by the rate; for
                        ' example, 2.5 × 150 gives 375, which is then rounded to
                        ' FK01.gKetaTANKA_SYOSU_DISP decimals using the supplier's rounding flag
                        ' KNG_HSU_FL.
                        If txtRate.Value Is Nothing OrElse txtRate.Value = 0 Then
                            WW_TanKa = 0

                        Else
                            WW_TanKa = CDec(Com07.COM07_RoundDecimal(WW_GaiTanKa * txtRate.Value, FK01.gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False))
                        End If
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, WW_TanKa)

                    End If
                Case "012", "022", "032"   '制作,移送,直送
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        If PI_HinStruct.ZAIKO_YOUHI = 1 Then
                            Call FK02.FK02_Search_Souko("", False, FK02.FK02Siyokbn.SiyoOn, m_Tanto.JIGYOU_CD, -1)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, Trim(PI_HinStruct.SOUKO_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, Trim(PI_HinStruct.M50_SOUKO_RM))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, Trim(PI_HinStruct.M50_JIGYOU_CD))
                        End If
                    End If
                Case "013", "023", "033"
                    '在庫管理するもの　入力禁止
                Case "014" '拠点間
                    '在庫管理するもの　入力禁止
            End Select

            ' Quantity-dependent values are recalculated only after every field is filled. The
            ' argument False keeps the total refresh for the end of this method.
            SpdInput_On_Sur(PI_FirstRow, False)
            SpdSetCellState_OneLine(PI_FirstRow)

            If m_GamenKyoka.RowAdd Then
                ' Runs only when the edited line is the last one, that is when its first row
                ' equals RowCount - DanSuu; for example, with RowCount 10 and DanSuu 2, the line
                ' starting at row 8. If rows may also be deleted, field 0 of that line is
                ' unlocked, and then a blank line is appended and the lines are renumbered.
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    If m_GamenKyoka.RowDel Then
                        With m_SpdInfo.Fld(0)
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                    End If
                    SpdAddNewRow(spd1_Main.RowCount, "")
                    SpdReNumber()
                End If
            End If
            ' Totals are refreshed once here, after all the nested calls above ran with their own
            ' refresh turned off.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally

            ' Any error from the steps above is shown here and not rethrown, so the fields already
            ' written before the failure stay in the grid.
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#Region "   デザイナーで更新される場合があります   "
#End Region
End Class
