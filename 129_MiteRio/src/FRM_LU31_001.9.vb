' Writes one row of a ledger-style sales and payment report into the XlsxReport1 cell report. Two
' kinds of row are written: detail rows taken from a DataRow, and total rows for a slip or for the
' whole output. Both methods read the shared print position m_xlsOutRowCount and the condition set
' m_Joken. After drawing rule lines through PrintKeisen, both advance the position by
' m_Design_Rows. Each returns 0 on success and -255 on any failure, with the exception text plus
' the class and method name placed in PO_ErrMsg.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001


#Region "明細印刷"
    ''' <summary>
    ''' 明細行印刷
    ''' </summary>
    ''' <param name="PI_row">行データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Portion of this row that moves the receivable balance; it is set only for GENKAKE_FL 1
        ' on a last line in Meisai mode, otherwise it stays 0 for this call.
        Dim sngMaeZanWidth As Decimal
        ' Portion of this row that moves the advance-received balance; it is set only for
        ' GENKAKE_FL 3 on a last line in Meisai mode, otherwise it stays 0.
        Dim sngUriZanWidth As Decimal

        '   各部品初期化
        PrintRowMeisai = -255
        ' -255 stays the return value whenever the Try block is left early or an exception is
        ' caught, so callers treat anything other than 0 as failure.
        Try

            PO_ErrMsg = ""
            ' Each cell below is addressed by its template name, with lngROWCNT as the row offset
            ' from that template cell.
            Dim rpt As CellReport = XlsxReport1
            ' KaiPage's result decides whether the slip date and slip number are repeated on this
            ' row, along with the first line of a slip.
            Dim blnKaiPage As Boolean = KaiPage(False, False)
            Dim lngROWCNT As Integer = m_xlsOutRowCount
            ' LineSu is incremented before the checks below, so the first row of a slip sees 1.
            m_denKei.LineSu += 1
            'トランザクションフラグ
            Select Case CType(PI_row("DATA_TYPE"), String)
                ' DATA_TYPE "5" rows are sales lines, and any other type is printed as a payment
                ' (amount) line; a DBNull in any column cast below throws and is reported through
                ' PO_ErrMsg.
                Case "5"
                    If m_denKei.LineSu = 1 Or blnKaiPage Then
                        rpt.Cell("**伝票日付", 0, lngROWCNT).Value = Com06_DayFmt(CType(PI_row("DEN_YMD"), String))
                    End If
                    rpt.Cell("**行No", 0, lngROWCNT).Value = CType(PI_row("LINE_NO"), String)
                    rpt.Cell("**商品コード", 0, lngROWCNT).Value = CType(PI_row("HIN_CD"), String)
                    rpt.Cell("**規格・型番", 0, lngROWCNT).Value = CType(PI_row("KIKAKU"), String)
                    ' A LOT_RENBAN of 0 leaves the sequence cell blank instead of printing 0.
                    If CType(PI_row("LOT_RENBAN"), Integer) <> 0 Then
                        rpt.Cell("**ロット連番", 0, lngROWCNT).Value = CType(PI_row("LOT_RENBAN"), String)
                    End If

                    ' The display format is set before the value so that the raw number taken from
                    ' the row is shown with the configured decimal places.
                    rpt.Cell("**重量", 0, lngROWCNT).Attr.Format = gstrFmtJurSyosuDisp
                    rpt.Cell("**重量", 0, lngROWCNT).Value = PI_row("JUR")
                    rpt.Cell("**重量単位名", 0, lngROWCNT).Value = CType(PI_row("JUR_TANI_NM"), String)
                    ' Lines numbered at or above gunyTAX_LAST_LINE_NO get no unit-price category;
                    ' the amount branches below print tax rather than a goods amount for these
                    ' lines.
                    If CType(PI_row("LINE_NO"), Double) >= gunyTAX_LAST_LINE_NO Then
                        rpt.Cell("**単価区分名", 0, lngROWCNT).Value = ""
                    Else
                        Select Case CType(PI_row("TANKA_FL"), String)
                            Case "C"
                                rpt.Cell("**単価区分名", 0, lngROWCNT).Value = "ｹｰｽ"
                            Case "K"
                                rpt.Cell("**単価区分名", 0, lngROWCNT).Value = "重量"
                            Case Else
                                rpt.Cell("**単価区分名", 0, lngROWCNT).Value = "数量"
                        End Select

                    End If
                    ' Joins the tax remark with the rate, e.g. a remark "X" with rate 10 gives "X
                    ' 10%"; a rate of 0 leaves only the remark followed by a space.
                    rpt.Cell("**課税区分", 0, lngROWCNT).Value = CType(PI_row("URI_KAZEI_RM"), String) & " " &
                If(CType(PI_row("URI_ZEIRIT"), Integer) = 0, "", CType(PI_row("URI_ZEIRIT"), String) & "%")
                    If CType(PI_row("LINE_NO"), Integer) = 1 Then
                        If m_Joken.Bikou_Up = 0 Then
                            rpt.Cell("**納入先名１", 0, lngROWCNT).Value = CType(PI_row("NOUNYU_NM1"), String)
                        Else
                            rpt.Cell("**納入先名１", 0, lngROWCNT).Value = Trim(CType(PI_row("TOKSK_CD"), String)) & " " & Trim(CType(PI_row("TOKSK_RM"), String))
                        End If
                    End If
                    If m_denKei.LineSu = 1 Or blnKaiPage Then
                        rpt.Cell("**伝票No", 0, lngROWCNT).Value = CType(PI_row("DEN_NO"), String)
                    End If
                    rpt.Cell("**伝区", 0, lngROWCNT).Value = CType(PI_row("DENKU_RM"), String)
                    rpt.Cell("**品名", 0, lngROWCNT).Value = CType(PI_row("HIN_NM1"), String)
                    rpt.Cell("**ロットNo", 0, lngROWCNT).Value = CType(PI_row("LOT_NO"), String).Trim

                    rpt.Cell("**数量", 0, lngROWCNT).Attr.Format = gstrFmtSurSyosuDisp
                    rpt.Cell("**数量", 0, lngROWCNT).Value = PI_row("SUR")
                    rpt.Cell("**単位名", 0, lngROWCNT).Value = CType(PI_row("TANI_NM"), String)
                    rpt.Cell("**単価", 0, lngROWCNT).Attr.Format = gstrFmtTankaSyosuDisp
                    rpt.Cell("**単価", 0, lngROWCNT).Value = PI_row("TANKA")
                    ' With TAX_PROC_FL 2 or 9, only the sales amount is printed, whatever
                    ' ZeiSyutuHou is set to.
                    If CType(PI_row("TAX_PROC_FL"), Integer) = 2 Or CType(PI_row("TAX_PROC_FL"), Integer) = 9 Then
                        rpt.Cell("**売上金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**売上金額", 0, lngROWCNT).Value = CType(PI_row("URI_KIN"), Decimal)
                    Else
                        ' With ZeiSyutuHou 0, a goods line shows only its amount and a tax line
                        ' shows URI_IKKATUZEI. Any other value prints URI_ZEI on tax lines and
                        ' prints both URI_ZEI and the amount on goods lines.
                        Select Case m_Joken.ZeiSyutuHou
                            Case 0
                                If CType(PI_row("LINE_NO"), Double) >= gunyTAX_LAST_LINE_NO Then
                                    rpt.Cell("**売上税", 0, lngROWCNT).Attr.Format = "#,##0"
                                    rpt.Cell("**売上税", 0, lngROWCNT).Value = PI_row("URI_IKKATUZEI")
                                Else
                                    rpt.Cell("**売上金額", 0, lngROWCNT).Attr.Format = "#,##0"
                                    rpt.Cell("**売上金額", 0, lngROWCNT).Value = CType(PI_row("URI_KIN"), Decimal)
                                End If

                            Case Else
                                If CType(PI_row("LINE_NO"), Double) >= gunyTAX_LAST_LINE_NO Then
                                    rpt.Cell("**売上税", 0, lngROWCNT).Attr.Format = "#,##0"
                                    If CType(PI_row("TAX_PROC_FL"), Integer) = 0 Then
                                        rpt.Cell("**売上税", 0, lngROWCNT).Value = CType(PI_row("URI_ZEI"), Decimal)
                                    Else
                                        rpt.Cell("**売上税", 0, lngROWCNT).Value = CType(PI_row("URI_ZEI"), Decimal)
                                    End If
                                Else
                                    rpt.Cell("**売上税", 0, lngROWCNT).Attr.Format = "#,##0"
                                    rpt.Cell("**売上税", 0, lngROWCNT).Value = PI_row("URI_ZEI")
                                    rpt.Cell("**売上金額", 0, lngROWCNT).Attr.Format = "#,##0"
                                    rpt.Cell("**売上金額", 0, lngROWCNT).Value = CType(PI_row("URI_KIN"), Decimal)
                                End If
                        End Select
                    End If
                    ' The outstanding amount is KESI_TAISYO minus KESI_KIN, e.g. 10000 - 4000
                    ' prints 6000; a difference of zero leaves the cell blank.
                    If m_denKei.Genkake_Fl = 1 Then
                        If CType(PI_row("KESI_TAISYO"), Decimal) - CType(PI_row("KESI_KIN"), Decimal) <> 0 Then
                            rpt.Cell("**未消込額", 0, lngROWCNT).Attr.Format = "#,##0"
                            rpt.Cell("**未消込額", 0, lngROWCNT).Value = CType(PI_row("KESI_TAISYO"), Decimal) - CType(PI_row("KESI_KIN"), Decimal)
                        End If
                    End If

                    rpt.Cell("**備考", 0, lngROWCNT).Value = CType(PI_row("BIKOU"), String)
                    If CType(PI_row("CHECK_MK"), Integer) = 1 Then
                        rpt.Cell("**マーク", 0, lngROWCNT).Value = "○"
                    End If
                ' Payment lines fill only identification, payment, remark and mark cells;
                ' quantity, price and tax cells are left untouched.
                Case Else
                    '金額行
                    If m_denKei.LineSu = 1 Or blnKaiPage Then
                        rpt.Cell("**伝票日付", 0, lngROWCNT).Value = Com06_DayFmt(CType(PI_row("DEN_YMD"), String))
                    End If
                    rpt.Cell("**行No", 0, lngROWCNT).Value = CType(PI_row("LINE_NO"), String)
                    rpt.Cell("**商品コード", 0, lngROWCNT).Value = CType(PI_row("HIN_CD"), String)
                    rpt.Cell("**規格・型番", 0, lngROWCNT).Value = CType(PI_row("KIKAKU"), String)
                    If m_denKei.LineSu = 1 Or blnKaiPage Then
                        rpt.Cell("**伝票No", 0, lngROWCNT).Value = CType(PI_row("DEN_NO"), String)
                    End If
                    rpt.Cell("**伝区", 0, lngROWCNT).Value = CType(PI_row("DENKU_RM"), String)
                    rpt.Cell("**品名", 0, lngROWCNT).Value = CType(PI_row("HIN_NM1"), String)
                    ' With Taisyo Mae, an NYUDEN_SYU_FL 2 payment is printed negated, so an
                    ' NYK_KIN of 5000 shows as -5000.
                    If m_Joken.Taisyo = MDL_LU31_001.Taisyo.Mae And CType(PI_row("NYUDEN_SYU_FL"), Integer) = 2 Then
                        '***** 振替伝票は相殺時の科目は前受金の入金額はマイナスで表示する。
                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = CType(PI_row("NYK_KIN"), Decimal) * (-1)

                    ElseIf m_Joken.Taisyo = MDL_LU31_001.Taisyo.All And CType(PI_row("NYUDEN_SYU_FL"), Integer) = 2 Then
                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = PI_row("NYK_KIN")
                    Else
                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = PI_row("NYK_KIN")
                    End If
                    rpt.Cell("**備考", 0, lngROWCNT).Value = CType(PI_row("BIKOU"), String)
                    If CType(PI_row("CHECK_MK"), Integer) = 1 Then
                        rpt.Cell("**マーク", 0, lngROWCNT).Value = "○"
                    End If

            End Select

            ' Running balances are printed only in Meisai mode, and only on a row flagged
            ' LAST_LINE "1". They are computed from m_denKei values as they stand at this call;
            ' this method does not add the current row into those totals.
            If m_Joken.DenKei = MDL_LU31_001.DenpyoKei.Meisai Then
                If CType(PI_row("LAST_LINE"), String) = "1" Then
                    '金額を計算する
                    If CType(PI_row("GENKAKE_FL"), Integer) = 1 Then
                        If m_Joken.ZeiSyutuHou = 0 Then
                            ' The row's movement is its tax-exclusive sales plus its tax, e.g.
                            ' URI_ZEIOFF 10000 + tax 1000 = 11000. Whether URI_IKKATUZEI or
                            ' URI_ZEI is used depends on ZeiSyutuHou.
                            sngUriZanWidth = CType(PI_row("URI_ZEIOFF"), Decimal) + CType(PI_row("URI_IKKATUZEI"), Decimal)
                        Else
                            sngUriZanWidth = CType(PI_row("URI_ZEIOFF"), Decimal) + CType(PI_row("URI_ZEI"), Decimal)
                        End If
                    ElseIf CType(PI_row("GENKAKE_FL"), Integer) = 3 Then
                        If m_Joken.ZeiSyutuHou = 0 Then
                            sngMaeZanWidth = CType(PI_row("URI_ZEIOFF"), Decimal) + CType(PI_row("URI_IKKATUZEI"), Decimal)
                        Else
                            sngMaeZanWidth = CType(PI_row("URI_ZEIOFF"), Decimal) + CType(PI_row("URI_ZEI"), Decimal)
                        End If
                    End If
                    ' With chkToksk_Out set, no balance cell is written for the row.
                    If m_Joken.chkToksk_Out = False Then
                        rpt.Cell("**残高_売掛", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**残高_前受", 0, lngROWCNT).Attr.Format = "#,##0"

                        ' Taisyo All fills both balance columns, Taisyo 0 fills only the
                        ' advance-received column, and any other value fills only the receivable
                        ' column.
                        If m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                            ' A sign of 1 adds the row movement and NYK_KIN to start + sales +
                            ' payments, and -1 subtracts them; e.g. start 100000, sales 20000,
                            ' payments -5000, movement 11000 and NYK_KIN 0 give 126000 for 1 and
                            ' 104000 for -1. Any other sign shows the start balance alone.
                            If CType(PI_row("URIK_FUGO"), Integer) = 1 Then
                                '売上金額が増える時
                                rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = _
                                m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin + sngUriZanWidth + CType(PI_row("NYK_KIN"), Decimal)
                                ' The advance-received balance follows the same sign rule, using
                                ' MUKE_FUGO and the Mae fields.
                                If CType(PI_row("MUKE_FUGO"), Integer) = 1 Then
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                    (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) + sngMaeZanWidth + CType(PI_row("NYK_KIN"), Decimal)
                                ElseIf CType(PI_row("MUKE_FUGO"), Integer) = -1 Then
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                    (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) - sngMaeZanWidth - CType(PI_row("NYK_KIN"), Decimal)
                                Else
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = m_denKei.MaeStartZan
                                End If

                            ElseIf CType(PI_row("URIK_FUGO"), Integer) = -1 Then
                                '売上金額が減る時
                                rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = _
                                (m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin) - sngUriZanWidth - CType(PI_row("NYK_KIN"), Decimal)
                                If CType(PI_row("MUKE_FUGO"), Integer) = 1 Then
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                    (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) + sngMaeZanWidth + CType(PI_row("NYK_KIN"), Decimal)
                                ElseIf CType(PI_row("MUKE_FUGO"), Integer) = -1 Then
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                    (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) - sngMaeZanWidth - CType(PI_row("NYK_KIN"), Decimal)
                                Else
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = m_denKei.MaeStartZan
                                End If
                            Else
                                '売掛残は変わらない
                                rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = m_denKei.UriStartZan
                                If CType(PI_row("MUKE_FUGO"), Integer) = 1 Then
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                    (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) + sngMaeZanWidth + CType(PI_row("NYK_KIN"), Decimal)
                                ElseIf CType(PI_row("MUKE_FUGO"), Integer) = -1 Then
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                    (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) - sngMaeZanWidth - CType(PI_row("NYK_KIN"), Decimal)
                                Else
                                    rpt.Cell("**残高_前受", 0, lngROWCNT).Value = m_denKei.MaeStartZan
                                End If
                            End If
                        ElseIf m_Joken.Taisyo = 0 Then
                            If CType(PI_row("MUKE_FUGO"), Integer) = 1 Then
                                rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) + sngMaeZanWidth + CType(PI_row("NYK_KIN"), Decimal)
                            ElseIf CType(PI_row("MUKE_FUGO"), Integer) = -1 Then
                                rpt.Cell("**残高_前受", 0, lngROWCNT).Value = _
                                (m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin) - sngMaeZanWidth - CType(PI_row("NYK_KIN"), Decimal)
                            Else
                                rpt.Cell("**残高_前受", 0, lngROWCNT).Value = m_denKei.MaeStartZan
                            End If

                        Else
                            If CType(PI_row("URIK_FUGO"), Integer) = 1 Then
                                rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = _
                                m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin + sngUriZanWidth + CType(PI_row("NYK_KIN"), Decimal)
                            ElseIf CType(PI_row("URIK_FUGO"), Integer) = -1 Then
                                rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = _
                                (m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin) - sngUriZanWidth - CType(PI_row("NYK_KIN"), Decimal)
                            Else
                                rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = m_denKei.UriStartZan
                            End If
                        End If
                    End If
                End If
            End If
            ' Only the local reference is cleared; XlsxReport1 itself stays open for the next row.
            rpt = Nothing

            '行加算

            If PrintKeisen() < 0 Then Exit Function 'AdvanceReport
            ' The position advances only after PrintKeisen succeeds, so a failed row leaves the
            ' next write at the same place.
            m_xlsOutRowCount += m_Design_Rows

            PrintRowMeisai = 0
        Catch ex As Exception
            ' Frame 0 of a trace created here is this method, so the message names this class and
            ' function.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function
