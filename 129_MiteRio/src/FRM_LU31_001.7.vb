' Renders each fetched record of the form's ledger query as a two-row block in the spread grid:
' AddRowMeisai writes one detail line and, on a voucher's last line, its running balances, while
' AddRowKei writes a voucher or customer total from the accumulated total structures. Both call
' AddSpdRow first and then fill the last two rows of the active sheet, so the upper row (RowCount
' - 2) and the lower row (RowCount - 1) together form one entry. Column C_DSN_COLS_KESIARI carries
' the record's data type on the upper row and its data number on the lower row. Output depends on
' the options in m_Joken and the totals in m_denKei and m_tokKei, which these methods read;
' AddRowMeisai also advances m_denKei.LineSu. Each returns 0 on success and -255 with a message in
' PO_ErrMsg otherwise.
Partial Public Class FRM_LU31_001
    Inherits MiteRio.FRM_COM01_001

#Region "明細行の追加"
    ''' <summary>
    ''' Fills the two newest sheet rows from one query row: DATA_TYPE "5" rows get code, lot,
    ''' quantity, price and tax columns, and any other type gets only names and the amount in column
    ''' 10.
    ''' </summary>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim cUristart_G As Decimal
        Dim cZZKesika_G As Decimal
        Dim i_pos As Integer
        ' Stays -255 unless the whole body completes, so both an early exit after AddSpdRow fails
        ' and a caught exception return it.
        AddRowMeisai = -255
        Try
            PO_ErrMsg = ""
            With spdMain.ActiveSheet
                ' AddSpdRow's own message is passed back unchanged in PO_ErrMsg when it reports
                ' failure.
                If AddSpdRow(PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' Upper row of the pair just appended; i_pos + 1 is the lower row, which is the
                ' sheet's last row.
                i_pos = .RowCount - 2
                ' Counts lines within the current voucher so the date and voucher number appear
                ' only on its first line; nothing in this method resets the counter.
                m_denKei.LineSu += 1

                If CStr(PI_row("DATA_TYPE")) = "5" Then
                    If m_denKei.LineSu = 1 Then
                        .Cells(i_pos, 0).Text = Com06.Com06_DayFmt(CStr(PI_row("DEN_YMD")))
                    End If

                    .Cells(i_pos, 1).Value = PI_row("LINE_NO")                   '行№

                    .Cells(i_pos, 2).Text = CStr(PI_row("HIN_CD"))                '品名ｺｰﾄﾞ
                    .Cells(i_pos, 3).Text = CStr(PI_row("KIKAKU"))                 '規格（ｸﾞﾙｰﾌﾟ名）

                    ' A lot serial of 0 leaves the cell empty rather than showing 0.
                    If CInt(PI_row("LOT_RENBAN")) <> 0 Then
                        .Cells(i_pos, 4).Value = CStr(PI_row("LOT_RENBAN"))        'ロット連番
                    End If

                    .Cells(i_pos, 5).Value = PI_row("JUR")                          '数量
                    .Cells(i_pos, 6).Value = PI_row("JUR_TANI_NM")                 '単位

                    ' Lines numbered at or above gunyTAX_LAST_LINE_NO are handled as the voucher's
                    ' tax line, so no price basis is shown for them.
                    If CDbl(PI_row("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                        .Cells(i_pos, 7).Value = ""                           '単価区分
                    Else
                        ' C shows case pricing, K shows weight pricing, and any other value, blank
                        ' included, shows quantity pricing.
                        Select Case CStr(PI_row("TANKA_FL"))
                            Case "C"
                                .Cells(i_pos, 7).Value = "ｹｰｽ"              '単価区分
                            Case "K"
                                .Cells(i_pos, 7).Value = "重量"             '単価区分
                            Case Else
                                .Cells(i_pos, 7).Value = "数量"             '単価区分
                        End Select
                    End If

                    ' Tax label plus rate: a rate of 10 gives the label followed by " 10%", while
                    ' a rate of 0 gives the label with only a trailing space.
                    .Cells(i_pos, 9).Value = CStr(PI_row("URI_KAZEI_RM")) & " " & _
                        If(CInt(PI_row("URI_ZEIRIT")) = 0, "", CStr(PI_row("URI_ZEIRIT")) & "%")

                    If m_Joken.Bikou_Up = Bikou_Up_Hyo.Nounyusaki Then
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cells(i_pos, C_DSN_COLS_KESINASI_ZANNASI).Text = Trim(CStr(PI_row("NOUNYU_NM1")))
                        End If
                    Else
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cells(i_pos, C_DSN_COLS_KESINASI_ZANNASI).Text = Trim(CStr(PI_row("TOKSK_CD"))) & " " & Trim(CStr(PI_row("TOKSK_RM")))
                        End If
                    End If

                    .Cells(i_pos, C_DSN_COLS_KESIARI).Value = PI_row("DATA_TYPE")
                    If m_denKei.LineSu = 1 Then
                        .Cells(i_pos + 1, 0).Text = CStr(PI_row("DEN_NO"))                       '伝票№
                    End If
                    .Cells(i_pos + 1, 1).Text = CStr(PI_row("DENKU_RM"))                      'お得意様名
                    .Cells(i_pos + 1, 2).Text = CStr(PI_row("HIN_NM1"))                      '品名
                    .Cells(i_pos + 1, 4).Value = CStr(PI_row("LOT_NO")).Trim                                '製造ロット
                    .Cells(i_pos + 1, 5).Value = PI_row("SUR")                                  '数量
                    .Cells(i_pos + 1, 6).Text = CStr(PI_row("TANI_NM"))
                    .Cells(i_pos + 1, 7).Value = PI_row("TANKA")                              '単価

                    ' Flags 2 and 9 put only URI_KIN on the lower row; every other flag goes
                    ' through the tax-output mode below.
                    If CInt(PI_row("TAX_PROC_FL")) = 2 Or CInt(PI_row("TAX_PROC_FL")) = 9 Then '内税
                        .Cells(i_pos + 1, 8).Value = PI_row("URI_KIN")                              '金額
                    Else                                                                                    '外税
                        ' Format returns a string, so the tax cell holds text such as "12,345" for
                        ' 12345, while URI_KIN stays a number; in Denpyo mode only the tax line
                        ' shows the voucher-level tax.
                        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                            If CDbl(PI_row("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                                '一括課税で最終行なら、一括消費税を出力
                                .Cells(i_pos, 8).Value = Format(PI_row("URI_IKKATUZEI"), "#,##0")
                            Else
                                '一括課税で最終行以外は税抜き額を出力
                                .Cells(i_pos + 1, 8).Value = PI_row("URI_KIN")
                            End If
                        Else

                            ' Outside Denpyo mode every line shows its own URI_ZEI on the upper
                            ' row, and both TAX_PROC_FL branches write the same value.
                            If CDbl(PI_row("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                                '一括課税で最終行なら、一括消費税を出力
                                If CInt(PI_row("TAX_PROC_FL")) = 0 Then
                                    .Cells(i_pos, 8).Value = Format(PI_row("URI_ZEI"), "#,##0")
                                Else
                                    .Cells(i_pos, 8).Value = Format(PI_row("URI_ZEI"), "#,##0")
                                End If
                            Else
                                '一括課税で最終行以外は消費税を出力
                                .Cells(i_pos, 8).Value = Format(PI_row("URI_ZEI"), "#,##0")

                                ' Non-tax lines also get the amount on the lower row, so tax sits
                                ' above and amount below in column 8.
                                .Cells(i_pos + 1, 8).Value = PI_row("URI_KIN")
                            End If
                        End If
                    End If

                    '消込タイプ1現金でも残高がある場合

                    If m_denKei.Genkake_Fl = 1 AndAlso CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) <> 0 Then
                        ' For example KESI_TAISYO 10,000 and KESI_KIN 6,000 show 4,000 in column
                        ' 12; a difference of 0 leaves the cell empty.
                        .Cells(i_pos + 1, 12).Value = CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN"))
                    End If
                    .Cells(i_pos + 1, C_DSN_COLS_KESINASI_ZANNASI).Text = CStr(PI_row("BIKOU"))                         '摘要

                    ' CHECK_MK 1 shows a circle mark in column 14; any other value leaves it
                    ' blank.
                    If CInt(PI_row("CHECK_MK")) = 1 Then .Cells(i_pos + 1, 14).Text = "○"

                    ' The lower row's key cell holds DATA_NO, pairing with DATA_TYPE on the upper
                    ' row.
                    .Cells(i_pos + 1, C_DSN_COLS_KESIARI).Value = PI_row("DATA_NO")

                Else
                    ' Non-"5" lines share the date, number and name layout but show only the
                    ' amount and remarks.
                    If m_denKei.LineSu = 1 Then
                        .Cells(i_pos, 0).Text = Com06.Com06_DayFmt(CStr(PI_row("DEN_YMD")))
                    End If

                    .Cells(i_pos, 1).Value = PI_row("LINE_NO")          '行№

                    .Cells(i_pos, 2).Text = CStr(PI_row("HIN_CD"))       '品名ｺｰﾄﾞ
                    .Cells(i_pos, 3).Text = CStr(PI_row("KIKAKU"))        '規格（ｸﾞﾙｰﾌﾟ名）

                    .Cells(i_pos, C_DSN_COLS_KESIARI).Value = PI_row("DATA_TYPE")

                    If m_denKei.LineSu = 1 Then .Cells(i_pos + 1, 0).Text = CStr(PI_row("DEN_NO"))  '伝票№
                    .Cells(i_pos + 1, 1).Text = CStr(PI_row("DENKU_RM"))                      'お得意様名
                    .Cells(i_pos + 1, 2).Text = CStr(PI_row("HIN_NM1"))                      '品名

                    ' In the Mae view, entries with NYUDEN_SYU_FL 2 show their amount negated,
                    ' e.g. 3,000 becomes -3,000; in the All view they keep their sign but are
                    ' drawn blue; every other case shows NYK_KIN as is.
                    If m_Joken.Taisyo = MDL_LU31_001.Taisyo.Mae And CInt(PI_row("NYUDEN_SYU_FL")) = 2 Then
                        .Cells(i_pos + 1, 10).Value = CDec(PI_row("NYK_KIN")) * -1
                    ElseIf m_Joken.Taisyo = MDL_LU31_001.Taisyo.All And CInt(PI_row("NYUDEN_SYU_FL")) = 2 Then
                        .Cells(i_pos + 1, 10).ForeColor = Color.Blue
                        .Cells(i_pos + 1, 10).Value = PI_row("NYK_KIN")
                    Else
                        .Cells(i_pos + 1, 10).Value = PI_row("NYK_KIN")      '消込額
                    End If

                    .Cells(i_pos + 1, C_DSN_COLS_KESINASI_ZANNASI).Text = CStr(PI_row("BIKOU"))                         '摘要
                    If CInt(PI_row("CHECK_MK")) = 1 Then .Cells(i_pos + 1, 14).Text = "○"
                    .Cells(i_pos + 1, C_DSN_COLS_KESIARI).Value = PI_row("DATA_NO")
                End If

                '伝票計出力
                If m_Joken.DenKei = MDL_LU31_001.DenpyoKei.Meisai Then

                    ' Balances are written only on the row flagged as the voucher's last line, and
                    ' only when the voucher-total option is Meisai; on other lines column 11 stays
                    ' empty.
                    If CStr(PI_row("LAST_LINE")) = "1" Then
                        ' GENKAKE_FL picks which local total receives this voucher's amount: 1
                        ' fills cUristart_G, 3 fills cZZKesika_G, and any other value leaves both
                        ' at 0. For example URI_ZEIOFF 10,000 plus URI_ZEI 1,000 gives 11,000;
                        ' Denpyo mode uses URI_IKKATUZEI instead of URI_ZEI.
                        If CInt(PI_row("GENKAKE_FL")) = 1 Then
                            If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                                cUristart_G = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_IKKATUZEI"))
                            Else
                                cUristart_G = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_ZEI"))
                            End If
                        ElseIf CInt(PI_row("GENKAKE_FL")) = 3 Then
                            If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Denpyo Then
                                cZZKesika_G = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_IKKATUZEI"))
                            Else
                                cZZKesika_G = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_ZEI"))
                            End If
                        End If

                        ' With chkToksk_Out set no balance is written. Otherwise the upper row of
                        ' column 11 holds the Mae balance and the lower row the Uri balance, each
                        ' built from the running m_denKei totals plus or minus this voucher's
                        ' amount and NYK_KIN, chosen by a sign field of 1 or -1; any other sign
                        ' shows only the starting balance.
                        If m_Joken.chkToksk_Out = False Then
                            If m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                                ' The All view writes both balances, with URIK_FUGO steering the
                                ' lower row and MUKE_FUGO the upper row.
                                If CInt(PI_row("URIK_FUGO")) = 1 Then
                                    'デフォルト、全合計はASSI_URIから
                                    .Cells(i_pos + 1, 11).Value = m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin + cUristart_G + CDec(PI_row("NYK_KIN"))

                                    If CInt(PI_row("MUKE_FUGO")) = 1 Then
                                        ' For example, MaeStartZan 5,000, MaeZeikomi 0, MaeNykKin
                                        ' 2,000, cZZKesika_G 0 and NYK_KIN 1,000 give 8,000 with
                                        ' sign 1. MaeNykKin already carries each earlier line's sign, so
                                        ' with sign -1 the result is 5,000 + 2,000 - 1,000 = 6,000.
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin + cZZKesika_G + CDec(PI_row("NYK_KIN"))
                                    ElseIf CInt(PI_row("MUKE_FUGO")) = -1 Then
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin - cZZKesika_G - CDec(PI_row("NYK_KIN"))
                                    Else
                                        '残高の符号が無い場合、金額はそのままの値
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan
                                    End If
                                ElseIf CInt(PI_row("URIK_FUGO")) = -1 Then
                                    '貸方の残高がある場合
                                    .Cells(i_pos + 1, 11).Value = m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin - cUristart_G - CDec(PI_row("NYK_KIN"))

                                    If CInt(PI_row("MUKE_FUGO")) = 1 Then
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin + cZZKesika_G + CDec(PI_row("NYK_KIN"))
                                    ElseIf CInt(PI_row("MUKE_FUGO")) = -1 Then
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin - cZZKesika_G - CDec(PI_row("NYK_KIN"))
                                    Else
                                        '残高の符号が無い場合、金額はそのままの値
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan
                                    End If
                                Else
                                    .Cells(i_pos + 1, 11).Value = m_denKei.UriStartZan
                                    If CInt(PI_row("MUKE_FUGO")) = 1 Then
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin + cZZKesika_G + CDec(PI_row("NYK_KIN"))
                                    ElseIf CInt(PI_row("MUKE_FUGO")) = -1 Then
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin - cZZKesika_G - CDec(PI_row("NYK_KIN"))
                                    Else
                                        '残高の符号が無い場合、金額はそのままの値
                                        .Cells(i_pos, 11).Value = m_denKei.MaeStartZan
                                    End If
                                End If
                            ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                                'デフォルト、前受分はZZZANNASIから
                                If CInt(PI_row("MUKE_FUGO")) = 1 Then
                                    ' The Mae view writes only the upper-row balance and leaves
                                    ' the Uri row empty.
                                    .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin + cZZKesika_G + CDec(PI_row("NYK_KIN"))
                                ElseIf CInt(PI_row("MUKE_FUGO")) = -1 Then
                                    .Cells(i_pos, 11).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeNykKin - cZZKesika_G - CDec(PI_row("NYK_KIN"))
                                Else
                                    '残高の符号が無い場合、金額はそのままの値
                                    .Cells(i_pos, 11).Value = m_denKei.MaeStartZan
                                End If
                            ElseIf CInt(PI_row("URIK_FUGO")) = 1 Then
                                '売上分はUriStartZanから
                                .Cells(i_pos + 1, 11).Value = m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin + cUristart_G + CDec(PI_row("NYK_KIN"))
                            ElseIf CInt(PI_row("URIK_FUGO")) = -1 Then
                                ' For example UriStartZan 50,000, zero running totals, cUristart_G
                                ' 11,000 and NYK_KIN 0 give 50,000 - 11,000 = 39,000.
                                .Cells(i_pos + 1, 11).Value = m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin - cUristart_G - CDec(PI_row("NYK_KIN"))

                            Else
                                '残高の符号が無い場合
                                .Cells(i_pos + 1, 11).Value = m_denKei.UriStartZan

                            End If
                        End If
                    End If
                End If

            End With 'spdMain.ActiveSheet

            ' Reached only when every cell write succeeded.
            AddRowMeisai = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with this form's
            ' type and AddRowMeisai; the return value stays -255.
            Dim objT As New StackTrace()
            Dim objF As StackFrame = objT.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objF.GetMethod.ReflectedType.ToString & vbCrLf & objF.GetMethod.Name
        End Try

    End Function
#End Region

#Region "合計行の追加"
    ''' <summary>
    ''' Writes a total block into two new rows: with PI_AllKei True it uses the customer totals
    ''' m_tokKei in the total colours, otherwise the voucher totals m_denKei in blue text.
    ''' </summary>
    Private Function AddRowKei(ByVal PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim i_pos As Integer
        Dim prmKei As KeiStruct
        AddRowKei = -255
        Try
            PO_ErrMsg = ""
            With spdMain.ActiveSheet
                If AddSpdRow(PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' Same upper and lower row pair as in AddRowMeisai.
                i_pos = .RowCount - 2

                '背景色の変更
                If PI_AllKei Then
                    'データタイプによる色の変更
                    .Cells(i_pos, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    ' The range runs from the upper row to the last row across every column, so
                    ' both rows of the block are coloured.
                    .Cells(i_pos, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                End If

                If PI_AllKei Then
                    prmKei = m_tokKei
                Else
                    prmKei = m_denKei
                End If

                If Not PI_AllKei Then
                    ' Voucher totals are told apart from detail lines by blue text over both rows.
                    .Cells(i_pos, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Blue
                End If

                .Cells(i_pos, C_DSN_COLS_KESIARI).Value = prmKei.DataType
                ' Customer totals always show the tax and amount section, while voucher totals
                ' show it only for data type "5".
                If PI_AllKei Or prmKei.DataType = "5" Then
                    ' Nasi writes no tax cell; DenUti shows the sum in parentheses, e.g. UriZei
                    ' 1,000, MaeZei 0 and GenZei 500 give "(1,500)", any other flag "1,500".
                    If prmKei.TaxProcFl <> FKDef.genmTaxProcFl.Nasi Then
                        If prmKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                            .Cells(i_pos, 8).Value = "(" & Format(prmKei.UriZei + prmKei.MaeZei + prmKei.GenZei, "#,##0") & ")" '消費税額
                        Else
                            .Cells(i_pos, 8).Value = Format(prmKei.UriZei + prmKei.MaeZei + prmKei.GenZei, "#,##0") '消費税額
                        End If
                    End If

                    '消込タイプ1現金でも残高がある場合
                    If prmKei.Genkake_Fl = 1 Then
                        ' The marker after the date shows that the voucher was also cleared on
                        ' other dates.
                        If prmKei.ExistOtherKesiYmd Then
                            .Cells(i_pos, 12).Value = Com06.Com06_DayFmt(prmKei.KesiYmd) & "他"    '消込年月日
                        Else
                            .Cells(i_pos, 12).Value = Com06.Com06_DayFmt(prmKei.KesiYmd)    '消込年月日
                        End If
                    End If
                End If

                If PI_AllKei Then
                    ' Customer totals show only the total name, while voucher totals also carry
                    ' the voucher number in brackets.
                    .Cells(i_pos + 1, 2).Value = "＊　" & prmKei.KeiNm & "計　＊"              '摘要
                Else
                    .Cells(i_pos + 1, 2).Value = "＊　" & prmKei.KeiNm & " (" & prmKei.DenNo & ")計　＊"              '摘要
                End If

                If PI_AllKei Or prmKei.DataType = "5" Then
                    ' DenUti shows the tax-included sum; other flags show the tax-excluded sum.
                    If prmKei.TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
                        .Cells(i_pos + 1, 8).Value = prmKei.UriZeikomi + prmKei.MaeZeikomi + prmKei.GenZeikomi          '請求金額計
                    Else
                        .Cells(i_pos + 1, 8).Value = prmKei.UriZeiOff + prmKei.MaeZeiOff + prmKei.GenZeiOff          '請求金額計
                    End If
                    ' A remaining uncleared amount of 0 leaves column 12 empty.
                    If prmKei.MiKesiKin <> 0 Then
                        .Cells(i_pos + 1, 12).Value = prmKei.MiKesiKin           '未消込残
                    End If
                    ' Tax-excluded plus tax, whatever the flag, e.g. 10,000 + 1,000 = 11,000.
                    .Cells(i_pos + 1, 9).Value = (prmKei.UriZeiOff + prmKei.MaeZeiOff + prmKei.GenZeiOff) + (prmKei.UriZei + prmKei.MaeZei + prmKei.GenZei)
                End If

                ' Skipped only when UrikakeUri and MaeukeUri are both False and GenkinUri is True.
                If m_Joken.UrikakeUri = True OrElse m_Joken.MaeukeUri = True OrElse m_Joken.GenkinUri = False Then
                    ' Customer totals always get the cleared amount; voucher totals only for data
                    ' type "6".
                    If PI_AllKei Or prmKei.DataType = "6" Then

                        If prmKei.Genkake_Fl = 1 Then            '消込タイプ1　現金
                            ' Only Nyuden_Syu_FL 2 and 0 write column 10; any other value leaves
                            ' it empty.
                            If prmKei.Nyuden_Syu_FL = 2 Then '前受売上
                                If m_Joken.Taisyo = Taisyo.Mae Then '前受
                                    .Cells(i_pos + 1, 10).Value = prmKei.MaeFuriNykKin           '消込額（計）
                                ElseIf m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                                    .Cells(i_pos + 1, 10).ForeColor = Color.Blue
                                    .Cells(i_pos + 1, 10).Value = prmKei.MaeFuriNykKin * -1           '消込額（計）
                                Else
                                    .Cells(i_pos + 1, 10).Value = prmKei.MaeFuriNykKin * -1           '消込額（計）
                                End If
                            ElseIf prmKei.Nyuden_Syu_FL = 0 Then
                                '売上額を表示
                                .Cells(i_pos + 1, 10).Value = prmKei.UriNykKin * -1           '消込額（計）
                            End If
                        ElseIf prmKei.Genkake_Fl = 3 Then
                            .Cells(i_pos + 1, 10).Value = prmKei.MaeNykKin           '消込額（計）
                        Else
                            ' For example UriNykKin 3,000, MaeNykKin 500 and MaeFuriNykKin 200
                            ' give -3,000 + 500 - 200 = -2,700 here and in the final branch, but
                            ' -2,300 in the Mae view, which adds the transfer.
                            If m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                                'データタイプ「７＝伝票計」のとき、前前受消込額を含めた値を表示（内訳は明細に表示）
                                .Cells(i_pos + 1, 10).Value = prmKei.UriNykKin * -1 + prmKei.MaeNykKin - prmKei.MaeFuriNykKin           '消込額（計）
                            ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                                'データタイプ「７＝伝票計」のとき、前前受消込額を含めた値を表示（内訳は明細に表示）
                                .Cells(i_pos + 1, 10).Value = prmKei.UriNykKin * -1 + prmKei.MaeNykKin + prmKei.MaeFuriNykKin           '消込額（計）
                            Else
                                .Cells(i_pos + 1, 10).Value = prmKei.UriNykKin * -1 + prmKei.MaeNykKin - prmKei.MaeFuriNykKin           '消込額（計）
                            End If
                        End If

                    End If
                End If

                If m_Joken.UrikakeUri = True OrElse m_Joken.MaeukeUri = True OrElse m_Joken.GenkinUri = False Then
                    ' The All view writes both balances, Mae only the upper row and the other view
                    ' only the lower row.
                    If m_Joken.chkToksk_Out = False Then
                        If m_Joken.Taisyo = MDL_LU31_001.Taisyo.All Then
                            .Cells(i_pos + 1, 11).Value = prmKei.UriStartZan + prmKei.UriZeikomi + prmKei.UriNykKin + prmKei.MaeFuriNykKin         '残高（計）
                            ' For example MaeStartZan 5,000, MaeZeikomi 1,000, MaeNykKin 0 and
                            ' MaeFuriNykKin 200 give 5,000 - 1,000 + 0 + 200 = 4,200.
                            .Cells(i_pos, 11).Value = prmKei.MaeStartZan - prmKei.MaeZeikomi + prmKei.MaeNykKin + prmKei.MaeFuriNykKin         '残高（計）
                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                            .Cells(i_pos, 11).Value = prmKei.MaeStartZan - prmKei.MaeZeikomi + prmKei.MaeNykKin + prmKei.MaeFuriNykKin         '残高（計）
                        Else
                            .Cells(i_pos + 1, 11).Value = prmKei.UriStartZan + prmKei.UriZeikomi + prmKei.UriNykKin + prmKei.MaeFuriNykKin         '残高（計）
                        End If
                    End If
                End If

                ' The lower row's key cell holds the total's data number, pairing with its data
                ' type on the upper row.
                .Cells(i_pos + 1, C_DSN_COLS_KESIARI).Value = prmKei.DataNo
            End With

            ' Reached only when every cell write succeeded.
            AddRowKei = 0

        Catch ex As Exception
            ' Same message build as in AddRowMeisai, naming AddRowKei; the return value stays
            ' -255.
            Dim objT As New StackTrace()
            Dim objF As StackFrame = objT.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objF.GetMethod.ReflectedType.ToString & vbCrLf & objF.GetMethod.Name
        End Try

    End Function
#End Region

End Class
