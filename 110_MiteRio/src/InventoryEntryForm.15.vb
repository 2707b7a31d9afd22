' Reapplies a grid record's values after its 伝区 code changes, in one part of a partial form class.
' The method reads the record's current quantity, 入数, unit price and 荷卸 amount cells. It gives
' them the sign that the code's m_Denku entry defines, then clears or resets fields according to
' the code. It then recalculates weight and amount, refreshes cell lock states, may append a blank
' record, and finally refreshes totals. Each cell is addressed as PI_FirstRow plus a field's Dan
' offset at that field's Retu column, so one record can span several sheet rows.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "変数宣言"

#End Region


#Region "スプレッド入力制御 伝区"
    ''' <summary>
    ''' スプレッド入力制御 伝区 
    ''' </summary>
    ''' <param name="PI_FirstRow"> 行</param>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block fills it; the Finally block uses it to decide whether
        ' to show an error dialog, so no exception leaves this method.
        Dim wMsg As String = ""
        Dim wDenkuIdx As Integer

        Try
            Dim OldSuryo As Decimal             '更新前数量(入荷/出荷)
            Dim OldTanka As Decimal             '更新前単価
            Dim OldJuryou As Decimal            '重量
            Dim OldIrisu As Decimal = 0         '入数
            Dim OldNioroshiKin As Decimal

            Dim o_Denku As String
            Dim wFld2Value As String
            Dim wWK_IMEI As String = ""
            Dim wKngHsuFl As genmKngHsuFl
            With m_SpdInfo

                '伝区用インデックス取得
                o_Denku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)
                ' The index selects the m_Denku entry whose SUR_FUGO and TANKA_FUGO multipliers
                ' are applied to this row's quantities and price below.
                wDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, o_Denku)

                ' Field 2's value is captured before any clearing, because the 710/711/712 branch
                ' uses it to choose which pair of fields to blank.
                wFld2Value = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu)

                ' The field-10 text feeds AutoCalc_Kin; for codes outside 710 to 713 it is blanked
                ' first, so the calculation then sees an empty value.
                wWK_IMEI = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)

                '前回の更新データ取得

                '数量
                OldSuryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)

                ' 入数 is read and re-signed only when the 入数/ケース setting is Ari; otherwise OldIrisu
                ' stays 0 and field 12 is left unchanged.
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    OldIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                End If

                '単価
                OldTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)

                ' The 荷卸 amount is read so AutoCalc_Jur can derive the weight from it together
                ' with the quantity.
                OldNioroshiKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu)

                'データ制御
                Dim wLotfl As genmLotFl
                Dim wIdouSakiZaikoTekiyou As genmZaikoYouhi


                ' Fields 30 and 32 are read here, but the reset branch overwrites both with
                ' NotNeed and Down.
                wIdouSakiZaikoTekiyou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu), genmZaikoYouhi)
                wKngHsuFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu), genmKngHsuFl)


                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    ' Taking the absolute value before multiplying makes the result depend only on
                    ' the new code, whatever sign the old code left. For example, a cell holding
                    ' -5 becomes 5 under a SUR_FUGO of 1, and 5 becomes -5 under a SUR_FUGO of -1.
                    OldIrisu = Math.Abs(OldIrisu) * m_Denku(wDenkuIdx).SUR_FUGO
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, OldIrisu)

                End If

                '重量
                OldJuryou = Math.Abs(OldJuryou) * m_Denku(wDenkuIdx).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, OldJuryou)

                '数量
                OldSuryo = Math.Abs(OldSuryo) * m_Denku(wDenkuIdx).SUR_FUGO
                ' The quantity follows the same rule as 入数, so an existing entry flips sign rather
                ' than being lost when the user switches between opposite-sign codes.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, OldSuryo)

                '単価
                OldTanka = Math.Abs(OldTanka) * m_Denku(wDenkuIdx).TANKA_FUGO
                ' Unit price uses the separate TANKA_FUGO multiplier, so price and quantity can
                ' carry different signs for the same code.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, OldTanka)

                ' For codes 710, 711 and 712, only one pair of fields is blanked. An empty field 2
                ' clears fields 3 and 4, and a filled field 2 clears fields 7 and 8. Code 713
                ' keeps every field.
                If o_Denku = "711" OrElse o_Denku = "712" OrElse o_Denku = "710" Then
                    If wFld2Value = "" Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "")
                    Else
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                    End If

                ElseIf o_Denku = "713" Then

                Else    '予定伝票
                    ' Any other code resets the whole record. Text fields are blanked, and numeric
                    ' fields are set to 0 because Nothing assigned to a Decimal or Integer is its
                    ' zero value. The lot flag becomes Normal, field 30 becomes NotNeed, and the
                    ' rounding flag becomes Down.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu, "")
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, "")
                    wWK_IMEI = ""
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, wWK_IMEI)

                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, 0)
                        OldIrisu = Nothing
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, OldIrisu)
                    End If
                    OldJuryou = Nothing
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, OldJuryou)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, "")

                    OldSuryo = Nothing
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, OldSuryo)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, "")
                    OldTanka = Nothing
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, OldTanka)

                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, 0)

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, Nothing)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, "")

                    wLotfl = genmLotFl.Normal
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, wLotfl)

                    OldNioroshiKin = Nothing
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, OldNioroshiKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, 0)

                    wIdouSakiZaikoTekiyou = genmZaikoYouhi.NotNeed
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, wIdouSakiZaikoTekiyou)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu, Nothing)

                    wKngHsuFl = genmKngHsuFl.Down
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, wKngHsuFl)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 0)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, 0)

                End If
            End With

            '数量×単価で金額を自動算出
            With m_SpdInfo
                ' OldJuryou is written to field 15 after this call, so whatever weight
                ' AutoCalc_Jur leaves in the variable replaces the cell. In the reset branch, all
                ' three inputs are 0.
                AutoCalc_Jur(OldNioroshiKin, OldSuryo, OldJuryou)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, OldJuryou)

                Dim wKin As Decimal

                ' The amount is derived from quantity, weight, price and the field-32 rounding
                ' flag, using the local values rather than re-reading the cells.
                AutoCalc_Kin(wWK_IMEI, OldSuryo, OldJuryou, OldTanka, wKngHsuFl, wKin)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, wKin)
            End With

            '列制御
            SpdSetCellState_OneLine(PI_FirstRow)


            '追加行の追加
            If m_GamenKyoka.RowAdd Then
                ' This is true only for the last record. For example, with DanSuu 2 and RowCount
                ' 10, the record starting at row 8 qualifies.
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    ' A new blank record is appended only when the last record is set to code 790,
                    ' so the user always has an empty record to type into after it.
                    If o_Denku = "790" Then
                        ' Field 0 of the current record is unlocked only when the screen allows
                        ' deleting rows as well as adding them.
                        If m_GamenKyoka.RowDel Then
                            '入庫 移動追加行の追加
                            With m_SpdInfo.Fld(0)
                                Me.spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With
                        End If
                        ' Appending at RowCount places the new record after every existing one;
                        ' renumbering then refreshes the record numbers.
                        SpdAddNewRow(spd1_Main.RowCount)
                        SpdReNumber()
                    End If
                End If
            End If

            ' Passing False skips the total refresh, leaving it to the caller.
            If PI_RefreshTotal Then RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the dialog names this class
            ' and method beneath the exception text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' The dialog appears only when the Catch block built a message, and the exception is
            ' not rethrown.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

End Class
