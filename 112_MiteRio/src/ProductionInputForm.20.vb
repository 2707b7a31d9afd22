' Recalculates one detail entry in the spd1_Main grid after a new lot, a component quantity or
' weight, a cost-price basis or a unit price changes. An entry may span several grid rows: each
' cell is found at PI_FirstRow plus a field's Dan offset, in that field's Retu column from
' m_SpdInfo. Changes ripple through a chain. A component value gives a quantity or weight, that
' value and the unit price give the amount in field 17, and RefreshTotal then updates the totals.
' Most steps go on only when the SetCellValue flag says the cell changed, so an unchanged value
' stops the chain early. Every method catches its own exceptions and shows them in a message box,
' so a failure inside a called step does not stop its caller.
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001


	'Spreadの情報


    '指図残離床用

#Region "情報一括更新"
    ''' <summary>
    ''' Copies the lot held in m_MeisaiInput_LotNo into the entry starting at PI_FirstRow: lot
    ''' number, serial, sell-by date, arrival date, cost price, spec and unit name. PO_UpdCell
    ''' carries only the change flag of the serial cell. When ReCalc_TankaFl is set, a changed cost
    ''' price reprices the amount and a changed spec reruns the weight calculation. With the default
    ''' False, nothing is recalculated.
    ''' </summary>
    Private Sub SpdInput_On_LotNo(ByVal PI_FirstRow As Integer, ByVal PI_DenkuCd As String _
                                                              , ByVal PI_GTankaFl As String _
                                                              , ByVal PI_LotNo As String _
                                                              , ByRef PO_UpdCell As Boolean _
                                                              , Optional ByVal ReCalc_TankaFl As Boolean = False)
        '画面上のセルに対して、LOT単位で計算(上書き)を反映
        '※すべてユーザー操作による変更として更新

        Dim errMsg As String = ""
        ' These flags are set by the cost-price and spec writes below and decide which
        ' recalculations run after the With block.
        Dim UpdCellTnk As Boolean = False
        Dim UpdCellKik As Boolean = False

        Dim GenkaTanka As Decimal
        Try

            With m_SpdInfo

                'ロットNo
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, PI_LotNo)

                '連番
                Call SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu _
																						, m_MeisaiInput_LotNo.LOT_RENBAN, PO_UpdCell)

				'販売期限
				Call SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu _
																						, m_MeisaiInput_LotNo.SELL_BY_YMD)

				'入荷年月日
				Call SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu _
																						, m_MeisaiInput_LotNo.LOT_IN_YMD)

                '原単価
                If PI_GTankaFl = "K" Then
                    ' Only the exact value "K" selects LOT_GENTANKA_JYU; any other flag, empty
                    ' included, falls to LOT_GENTANKA.
                    GenkaTanka = m_MeisaiInput_LotNo.LOT_GENTANKA_JYU
                Else
                GenkaTanka = m_MeisaiInput_LotNo.LOT_GENTANKA
                End If
                ' UpdCellTnk ends up True only when this write changed field 16, the unit price
                ' that SpdInput_On_Tanka reads back.
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu _
																						, GenkaTanka, UpdCellTnk)

                '規格
                Call SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu _
                                , m_MeisaiInput_LotNo.KIKAKU, UpdCellKik)

                '単位名
                Call SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu _
                                                    , m_MeisaiInput_LotNo.TANI_NM, True)

            End With

            ' Both checks may fire for one lot change, and each path ends in its own RefreshTotal
            ' call when something changed, so the totals can be refreshed twice.
            If ReCalc_TankaFl = True Then
                If UpdCellTnk = True Then
                    Call SpdInput_On_Tanka(PI_FirstRow)
                End If
            End If


            If ReCalc_TankaFl = True Then
                If UpdCellKik = True Then
                    Call SpdInput_On_KouseiJur(PI_FirstRow)
                End If
            End If
        Catch ex As Exception
            ' GetFrame(0) is the frame of this method itself, so the message names the method
            ' where the error was caught, not where it was thrown deeper down.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the component quantity in field 11 into the entry quantity in field 12 using the
    ''' header quantity in txtSur, then reprices through SpdInput_On_Sur. PI_RefreshTotal is passed
    ''' through, so False suppresses the total refresh there.
    ''' </summary>
    Private Sub SpdInput_On_KouseiSur(ByVal PI_FirstRow As Integer, _
                                        Optional ByVal PI_RefreshTotal As Boolean = True, _
                                        Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        '構成数量変更時 数量計算

        Dim errMsg As String = ""
        Dim UpdCell As Boolean = False

        Dim Kousei_Sur As Decimal

        Dim Sur As Decimal

        Try

            With m_SpdInfo
                Kousei_Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu)

                ' AutoCalc_Sur hands its result back through its third argument, Sur.
                Call AutoCalc_Sur(txtSur.Value.Value, Kousei_Sur, Sur)

                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, Sur, UpdCell)

                ' If the quantity cell already held the computed value, the amount is left as it
                ' is and the totals are not refreshed.
                If UpdCell = True Then Call SpdInput_On_Sur(PI_FirstRow, PI_RefreshTotal)

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the amount in field 17 with AutoCalc_Kin from the quantity in field 12, field 15,
    ''' the unit code in field 10, the unit price in field 16 and the flag in field 30. Unlike
    ''' SpdInput_On_Tanka, it refreshes the totals whenever PI_RefreshTotal is True, even if the
    ''' amount did not change.
    ''' </summary>
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, _
                                Optional ByVal PI_RefreshTotal As Boolean = True)
        '数量変更時 原金額計算
        Dim ErrMsg As String = ""
        Dim UpdCell As Boolean = False

        Dim Sur As Decimal
        Dim Kousei_Sur As Decimal
        Dim Tanka As Decimal
        Dim KngHsuFl As FKDef.genmKngHsuFl
        Dim Kin As Decimal
        ' The "P" default is replaced by the field 10 value before AutoCalc_Kin uses it.
        Dim TanTani_CD As String = "P"

        Try

            With m_SpdInfo
                Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                ' Field 15 is the cell where SpdInput_On_KouseiJur writes its computed weight, so
                ' a weight change reaches the amount through this argument.
                Kousei_Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                KngHsuFl = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu)

                Tanka = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                TanTani_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)

                Call AutoCalc_Kin(Sur, Kousei_Sur, TanTani_CD, Tanka, KngHsuFl, Kin)

                ' No change flag is taken here, so this method cannot tell whether the amount
                ' moved.
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, Kin)

                If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the amount calculation of SpdInput_On_Sur and is reached from SpdInput_On_KouseiJur
    ''' after field 15 changes. It has no option to skip the refresh, so RefreshTotal runs on every
    ''' successful pass.
    ''' </summary>
    Private Sub SpdInput_On_Jur(ByVal PI_FirstRow As Integer)
        '重量変更時 金額計算
        Dim ErrMsg As String = ""
        Dim UpdCell As Boolean = False

        Dim Sur As Decimal
        Dim Kousei_Sur As Decimal
        Dim Tanka As Decimal
        Dim KngHsuFl As FKDef.genmKngHsuFl
        Dim Kin As Decimal
        Dim TanTani_CD As String = "P"

        Try

            With m_SpdInfo
                Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                Kousei_Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                KngHsuFl = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu)

                Tanka = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                TanTani_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)

                Call AutoCalc_Kin(Sur, Kousei_Sur, TanTani_CD, Tanka, KngHsuFl, Kin)

                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, Kin)

                RefreshTotal(PI_FirstRow)
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Derives the weight in field 15 from the component weight in field 14 and the header quantity
    ''' in txtSur through AutoCalc_Jur, then reprices only if field 15 actually changed.
    ''' SpdInput_On_LotNo calls this when a new lot brings a different spec.
    ''' </summary>
    Private Sub SpdInput_On_KouseiJur(ByVal PI_FirstRow As Integer)
        '構成重量変更時 重量計算

        Dim ErrMsg As String = ""
        Dim UpdCell As Boolean = False

        Dim Kousei_Jur As Decimal
        Dim Jur As Decimal

        Try

            With m_SpdInfo
                Kousei_Jur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)

                Call AutoCalc_Jur(txtSur.Value.Value, Kousei_Jur, Jur)

                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, Jur, UpdCell)

                If UpdCell = True Then Call SpdInput_On_Jur(PI_FirstRow)

            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the cost price in field 16 and the amount in field 17 when the cost-basis flag
    ''' changes. The price source depends on the lot flag in field 25, the cost method in field 29
    ''' and the unit code in field 10. Non-lot entries take prices from PI_HinStruct, and lot
    ''' entries take the stored cost of their lot.
    ''' </summary>
    Private Sub SpdInput_On_GTankaFl(ByVal PI_FirstRow As Integer _
                                        , ByVal PI_HinStruct As FK02.gtypHin_Rec _
                                        , Optional PI_RefreshTotal As Boolean = True)
        '原単価基準入数フラグ変更時 原単価・金額計算

        Dim ErrMsg As String = ""
        Dim UpdCell As Boolean = False

        Dim DenkuCd As String
        Dim ITEM1_CD As String
        Dim ITEM2_CD As String
        Dim LotReNbn As Integer
        Dim Tanka As Decimal
        Dim Sur As Decimal

        Dim TanTani_CD As String = "P"

        Dim Zaiko_Tank As Decimal = 0
        Dim ZaikoKin As Decimal
        Dim KngHsuFl As FKDef.genmKngHsuFl

        ' The Lot starting value is overwritten from field 29 before the branch below tests it.
        Dim genzaikoFl As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim lotFl As FKDef.genmLotFl


        Try


            With m_SpdInfo
                DenkuCd = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)
                Call FK07_GetDenkuIdx(m_Denku, DenkuCd)

                ITEM1_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu)
                ITEM2_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu)

                LotReNbn = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu)

                Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                ' Tanka is read from field 15, the same cell the other methods read as Kousei_Sur,
                ' and it goes into the same second argument of AutoCalc_Kin.
                Tanka = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                TanTani_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)
                genzaikoFl = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu)
                KngHsuFl = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu)

                lotFl = GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu)

                ' Example: a non-lot entry with StandardCost and unit code "K" takes
                ' HGEN_JUR_TNK_NUKI, while the same entry with LastSir takes ZAIKO_JUR_TNK_NUKI. A
                ' lot entry needs a nonzero serial in field 8. An entry that matches no branch, or
                ' has a unit code other than "P" or "K" in the first two branches, keeps
                ' Zaiko_Tank at 0.
                If lotFl = FKDef.genmLotFl.Normal And genzaikoFl = FKDef.genmGenkaHou.StandardCost Then
                    Select Case TanTani_CD
                        Case "P"
                            Zaiko_Tank = PI_HinStruct.HGEN_TNK_NUKI
                        Case "K"
                            Zaiko_Tank = PI_HinStruct.HGEN_JUR_TNK_NUKI
                    End Select
                ElseIf lotFl = FKDef.genmLotFl.Normal And (genzaikoFl = FKDef.genmGenkaHou.LastSir Or _
                                                genzaikoFl = FKDef.genmGenkaHou.MonthAvg Or _
                                                genzaikoFl = FKDef.genmGenkaHou.SoukoMovingAvg) Then
                    Select Case TanTani_CD
                        Case "P"
                            Zaiko_Tank = PI_HinStruct.ZAIKO_TNK_NUKI
                        Case "K"
                            Zaiko_Tank = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                    End Select
                ElseIf lotFl = FKDef.genmLotFl.Lot AndAlso LotReNbn <> 0 Then
                    Dim arg As New FK13Lot.gtypFK13LotZaikoArg

                    arg.Initialize()
                    ' Reads the stock lots for the item keyed by fields 5 and 2. If ErrMsg comes
                    ' back filled, the search below still runs on arg.LotLst, and the Finally
                    ' block then shows that text.
                    Call FK13Lot.GetAllLotZaiko(ITEM2_CD, ITEM1_CD, arg.LotLst, ErrMsg)

                    Dim IdxLot As Integer = -1

                    ' The first lot with a matching LOT_RENBAN wins. With no match IdxLot stays
                    ' -1 and the cost price is 0.
                    For i As Integer = 0 To arg.LotLst.Count - 1
                        If arg.LotLst(i).LOT_RENBAN = LotReNbn Then
                            IdxLot = i
                            Exit For
                        End If
                    Next

                    ' Unlike the non-lot branches, any unit code other than "K", empty included,
                    ' gets LOT_GENTANKA here.
                    If IdxLot = -1 Then
                        Zaiko_Tank = 0
                    ElseIf TanTani_CD = "K" Then
                        Zaiko_Tank = arg.LotLst(IdxLot).LOT_GENTANKA_JYU
                    Else
                        Zaiko_Tank = arg.LotLst(IdxLot).LOT_GENTANKA
                    End If
                End If

                Call AutoCalc_Kin(Sur, Tanka, TanTani_CD, Zaiko_Tank, KngHsuFl, ZaikoKin)

                ' The chosen price is written even when it is 0, replacing any price already in
                ' field 16.
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, Zaiko_Tank)
                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, ZaikoKin, UpdCell)

            End With

            ' The totals are refreshed only when the amount changed, so a changed price with an
            ' unchanged amount leaves them alone.
            If UpdCell = True Then
                If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reprices the amount from the current unit price in field 16, using the same inputs as
    ''' SpdInput_On_Sur. It refreshes the totals only when field 17 actually changed and
    ''' PI_RefreshTotal is True. SpdInput_On_LotNo calls it after a lot brings a new cost price.
    ''' </summary>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, _
                                    Optional ByVal PI_RefreshTotal As Boolean = True)
        '単価変更時 金額計算
        Dim ErrMsg As String = ""
        Dim UpdCell As Boolean = False

        Dim Sur As Decimal
        Dim Kousei_Sur As Decimal
        Dim Tanka As Decimal
        Dim KngHsuFl As FKDef.genmKngHsuFl
        Dim Kin As Decimal
        Dim TanTani_CD As String = "P"

        Try

            With m_SpdInfo
                Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                Kousei_Sur = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)

                TanTani_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)

                Tanka = GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                KngHsuFl = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu)

                Call AutoCalc_Kin(Sur, Kousei_Sur, TanTani_CD, Tanka, KngHsuFl, Kin)

                Call SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, Kin, UpdCell)

                If UpdCell = True Then
                    If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                                          & vbCrLf & st.GetMethod.Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

End Class
