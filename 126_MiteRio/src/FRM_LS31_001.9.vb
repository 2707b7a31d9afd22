' Builds summary rows and cell borders in the spread sheet spdMain. AddRowKei writes a two-row
' subtotal block, either a per-document total from m_denKei or a grand total from m_sirKei.
' AddRowKurikosi writes a two-row carry-forward block holding the opening balances from m_sirKei.
' SpdWriteKeisen draws an outline and inner lines around a cell range. Both row methods call
' AddSpdRow first and then address the last two rows of the sheet. Flags in m_Joken decide which
' amount and balance columns get filled.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports VB = Microsoft.VisualBasic

Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Writes the subtotal pair at the bottom of the active sheet. PI_AllKei True takes m_sirKei
    ''' and the grand-total colours, while False takes m_denKei and blue text. Returns 0 on success
    ''' and -255 otherwise, with the error text in PO_ErrMsg.
    ''' </summary>
    Private Function AddRowKei(ByVal PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intCntRow As Integer
        Dim stKei As KeiStruct
        ' The result starts at -255, so both an early Exit Try and the Catch report failure; only
        ' the last step of the Try sets 0.
        AddRowKei = -255

        Try
            PO_ErrMsg = ""
            Dim GSheet As FarPoint.Win.Spread.SheetView
            GSheet = Me.spdMain.ActiveSheet

            ' A failed AddSpdRow skips every write and leaves -255, and PO_ErrMsg keeps whatever
            ' AddSpdRow put there.
            If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

            ' From here the block is the last two rows: intCntRow is the upper row and intCntRow +
            ' 1 the lower. For example, with 10 rows after AddSpdRow, rows 8 and 9 are written.
            intCntRow = GSheet.RowCount - 2

            If PI_AllKei = True Then
                GSheet.Cells(intCntRow, 0, GSheet.RowCount - 1, GSheet.ColumnCount - 1).BackColor = gcolorGokeiBack
                GSheet.Cells(intCntRow, 0, GSheet.RowCount - 1, GSheet.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End If


            If PI_AllKei = True Then stKei = m_sirKei Else stKei = m_denKei
            ' Only per-document blocks turn blue across both rows and all columns; grand totals
            ' keep the colours set above.
            If PI_AllKei = False Then GSheet.Cells(intCntRow, 0, GSheet.RowCount - 1, GSheet.ColumnCount - 1).ForeColor = Color.Blue

            ' The upper row's C_DSN_COLS_KESIARI cell gets DataType, and the lower row's gets
            ' DataNo at the end, so both rows of the pair carry a value there.
            GSheet.Cells(intCntRow, C_DSN_COLS_KESIARI).Value = stKei.DataType

            ' Tax, amount and date columns are filled only for grand totals or for blocks whose
            ' DataType is "1".
            If PI_AllKei = True Or stKei.DataType = "1" Then

                ' Column 8 of the upper row shows tax. Grand totals combine SirZei minus MaeZei
                ' plus GenZei. Nasi writes nothing, and DenUti wraps the figure in parentheses.
                ' Example: SirZei 1,000, MaeZei 200 and GenZei 50 give "(850)" under DenUti and
                ' "850" otherwise.
                If PI_AllKei = True Then
                    If Not stKei.TaxProcFl = FKDef.genmTaxProcFl.Nasi Then
                        If stKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                            GSheet.Cells(intCntRow, 8).Value = "(" & Format((stKei.SirZei + stKei.MaeZei * -1 + stKei.GenZei), "#,##0") & ")"
                        Else
                            GSheet.Cells(intCntRow, 8).Value = Format((stKei.SirZei + stKei.MaeZei * -1 + stKei.GenZei), "#,##0")
                        End If
                    End If
                Else
                    ' Per-document blocks show a single tax: SirZei for Genkake_Fl 1, MaeZei
                    ' negated for 3, and GenZei for any other value.
                    If stKei.Genkake_Fl = 1 Then
                        If Not stKei.TaxProcFl = FKDef.genmTaxProcFl.Nasi Then
                            If stKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                GSheet.Cells(intCntRow, 8).Value = "(" & Format(stKei.SirZei, "#,##0") & ")"
                            Else
                                GSheet.Cells(intCntRow, 8).Value = Format(stKei.SirZei, "#,##0")
                            End If
                        End If
                    ElseIf stKei.Genkake_Fl = 3 Then
                        If Not stKei.TaxProcFl = FKDef.genmTaxProcFl.Nasi Then
                            If stKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                GSheet.Cells(intCntRow, 8).Value = "(" & Format((stKei.MaeZei * -1), "#,##0") & ")"
                            Else
                                GSheet.Cells(intCntRow, 8).Value = Format((stKei.MaeZei * -1), "#,##0")
                            End If
                        End If
                    Else
                        If Not stKei.TaxProcFl = FKDef.genmTaxProcFl.Nasi Then
                            If stKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                                GSheet.Cells(intCntRow, 8).Value = "(" & Format(stKei.GenZei, "#,##0") & ")"
                            Else
                                GSheet.Cells(intCntRow, 8).Value = Format(stKei.GenZei, "#,##0")
                            End If
                        End If
                    End If
                End If

                ' Only Genkake_Fl 1 fills column 12 with the formatted KesiYmd, and "他" is
                ' appended when ExistOtherKesiYmd is set.
                If stKei.Genkake_Fl = 1 Then
                    If stKei.ExistOtherKesiYmd = True Then
                        GSheet.Cells(intCntRow, 12).Value = Com06_DayFmt(stKei.KesiYmd) & "他"
                    Else
                        GSheet.Cells(intCntRow, 12).Value = Com06_DayFmt(stKei.KesiYmd)
                    End If
                End If
                ' Column 9 of the lower row adds all six tax-excluded and tax amounts with a plus
                ' sign, while column 8 subtracts the prepayment parts.
                GSheet.Cells(intCntRow + 1, 9).Value = stKei.SirZeiOff + stKei.MaeZeiOff + stKei.GenZeiOff + _
                        stKei.SirZei + stKei.MaeZei + stKei.GenZei
            End If

            If PI_AllKei = False Then
                ' Per-document labels include DenNo in parentheses; grand-total labels show only
                ' KeiNm.
                GSheet.Cells(intCntRow + 1, 2).Value = "＊　" & stKei.KeiNm & " (" & stKei.DenNo & ")計　＊"
            Else
                GSheet.Cells(intCntRow + 1, 2).Value = "＊　" & stKei.KeiNm & "計　＊"
            End If

            If PI_AllKei = True Or stKei.DataType = "1" Then
                ' Column 8 of the lower row uses tax-inclusive amounts under DenUti and
                ' tax-excluded amounts otherwise, with the prepayment amount subtracted in both
                ' cases.
                If stKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then '外税(電票内)
                    GSheet.Cells(intCntRow + 1, 8).Value = stKei.SirZeikomi + stKei.MaeZeikomi * -1 + stKei.GenZeikomi
                Else
                    GSheet.Cells(intCntRow + 1, 8).Value = stKei.SirZeiOff + stKei.MaeZeiOff * -1 + stKei.GenZeiOff
                End If
                ' A zero MiKesiKin leaves column 12 empty instead of showing 0.
                If stKei.MiKesiKin <> 0 Then
                    GSheet.Cells(intCntRow + 1, 12).Value = stKei.MiKesiKin
                End If
                GSheet.Cells(intCntRow + 1, 9).Value = stKei.SirZeiOff + stKei.MaeZeiOff + stKei.GenZeiOff + _
                        stKei.SirZei + stKei.MaeZei + stKei.GenZei '20150422 修正
            End If

            '金額の符号は出力順に合わせる。貸借に関わらず、入金はプラス、出金はマイナス
            '20200817 再修正展開 Start *****
            If m_Joken.GenkinSir = True And m_Joken.KaikakeSir = False And m_Joken.MaeHaraiSir = False Then
            Else
                '20200817 再修正展開 End   *****
                If PI_AllKei = True Or stKei.DataType = "3" Then
                    ' Column 10 of the lower row is filled unless the condition is cash-only
                    ' purchasing, and only for grand totals or for DataType "3" blocks. With
                    ' Genkake_Fl 1, Shaden_Syu_Fl 2 shows MaeFuriShaKin, positive only under
                    ' Taisyo Mae. Shaden_Syu_Fl 0 shows KaiShaKin negated, and other values leave
                    ' the cell empty.
                    If stKei.Genkake_Fl = 1 Then 'add start 20181205
                        If stKei.Shaden_Syu_Fl = 2 Then
                            If m_Joken.Taisyo = Taisyo.Mae Then
                                GSheet.Cells(intCntRow + 1, 10).Value = stKei.MaeFuriShaKin
                            ElseIf m_Joken.Taisyo = Taisyo.All Then 'add start 20190514
                                ' Under Taisyo All the negated prepayment figure is also coloured
                                ' blue, which per-document blocks already are.
                                GSheet.Cells(intCntRow + 1, 10).ForeColor = Color.Blue
                                GSheet.Cells(intCntRow + 1, 10).Value = stKei.MaeFuriShaKin * -1
                            Else
                                GSheet.Cells(intCntRow + 1, 10).Value = stKei.MaeFuriShaKin * -1
                            End If
                        ElseIf stKei.Shaden_Syu_Fl = 0 Then '会社
                            GSheet.Cells(intCntRow + 1, 10).Value = stKei.KaiShaKin * -1 '20180830
                        End If
                    Else 'add end 20181205
                        ' Genkake_Fl 3 shows MaeShaKin unchanged; any other value combines three
                        ' payment amounts.
                        If stKei.Genkake_Fl = 3 Then '強制
                            GSheet.Cells(intCntRow + 1, 10).Value = stKei.MaeShaKin
                        Else
                            ' Example: KaiShaKin 500, MaeShaKin 100 and MaeFuriShaKin 30 give -430
                            ' under All or the default, and -370 under Mae.
                            If m_Joken.Taisyo = Taisyo.All Then
                                ' The All and default branches subtract MaeFuriShaKin. Only
                                ' Mae adds it.
                                GSheet.Cells(intCntRow + 1, 10).Value = stKei.KaiShaKin * -1 + stKei.MaeShaKin - stKei.MaeFuriShaKin  '20180830
                            ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                                GSheet.Cells(intCntRow + 1, 10).Value = stKei.KaiShaKin * -1 + stKei.MaeShaKin + stKei.MaeFuriShaKin  '20180830
                            Else
                                GSheet.Cells(intCntRow + 1, 10).Value = stKei.KaiShaKin * -1 + stKei.MaeShaKin - stKei.MaeFuriShaKin  '20180830
                            End If
                        End If
                    End If
                End If
                '20200817 再修正展開 Start *****
            End If
            '20200817 再修正展開 End   *****

            '20200817 再修正展開 Start *****
            If m_Joken.GenkinSir = True And m_Joken.KaikakeSir = False And m_Joken.MaeHaraiSir = False Then
            Else
                '20200817 再修正展開 End   *****
                If m_Joken.chkSirsk_Out = False Then
                    ' All writes both balances: prepayment on the upper row and payables on the
                    ' lower row. Mae writes only the upper row, and any other
                    ' Taisyo writes only the lower row. AddRowKurikosi uses the same row
                    ' placement.
                    If m_Joken.Taisyo = Taisyo.All Then
                        ' Running balances in column 11 are skipped when chkSirsk_Out is set.
                        ' Example: KaiStartZan 10,000, SirZeikomi 3,000, KaiShaKin -2,000 and
                        ' MaeFuriShaKin 0 give 11,000 on the lower row.
                        GSheet.Cells(intCntRow + 1, 11).Value = stKei.KaiStartZan + stKei.SirZeikomi + stKei.KaiShaKin + stKei.MaeFuriShaKin '開始残 + 仕入金額 - 買掛金支払(20180830) + 前払金充当支払
                        GSheet.Cells(intCntRow, 11).Value = stKei.MaeStartZan + stKei.MaeZeikomi + stKei.MaeShaKin + stKei.MaeFuriShaKin
                    ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                        GSheet.Cells(intCntRow, 11).Value = stKei.MaeStartZan + stKei.MaeZeikomi + stKei.MaeShaKin + stKei.MaeFuriShaKin  '前月未締めの場合は繰越1行目に残高表示
                    Else
                        GSheet.Cells(intCntRow + 1, 11).Value = stKei.KaiStartZan + stKei.SirZeikomi + stKei.KaiShaKin + stKei.MaeFuriShaKin

                    End If
                End If
                '20200817 再修正展開 Start *****
            End If
            '20200817 再修正展開 End   *****

            GSheet.Cells(intCntRow + 1, C_DSN_COLS_KESIARI).Value = stKei.DataNo '20150707 出力不具合修正 データＮｏをセット

            GSheet = Nothing
            ' Reached only when every write succeeded, so 0 means the whole block is in place.
            AddRowKei = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names this class and method.
            ' The result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' Writes the carry-forward pair at the bottom of the sheet with the same row placement and
    ''' return convention as AddRowKei. The opening balances come from m_sirKei whatever block was
    ''' written before.
    ''' </summary>
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer

        Dim intCntRow As Integer
        AddRowKurikosi = -255

        Try
            PO_ErrMsg = ""

            Dim GSheet As FarPoint.Win.Spread.SheetView
            GSheet = Me.spdMain.ActiveSheet
            If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

            intCntRow = GSheet.RowCount - 2

            ' Carry-forward rows get "" in the upper marker cell and 0 in the lower one instead of
            ' DataType and DataNo.
            GSheet.Cells(intCntRow, C_DSN_COLS_KESIARI).Value = ""

            '20200817 再修正展開 Start *****
            If m_Joken.GenkinSir = True And m_Joken.KaikakeSir = False And m_Joken.MaeHaraiSir = False Then
            Else
                '20200817 再修正展開 End   *****
                GSheet.Cells(intCntRow + 1, 2).Value = "　　　　　　　　　　　　　　【繰越】"
                ' Under cash-only purchasing the label and balances are skipped, but both marker
                ' cells are still written. Otherwise the prepayment opening balance goes on the
                ' upper row and the payables opening balance on the lower row.
                If m_Joken.Taisyo = Taisyo.All Then
                    GSheet.Cells(intCntRow, 11).Value = m_sirKei.MaeStartZan
                    GSheet.Cells(intCntRow + 1, 11).Value = m_sirKei.KaiStartZan
                ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                    GSheet.Cells(intCntRow, 11).Value = m_sirKei.MaeStartZan
                Else
                    GSheet.Cells(intCntRow + 1, 11).Value = m_sirKei.KaiStartZan
                End If
                '20200817 再修正展開 Start *****
            End If
            '20200817 再修正展開 End   *****

            GSheet.Cells(intCntRow + 1, C_DSN_COLS_KESIARI).Value = 0

            GSheet = Nothing
            AddRowKurikosi = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Draws borders on a cell block, adding each outer side only when its flag is True. PI_Kei
    ''' switches the top and bottom sides to the style cast from C_DSN_COLS_KESINASI_ZANNASI. Errors
    ''' are shown in a message box here rather than returned as text.
    ''' </summary>
    Private Function SpdWriteKeisen( _
            ByVal PI_Kei As Boolean, ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer, _
            ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer, ByVal PI_LineTop As Boolean, _
            ByVal PI_LineLeft As Boolean, ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean _
            ) As Integer

        Dim strErrMsg As String = ""
        SpdWriteKeisen = -255

        Try

            Dim objLineTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim objLineLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim objLineRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim objLineBottom As FarPoint.Win.ComplexBorderSide = Nothing

            Dim GSheet As FarPoint.Win.Spread.SheetView
            GSheet = Me.spdMain.ActiveSheet
            ' CellRange takes counts, not end positions: (3, 0, 2, 5) covers rows 3 to 4 and
            ' columns 0 to 4.
            Dim objRange As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

            If PI_LineTop = True Then
                If PI_Kei = True Then
                    objLineTop = New FarPoint.Win.ComplexBorderSide(CType(C_DSN_COLS_KESINASI_ZANNASI, FarPoint.Win.ComplexBorderSideStyle))
                Else
                    objLineTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
                End If
            End If
            ' Left and right sides use the same style whatever PI_Kei is; only the top and bottom
            ' change with it.
            If PI_LineLeft = True Then objLineLeft = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
            If PI_LineRight = True Then objLineRight = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
            If PI_LineBottom = True Then
                If PI_Kei = True Then
                    objLineBottom = New FarPoint.Win.ComplexBorderSide(CType(C_DSN_COLS_KESINASI_ZANNASI, FarPoint.Win.ComplexBorderSideStyle))
                Else
                    objLineBottom = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
            End If

            ' The ComplexBorder arguments run left, top, right, bottom, so each flag lands on its
            ' own side.
            GSheet.SetOutlineBorder(objRange, New FarPoint.Win.ComplexBorder(objLineLeft, objLineTop, objLineRight, objLineBottom))

            Dim objLineIn As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
            ' Only the first (left) side is given for the inner lines; the top, right and bottom
            ' are passed as Nothing.
            GSheet.SetInsideBorder(objRange, New FarPoint.Win.ComplexBorder(objLineIn, Nothing, Nothing, Nothing))

            SpdWriteKeisen = 0
            ' Exit Function still runs the Finally, but strErrMsg is empty there, so no message
            ' appears on success.
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name
        Finally
            ' After a failure the message is shown and the function returns -255 to the caller.
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Function

End Class