#End Region

#Region "計出力"
    ''' <summary>
    ''' 計行印刷
    ''' </summary>
    ''' <param name="PI_AllKei">[IN] 伝票計・総合計フラグ</param>
    ''' <param name="PO_ErrMsg">[OUT] エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintRowKei(ByVal PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Sheet row where the total row starts; it is used only to bold the grand total.
        Dim intCnt As Integer
        Dim TmpKei As KeiStruct

        '   各部品初期化
        PrintRowKei = -255
        ' The return value and the error text follow the same convention as PrintRowMeisai.
        Try

            PO_ErrMsg = ""

            Dim rpt As CellReport = XlsxReport1
            Dim blnKaiPage As Boolean = KaiPage(False, False)
            Dim lngROWCNT As Integer = m_xlsOutRowCount
            ' PI_AllKei selects the overall totals in m_tokKei, and otherwise the current slip
            ' totals in m_denKei.
            If PI_AllKei Then
                TmpKei = m_tokKei
            Else
                TmpKei = m_denKei
            End If

            ' Tax and reconciliation-date cells are filled for the grand total or for a slip of
            ' DATA_TYPE "5"; payment slip totals skip them.
            If PI_AllKei Or TmpKei.DataType = "5" Then
                ' Tax is omitted when TaxProcFl is Nasi. For DenUti it is written as text in
                ' parentheses, e.g. "(1,000)". Otherwise it is written as formatted text without
                ' parentheses.
                If TmpKei.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then


                    If TmpKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                        rpt.Cell("**売上税", 0, lngROWCNT).Value = "(" & Format(TmpKei.UriZei + TmpKei.MaeZei + TmpKei.GenZei, "#,##0") & ")"
                    Else
                        rpt.Cell("**売上税", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**売上税", 0, lngROWCNT).Value = Format(TmpKei.UriZei + TmpKei.MaeZei + TmpKei.GenZei, "#,##0")

                    End If
                End If

                ' When the totals cover more than one reconciliation date, the date shown is
                ' followed by "他".
                If TmpKei.ExistOtherKesiYmd Then
                    rpt.Cell("**消込入金日", 0, lngROWCNT).Value = Com06_DayFmt(TmpKei.KesiYmd) & "他"
                Else
                    rpt.Cell("**消込入金日", 0, lngROWCNT).Value = Com06_DayFmt(TmpKei.KesiYmd)
                End If

            End If

            If PI_AllKei = False Then
                rpt.Cell("**品名", 0, lngROWCNT).Value = "＊　" & TmpKei.KeiNm & " (" & TmpKei.DenNo & ")計　＊"
            Else
                rpt.Cell("**品名", 0, lngROWCNT).Value = "＊　" & TmpKei.KeiNm & "計　＊"
            End If

            ' For DenUti the amount cell shows the tax-inclusive sum of the three sales kinds;
            ' otherwise it shows the tax-exclusive sum.
            If PI_AllKei Or TmpKei.DataType = "5" Then
                If TmpKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                    rpt.Cell("**売上金額", 0, lngROWCNT).Attr.Format = "#,##0"
                    rpt.Cell("**売上金額", 0, lngROWCNT).Value = TmpKei.UriZeikomi + TmpKei.MaeZeikomi + TmpKei.GenZeikomi
                Else
                    rpt.Cell("**売上金額", 0, lngROWCNT).Attr.Format = "#,##0"
                    rpt.Cell("**売上金額", 0, lngROWCNT).Value = TmpKei.UriZeiOff + TmpKei.MaeZeiOff + TmpKei.GenZeiOff
                End If


                '***** 編集ここから ***************************************************
                If TmpKei.MiKesiKin <> 0 Then
                    rpt.Cell("**未消込額", 0, lngROWCNT).Attr.Format = "#,##0"
                    rpt.Cell("**未消込額", 0, lngROWCNT).Value = TmpKei.MiKesiKin
                End If
                '***** 編集ここまで ***************************************************

                rpt.Cell("**税込額", 0, lngROWCNT).Attr.Format = "#,##0"
                ' The tax-inclusive column is always tax-exclusive plus tax, e.g. 10000 + 1000 =
                ' 11000, whichever form the amount cell used.
                rpt.Cell("**税込額", 0, lngROWCNT).Value = (TmpKei.UriZeiOff + TmpKei.MaeZeiOff + TmpKei.GenZeiOff) _
                                                                  + (TmpKei.UriZei + TmpKei.MaeZei + TmpKei.GenZei)

            End If

            '現金売上だけの時は表示しない
            If m_Joken.UrikakeUri OrElse m_Joken.MaeukeUri OrElse m_Joken.GenkinUri = False Then
                ' Payment totals are printed for the grand total or for a slip of DATA_TYPE "6".
                If PI_AllKei Or TmpKei.DataType = "6" Then
                    If TmpKei.Genkake_Fl = 1 Then
                        ' For Genkake_Fl 1, NYUDEN_SYU_FL 2 prints MaeFuriNykKin, positive with
                        ' Taisyo 0 and negated otherwise. NYUDEN_SYU_FL 0 prints UriNykKin
                        ' negated. Any other value leaves the cell blank.
                        If TmpKei.Nyuden_Syu_FL = 2 Then
                            If m_Joken.Taisyo = 0 Then
                                rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                                rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.MaeFuriNykKin
                            ElseIf m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                                rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                                rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.MaeFuriNykKin * (-1)
                            Else
                                rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                                rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.MaeFuriNykKin * (-1)
                            End If
                        ElseIf TmpKei.Nyuden_Syu_FL = 0 Then

                            rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                            rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.UriNykKin * (-1)
                        Else
                            '入金伝票以外は表示しない
                        End If

                    ElseIf TmpKei.Genkake_Fl = 3 Then
                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.MaeNykKin
                    ElseIf m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.UriNykKin * (-1) + TmpKei.MaeNykKin - TmpKei.MaeFuriNykKin
                    ElseIf m_Joken.Taisyo = 0 Then
                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.UriNykKin * (-1) + TmpKei.MaeNykKin + TmpKei.MaeFuriNykKin
                    Else

                        rpt.Cell("**入金額", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**入金額", 0, lngROWCNT).Value = TmpKei.UriNykKin * (-1) + TmpKei.MaeNykKin - TmpKei.MaeFuriNykKin
                    End If
                End If
            End If

            If m_Joken.UrikakeUri OrElse m_Joken.MaeukeUri OrElse m_Joken.GenkinUri = False Then

                If m_Joken.chkToksk_Out = False Then

                    ' Closing receivable is start + sales + payments + transfer payments. Closing
                    ' advance-received subtracts its sales, e.g. 50000 - 20000 + 3000 + 0 = 33000.
                    ' Column choice by Taisyo matches the detail rows.
                    If m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                        rpt.Cell("**残高_売掛", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = (TmpKei.UriStartZan + TmpKei.UriZeikomi + TmpKei.UriNykKin + TmpKei.MaeFuriNykKin)

                        rpt.Cell("**残高_前受", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**残高_前受", 0, lngROWCNT).Value = ((TmpKei.MaeStartZan - TmpKei.MaeZeikomi) + TmpKei.MaeNykKin + TmpKei.MaeFuriNykKin)

                    ElseIf m_Joken.Taisyo = 0 Then

                        rpt.Cell("**残高_前受", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**残高_前受", 0, lngROWCNT).Value = ((TmpKei.MaeStartZan - TmpKei.MaeZeikomi) + TmpKei.MaeNykKin + TmpKei.MaeFuriNykKin)

                    Else
                        rpt.Cell("**残高_売掛", 0, lngROWCNT).Attr.Format = "#,##0"
                        rpt.Cell("**残高_売掛", 0, lngROWCNT).Value = (TmpKei.UriStartZan + TmpKei.UriZeikomi + TmpKei.UriNykKin + TmpKei.MaeFuriNykKin)

                    End If

                End If

            End If


            ' The grand total is bolded across columns 1 to m_Design_Cols for all m_Design_Rows of
            ' the row; e.g. start row 5, count 10 and two design rows give sheet rows 14 to 15.
            If PI_AllKei Then
                intCnt = m_Design_StartRow + m_xlsOutRowCount - 1
                rpt.Pos(1, intCnt, m_Design_Cols, intCnt + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
            End If

            rpt = Nothing

            ' As in the detail rows, the position moves only after the rule lines are drawn
            ' without error.
            If PrintKeisen() < 0 Then Exit Function 'AdvanceReport
            m_xlsOutRowCount += m_Design_Rows        '行数カウントＵＰ

            PrintRowKei = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

#End Region


End Class
