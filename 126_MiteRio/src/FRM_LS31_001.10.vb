' Writes one detail record from a DataRow into the report sheet held by XlsxReport1, at the row
' stored in m_xlsOutRowCount. Records whose DATA_TYPE is "1" fill the goods, quantity, price and
' tax columns; all other records fill the payment column instead. On the last line of a slip in
' detail mode, it also writes running balances from totals kept in m_denKei. After the cells are
' filled, PrintKeisen draws the rule lines, and only then does the row pointer move forward by
' m_Design_Rows. The outcome is an integer code plus an error message, so failures never raise an
' exception to the caller.
Option Explicit On

Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LS31_001

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 once the row is written and PrintKeisen succeeds, and -255 otherwise. PI_row is
    ''' only read here. Cells are addressed by their template names, with RowIdx as the row offset,
    ''' and m_denKei values are read but never updated, apart from LineSu.
    ''' </summary>
    Private Function PrintRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        Dim IntAns As Integer = -255
        Try
            ' Cleared first, so the message is empty on success and also when PrintKeisen fails,
            ' since that path sets no text.
            PO_ErrMsg = ""

            '出力中のExcel操作オブジェクト
            With XlsxReport1

                '改ページ判定
                Dim bolKai As Boolean = KaiPage(False, False)

                '出力するセルの行No
                Dim RowIdx As Integer = m_xlsOutRowCount

                '伝票計小計行カウント
                m_denKei.LineSu += 1

                'データ区分が単価１の出力
                If CStr(PI_row("DATA_TYPE")) = "1" Then

                    ' LineSu has just been incremented, so it equals 1 only on the first row of a
                    ' slip; the date is therefore printed on that row and on any row where KaiPage
                    ' returned True.
                    If m_denKei.LineSu = 1 Or bolKai Then
                        .Cell("**伝票日付", 0, RowIdx).Value = Com06_DayFmt(PI_row("DEN_YMD"))   '伝票日付
                    End If

                    .Cell("**行No", 0, RowIdx).Value = CStr(PI_row("LINE_NO"))                        '行No
                    .Cell("**商品コード", 0, RowIdx).Value = CStr(PI_row("HIN_CD"))                   '商品コード
                    .Cell("**規格・型番", 0, RowIdx).Value = CStr(PI_row("KIKAKU"))                   '規格・型番

                    'ロット連番
                    If CInt(PI_row("LOT_RENBAN")) <> 0 Then
                        ' A LOT_RENBAN of 0 leaves this cell blank rather than printing "0".
                        .Cell("**ロット連番", 0, RowIdx).Value = CStr(PI_row("LOT_RENBAN")) '**ロット連番
                    End If

                    .Cell("**重量", 0, RowIdx).Attr.Format = gstrFmtJurSyosuDisp    '重量
                    .Cell("**重量", 0, RowIdx).Value = PI_row("JUR")    '重量
                    .Cell("**重量単位名", 0, RowIdx).Value = CStr(PI_row("JUR_TANI_NM"))               '重量単位名

                    ' Rows with LINE_NO at or above gunyTAX_LAST_LINE_NO get an empty cost-price
                    ' class. Other rows show 重量 when G_TANKA_FL is "K", and 数量 for any other
                    ' value.
                    If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                        .Cell("**原単価区分名", 0, RowIdx).Value = ""                           '原単価区分名
                    Else
                        Dim ghensign As String = PI_row("G_TANKA_FL")
                        If ghensign = "K" Then
                            .Cell("**原単価区分名", 0, RowIdx).Value = "重量"   '原単価区分名
                        Else
                            .Cell("**原単価区分名", 0, RowIdx).Value = "数量"   '原単価区分名
                        End If
                    End If

                    ' Joins the tax class name and the rate with a space, and drops the rate when
                    ' it is zero. For example, SIR_KAZEI_RM "課税" with SIR_ZEIRIT 10 gives "課税
                    ' 10%", while a rate of 0 gives "課税 " with a trailing space.
                    .Cell("**課税区分", 0, RowIdx).Value = CStr(PI_row("SIR_KAZEI_RM")) & " " _
                        & If(CInt(PI_row("SIR_ZEIRIT")) = 0, "", CStr(PI_row("SIR_ZEIRIT")) & "%") '課税区分

                    ' Only LINE_NO 1 fills this cell. With Cyokusosaki it shows the
                    ' direct-delivery name; otherwise it shows the trimmed supplier code and name,
                    ' joined by a space.
                    If m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki Then
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cell("**直送先名１", 0, RowIdx).Value = CStr(PI_row("CHOKUSO_NM1")) 'ｺﾒﾝﾄ
                        End If
                    Else
                        If CInt(PI_row("LINE_NO")) = 1 Then
                            .Cell("**直送先名１", 0, RowIdx).Value = Trim(PI_row("SIRSK_CD")) & " " _
                            & Trim(PI_row("SIRSK_RM")) 'ｺﾒﾝﾄ
                        End If
                    End If

                    ' Follows the same rule as the slip date, so the slip number appears once per
                    ' slip and again after a page break.
                    If m_denKei.LineSu = 1 Or bolKai Then
                        .Cell("**伝票No", 0, RowIdx).Value = CStr(PI_row("DEN_NO"))                   '伝票No
                    End If

                    .Cell("**伝区", 0, RowIdx).Value = CStr(PI_row("DENKU_RM"))                    '伝区
                    .Cell("**品名", 0, RowIdx).Value = CStr(PI_row("HIN_NM1"))                        '品名名称

                    .Cell("**ロットNo", 0, RowIdx).Value = CStr(PI_row("LOT_NO")).Trim '**ロットNo

                    .Cell("**数量", 0, RowIdx).Attr.Format = gstrFmtSurSyosuDisp        '数量
                    .Cell("**数量", 0, RowIdx).Value = PI_row("SUR")        '数量
                    .Cell("**単位名", 0, RowIdx).Value = CStr(PI_row("TANI_NM"))               '単位名
                    .Cell("**単価", 0, RowIdx).Attr.Format = gstrFmtTankaSyosuDisp                                    '単価
                    .Cell("**単価", 0, RowIdx).Value = PI_row("TANKA")                                    '単価

                    '課税計算区分 = 2, 9
                    If CInt(PI_row("TAX_PROC_FL")) = 2 Or CInt(PI_row("TAX_PROC_FL")) = 9 Then
                        ' When TAX_PROC_FL is 2 or 9, only the amount is printed and no tax cell
                        ' is written, whatever tax calculation method is selected.
                        .Cell("**仕入金額", 0, RowIdx).Attr.Format = "#,##0" '仕入金額
                        .Cell("**仕入金額", 0, RowIdx).Value = CDec(PI_row("SIR_KIN")) '仕入金額
                    Else
                        ' In every other case, the tax calculation method decides whether a row
                        ' shows the amount, the tax, or both.
                        Select Case m_Joken.ZeiSyutuHou
                            Case FKDef.genmZeiSansyutu.Denpyo
                                ' With Denpyo, the last tax line shows the lump-sum tax and every
                                ' other line shows only the amount.
                                If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then       '最終行
                                    .Cell("**仕入税", 0, RowIdx).Attr.Format = "#,##0" '仕入税
                                    .Cell("**仕入税", 0, RowIdx).Value = PI_row("SIR_IKKATUZEI") '仕入税
                                Else
                                    .Cell("**仕入金額", 0, RowIdx).Attr.Format = "#,##0" '仕入金額
                                    .Cell("**仕入金額", 0, RowIdx).Value = CDec(PI_row("SIR_KIN")) '仕入金額
                                End If
                            ' For any method other than Denpyo, the tax-total row shows only
                            ' SIR_ZEI, while ordinary rows show both their own tax and their
                            ' amount.
                            Case Else
                                If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then       '最終行
                                    .Cell("**仕入税", 0, RowIdx).Attr.Format = "#,##0" '仕入税
                                    If CInt(PI_row("TAX_PROC_FL")) = 0 Then
                                        .Cell("**仕入税", 0, RowIdx).Value = PI_row("SIR_ZEI")
                                    Else
                                        .Cell("**仕入税", 0, RowIdx).Value = PI_row("SIR_ZEI")
                                    End If
                                Else
                                    .Cell("**仕入税", 0, RowIdx).Attr.Format = "#,##0" '仕入税
                                    .Cell("**仕入税", 0, RowIdx).Value = PI_row("SIR_ZEI") '仕入税
                                    .Cell("**仕入金額", 0, RowIdx).Attr.Format = "#,##0" '仕入金額
                                    .Cell("**仕入金額", 0, RowIdx).Value = CDec(PI_row("SIR_KIN")) '仕入金額
                                End If
                        End Select
                    End If

                    ' Uses the slip-level Genkake_Fl held in m_denKei, not the row's GENKAKE_FL.
                    ' The unreconciled amount is KESI_TAISYO minus KESI_KIN; for example, 10000 -
                    ' 4000 prints 6000, and a difference of 0 leaves the cell blank.
                    If m_denKei.Genkake_Fl = 1 AndAlso CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) <> 0 Then
                        .Cell("**未消込額", 0, RowIdx).Attr.Format = "#,##0"
                        .Cell("**未消込額", 0, RowIdx).Value = CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) '未消込額
                    End If

                    .Cell("**備考", 0, RowIdx).Value = CStr(PI_row("BIKOU")) '備考

                    ' CHECK_MK equal to 1 prints a circle; any other value leaves the mark cell
                    ' empty.
                    If CType(PI_row("CHECK_MK"), Integer) = 1 Then
                        .Cell("**マーク", 0, RowIdx).Value = "○"    '**マーク
                    End If
                Else
                    'データ区分が単価２の出力

                    If m_denKei.LineSu = 1 Or bolKai Then
                        ' This branch handles non-"1" records and uses the same
                        ' first-line-or-page-break rule for the date and slip number.
                        .Cell("**伝票日付", 0, RowIdx).Value = Com06_DayFmt(PI_row("DEN_YMD")) '伝票日付
                    End If

                    .Cell("**行No", 0, RowIdx).Value = CStr(PI_row("LINE_NO"))                        '行No
                    .Cell("**商品コード", 0, RowIdx).Value = CStr(PI_row("HIN_CD"))                   '商品コード
                    .Cell("**規格・型番", 0, RowIdx).Value = CStr(PI_row("KIKAKU"))                   '規格・型番

                    If m_denKei.LineSu = 1 Or bolKai Then
                        .Cell("**伝票No", 0, RowIdx).Value = CStr(PI_row("DEN_NO"))                   '伝票No
                    End If

                    .Cell("**伝区", 0, RowIdx).Value = CStr(PI_row("DENKU_RM"))                       '伝区
                    .Cell("**品名", 0, RowIdx).Value = CStr(PI_row("HIN_NM1"))                        '品名名称

                    ' Only when Taisyo is Mae and SHADEN_SYU_FL is 2 is the sign reversed, so
                    ' SHA_KIN 5000 prints as -5000. Every other combination prints SHA_KIN
                    ' unchanged.
                    If m_Joken.Taisyo = MDL_LS31_001.Taisyo.Mae And CInt(PI_row("SHADEN_SYU_FL")) = 2 Then
                        .Cell("**支払額", 0, RowIdx).Attr.Format = "#,##0"
                        .Cell("**支払額", 0, RowIdx).Value = CDec(PI_row("SHA_KIN")) * -1  '**支払額
                    ElseIf m_Joken.Taisyo = MDL_LS31_001.Taisyo.All And CInt(PI_row("SHADEN_SYU_FL")) = 2 Then
                        .Cell("**支払額", 0, RowIdx).Attr.Format = "#,##0"
                        .Cell("**支払額", 0, RowIdx).Value = PI_row("SHA_KIN") '**支払額
                    Else
                        .Cell("**支払額", 0, RowIdx).Attr.Format = "#,##0"
                        .Cell("**支払額", 0, RowIdx).Value = PI_row("SHA_KIN") '**支払額
                    End If

                    .Cell("**備考", 0, RowIdx).Value = CStr(PI_row("BIKOU")) '備考

                    If CInt(PI_row("CHECK_MK")) = 1 Then
                        .Cell("**マーク", 0, RowIdx).Value = "○" '**マーク
                    End If

                End If

                '残高欄は"明細"指定時のみ
                If m_Joken.DenKei = MDL_LS31_001.DenpyoKei.Meisai Then

                    ' Balances are written only on a row whose LAST_LINE is "1", which gives one
                    ' balance per slip, and only in Meisai mode.
                    If CStr(PI_row("LAST_LINE")) = "1" Then

                        '＜残高欄計算＞
                        Dim Genkake As Decimal
                        ' Decimal locals start at 0, so when GENKAKE_FL is neither 1 nor 3, both
                        ' slip amounts add nothing to the balance formulas below.
                        Dim GenOff As Decimal
                        ' GENKAKE_FL 1 feeds the payable amount (Genkake) and 3 feeds the prepaid
                        ' amount (GenOff). Each is the tax-excluded amount plus either the
                        ' lump-sum tax or the line tax.
                        If CInt(PI_row("GENKAKE_FL")) = 1 Then

                            '買掛残高に加減算
                            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                                ' With Denpyo the slip's lump-sum tax is added instead of the
                                ' per-line tax.
                                Genkake = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_IKKATUZEI"))
                            Else
                                ' For example, SIR_ZEIOFF 10000 with SIR_ZEI 1000 gives Genkake
                                ' 11000.
                                Genkake = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_ZEI"))
                            End If

                        ElseIf CInt(PI_row("GENKAKE_FL")) = 3 Then

                            '前払残高に加減算
                            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                                GenOff = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_IKKATUZEI"))
                            Else
                                GenOff = CDec(PI_row("SIR_ZEIOFF")) + CDec(PI_row("SIR_ZEI"))
                            End If

                        End If

                        ' When chkSirsk_Out is set, no balance cells are written at all.
                        If Not m_Joken.chkSirsk_Out Then

                            ' With Taisyo All, both balances are printed. A sign flag of 1 adds
                            ' the slip amount and SHA_KIN to the running totals, -1 subtracts
                            ' them, and any other value prints only the starting balance.
                            If m_Joken.Taisyo = MDL_LS31_001.Taisyo.All Then

                                If CInt(PI_row("KAIK_FUGO")) = 1 Then
                                    ' Worked example: KaiStartZan 50000, SirZeikomi 20000,
                                    ' KaiShaKin -5000, Genkake 11000 and SHA_KIN 0 give 76000.
                                    ' With KAIK_FUGO -1, the same values give 50000 + 20000 - 5000
                                    ' - 11000 - 0 = 54000.
                                    .Cell("**残高_買掛", 0, RowIdx).Value = m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin + Genkake + CDec(PI_row("SHA_KIN"))
                                    If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + GenOff + CDec(PI_row("SHA_KIN"))

                                    ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - GenOff - CDec(PI_row("SHA_KIN"))

                                    Else
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan
                                    End If
                                ElseIf CInt(PI_row("KAIK_FUGO")) = -1 Then
                                    .Cell("**残高_買掛", 0, RowIdx).Value = m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin - Genkake - CDec(PI_row("SHA_KIN"))
                                    If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + GenOff + CDec(PI_row("SHA_KIN"))

                                    ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - GenOff - CDec(PI_row("SHA_KIN"))
                                    Else
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan
                                    End If
                                Else
                                    ' A KAIK_FUGO other than 1 or -1 ignores the accumulated
                                    ' totals and this slip, and shows KaiStartZan alone.
                                    .Cell("**残高_買掛", 0, RowIdx).Value = m_denKei.KaiStartZan
                                    If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + GenOff + CDec(PI_row("SHA_KIN"))

                                    ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - GenOff - CDec(PI_row("SHA_KIN"))

                                    Else
                                        .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan
                                    End If
                                End If

                            Else
                                ' With any other Taisyo, only one balance column is filled: Mae
                                ' fills the prepaid balance, and every other value fills the
                                ' payable balance.
                                Select Case m_Joken.Taisyo
                                    Case MDL_LS31_001.Taisyo.Mae

                                        If CInt(PI_row("MHAR_FUGO")) = 1 Then
                                            .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin + GenOff + CDec(PI_row("SHA_KIN"))

                                        ElseIf CInt(PI_row("MHAR_FUGO")) = -1 Then
                                            .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan + m_denKei.MaeZeikomi + m_denKei.MaeShaKin - GenOff - CDec(PI_row("SHA_KIN"))

                                        Else
                                            .Cell("**残高_前払", 0, RowIdx).Value = m_denKei.MaeStartZan
                                        End If
                                    Case Else

                                        If CInt(PI_row("KAIK_FUGO")) = 1 Then
                                            .Cell("**残高_買掛", 0, RowIdx).Value = m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin + Genkake + CDec(PI_row("SHA_KIN"))

                                        ElseIf CInt(PI_row("KAIK_FUGO")) = -1 Then
                                            .Cell("**残高_買掛", 0, RowIdx).Value = m_denKei.KaiStartZan + m_denKei.SirZeikomi + m_denKei.KaiShaKin - Genkake - CDec(PI_row("SHA_KIN"))

                                        Else
                                            .Cell("**残高_買掛", 0, RowIdx).Value = m_denKei.KaiStartZan
                                        End If
                                End Select

                            End If


                        End If


                    End If
                End If

            End With

            '罫線印刷
            If PrintKeisen() < 0 Then
                ' The jump lands on the label inside the Try block, which skips the row advance
                ' and the success code. IntAns stays -255 and PO_ErrMsg stays empty.
                GoTo Err_Exit
            End If

            ' Moves the pointer past this row's block so the next call writes below it. Because
            ' this runs only on success, a failed row leaves the pointer where it was.
            m_xlsOutRowCount += m_Design_Rows

            IntAns = 0
' Reaching this label simply ends the Try block normally, returning whatever IntAns holds.
Err_Exit:
        Catch ex As Exception
            ' The StackTrace is created inside the handler, so frame 0 is this method, not the
            ' place where the exception arose. The message therefore names this class and method.
            Dim trace As StackTrace
            trace = New StackTrace
            Dim frame As StackFrame
            frame = trace.GetFrame(0)

            ' The message is the exception text, a blank line, then the type name and the method
            ' name, each on its own line.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString & vbCrLf & frame.GetMethod.Name
        End Try

        ' Callers should treat any non-zero value as failure and read PO_ErrMsg, which may be
        ' empty.
        Return IntAns

    End Function

End Class
