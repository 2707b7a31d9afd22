' Writes the product inventory list to an Excel workbook through the XlsxReport1 report component,
' one group of stock rows at a time, and also handles the component's error event and a
' product-code range check. PrintData drives the run: for each group it fetches rows with
' GetZaikoGroup, lets KaiPage start a new page, fills the detail cells, and adds each row into a
' group subtotal and a grand total. PrintTotalLine prints a bold total block through the same
' KaiPage and PrintKeisen steps, and PrintKeisen draws the borders of the current block. These
' methods share m_xlsOutRowCount, the row offset within the current page: KaiPage resets it to
' zero on a break, and each printed block advances it by m_Design_Rows. They also share
' m_outPageCount, where zero means no page header has been written yet.
Partial Public Class FRM_LZ11_001
    Inherits MiteRio.FRM_COM01_001

#Region "Constants"
#End Region

    ''' <summary>
    ''' Returns 0 only when every group has been printed and the With block ends normally. A
    ''' negative GetZaikoGroup or PrintKeisen result, a cancel from the progress form, or an
    ''' exception leaves the result at -255. Messages are shown here in a message box, so callers
    ''' only need the return code.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim [mE] As String = ""
        Dim PrintRow As Integer
        ' Stays -255 unless the end of the With block is reached, because every GoTo to the exit
        ' label jumps past the assignment of 0.
        Dim rc As Integer = -255
        Dim GroupNm As String = ""
        ' Index of the last group row; it stays 0 when there is no group set, so the loop below
        ' still makes one pass.
        Dim ListMaxNo As Integer
        Dim drw() As DataRow = New DataRow() {}
        ' tT collects the subtotal of the current group and is cleared after each subtotal line;
        ' gT runs across all groups for the grand total.
        Dim tT As typTotal = New typTotal
        Dim gT As typTotal = New typTotal
        ' When True, the next detail row forces a page break in KaiPage. It is raised for every
        ' group after the first, so each later group starts on a new page.
        Dim KaiPageFl As Boolean = False
        ' Numeric columns that get the same font, size and right alignment on every detail row and
        ' total row.
        Dim TotalTargetCols() As String = New String() {"**単価", "**繰越数量", "**繰越重量",
                                                        "**仕入数量", "**仕入重量", "**売上数量", "**売上重量",
                                                        "**入出庫等数量", "**入出庫等重量", "**残高数量", "**残高重量",
                                                        "**残高金額"}
        Dim fSize As Integer
        Dim HinBnrTitle As String = ""
        Try
            'スプレッドの分類名タイトル取得
            Select Case m_Joken.TargetHinBnr
                ' Picks the heading for the product class level chosen in the conditions; a value
                ' outside 1 to 6 leaves the heading empty.
                Case 1
                    HinBnrTitle = gstrHIN_BNR1
                Case 2
                    HinBnrTitle = gstrHIN_BNR2
                Case 3
                    HinBnrTitle = gstrHIN_BNR3
                Case 4
                    HinBnrTitle = gstrHIN_BNR4
                Case 5
                    HinBnrTitle = gstrHIN_BNR5
                Case 6
                    HinBnrTitle = gstrHIN_BNR6
            End Select
            With XlsxReport1
                ' Sets up the progress form bar before the loop; CountUp below advances it once
                ' per group.
                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)
                '２ Excelファイル設定 
                .FileName = gstrXlsDirNm & "\\FkHb_ListFmtLZ11_商品在庫一覧表.xlsx"
                '５ 帳票開始
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "商品在庫一覧表")
                '    入出力ファイル設定
                .Report.File()
                '６ ページ設定（ブック）開始
                .Page.Start(m_Design_SheetNm, "1")
                'ページ単位で印刷する行、印刷してはいけない行設定
                .Page.Repeat(1, m_Design_PageRow)
                ' Both counters start at zero: the row offset for the first block, and the page
                ' count that makes the first group with data write the page header.
                m_xlsOutRowCount = 0
                m_outPageCount = 0

                If m_dsGroup Is Nothing Then
                    ListMaxNo = 0
                Else
                    ' With no group rows this is -1, so the loop is skipped, nothing is written to
                    ' the started page and no grand total is printed.
                    ListMaxNo = m_dsGroup.Tables(0).Rows.Count - 1
                End If
                '明細
                For j As Integer = 0 To ListMaxNo
                    'データテーブル(m_ds.Tables(j))から１レコードづつ取得
                    If GetZaikoGroup(j, drw) < 0 Then GoTo LABEL_PrintData_ExitTry
                    ' Set before knowing whether the group has rows, so an empty group still
                    ' leaves the flag raised for the next group's first row.
                    If j <> 0 Then KaiPageFl = True
                    '指定されたグループのデータがある場合
                    If drw.Length <> 0 Then
                        If m_dsGroup Is Nothing Then
                            GroupNm = ""
                        Else
                            GroupNm = ""
                            ' The group name is built from columns 2, 4, 6 and so on of the group
                            ' row, each trimmed and joined with an underscore. For example, values
                            ' A, B, X, C, Y give X_Y. Columns 0 and 1 and all odd columns are
                            ' skipped.
                            For i As Integer = 0 To m_dsGroup.Tables(0).Columns.Count - 1
                                If i > 1 Then
                                    If i Mod 2 = 0 Then
                                        If GroupNm = "" Then
                                            GroupNm &= CStr(m_dsGroup.Tables(0).Rows(j)(i)).Trim()
                                        Else
                                            GroupNm &= "_" & CStr(m_dsGroup.Tables(0).Rows(j)(i)).Trim()
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' Runs only for the first group that has rows and writes the page header
                        ' once; later pages get their header from KaiPage.
                        If m_outPageCount = 0 Then
                            '最初の１ページ目．初期設定
                            m_outPageCount = 1

                            '    データの出力
                            .Cell("**処理会社").Value = "会社：" & gstrKaiRyk
                            .Cell("**条件").Value = m_prtJoken.ToString()

                            .Cell("**分類名タイトル").Value = HinBnrTitle

                            ' The creation date uses the invariant culture, so the slash
                            ' separators do not depend on the machine's regional settings.
                            .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                            .Cell("**期間").Value = "期間：" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)

                            'グループ項目（スプレッドにグループヘッダー行がある）
                            If m_dsGroup Is Nothing Then
                                GroupNm = ""
                                .Cell("**グループ").Value = ""
                            Else
                                ' An empty group name leaves the group cell unwritten.
                                If GroupNm <> "" Then
                                    .Cell("**グループ").Value = "改ページ： " & GroupNm
                                End If
                            End If

                        End If
                        '------------------------------------
                        '帳票設計（エクセルシート）行数分ループしてデータ挿入
                        For i As Integer = 0 To drw.Length - 1
                            ' Called before each detail row, so the page breaks either because the
                            ' group flag is set or because this row's block no longer fits. Once a
                            ' break happens the flag is dropped, and the rest of the group flows
                            ' normally.
                            If KaiPage(GroupNm, KaiPageFl, HinBnrTitle) Then
                                KaiPageFl = False
                            End If
                            'Case 1はデータテーブルm_dsに入っている１レコードを帳票に印刷する行分ループしてテーブルに挿入
                            '行番号を得る
                            PrintRow = m_xlsOutRowCount
                            '---データ設定
                            .Cell("**単価", 0, PrintRow).Attr.Format = gstrFmtTankaSyosuDisp
                            ' Cell(name, 0, PrintRow) addresses the named template cell shifted
                            ' down by PrintRow rows, so every block is written at the current
                            ' offset within the page.
                            .Cell("**繰越数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**仕入数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**売上数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**入出庫等数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**残高数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**繰越重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**仕入重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**売上重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**入出庫等重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**残高重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                            ' The amount column always uses a whole-number format with thousands
                            ' separators, while the quantity and weight columns take the
                            ' configured decimal formats.
                            .Cell("**残高金額", 0, PrintRow).Attr.Format = "#,##0"

                            'フォントサイズ
                            fSize = C_DSN_COLS_HIN
                            For nW As Integer = 0 To TotalTargetCols.Length - 1
                                .Cell(TotalTargetCols(nW), 0, PrintRow).Attr.FontPoint = fSize
                                .Cell(TotalTargetCols(nW), 0, PrintRow).Attr.FontName = "ＭＳ Ｐゴシック"
                                .Cell(TotalTargetCols(nW), 0, PrintRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            Next

                            ' Code and name are converted to strings and trimmed; the other
                            ' columns are passed as they come from the row. CStr of a DBNull value
                            ' throws, which ends the run through the Catch.
                            .Cell("**商品コード", 0, PrintRow).Value = CStr(drw(i)("HIN_CD")).Trim()
                            .Cell("**商品名", 0, PrintRow).Value = CStr(drw(i)("HIN_NM")).Trim()
                            .Cell("**商品分類", 0, PrintRow).Value = drw(i)("HIN_BNR_NM")
                            .Cell("**在庫単価区分", 0, PrintRow).Value = drw(i)("ZAI_TANKA_FL")
                            .Cell("**繰越数量", 0, PrintRow).Value = drw(i)("KURI_SUR")
                            .Cell("**繰越重量", 0, PrintRow).Value = drw(i)("KURI_JUR")
                            .Cell("**仕入数量", 0, PrintRow).Value = drw(i)("SIR_SUR")
                            .Cell("**仕入重量", 0, PrintRow).Value = drw(i)("SIR_JUR")
                            .Cell("**売上数量", 0, PrintRow).Value = drw(i)("URI_SUR")
                            .Cell("**売上重量", 0, PrintRow).Value = drw(i)("URI_JUR")
                            .Cell("**入出庫等数量", 0, PrintRow).Value = drw(i)("OTH_SUR")
                            .Cell("**入出庫等重量", 0, PrintRow).Value = drw(i)("OTH_JUR")
                            .Cell("**残高数量", 0, PrintRow).Value = drw(i)("ZAN_SUR")
                            .Cell("**残高重量", 0, PrintRow).Value = drw(i)("ZAN_JUR")
                            .Cell("**残高金額", 0, PrintRow).Value = drw(i)("ZAN_ZEIOFF")

                            ' The product report prints the valuation method and unit price. Any
                            ' other report kind prints lot number, lot sequence, lot entry date,
                            ' best-before date and the stored price instead.
                            If m_Joken.Tyohyo = TyohyoSyu.Hin Then
                                '月次の場合、各単価を出力
                                .Cell("**棚卸評価法", 0, PrintRow).Value = drw(i)("TANA_HOU")
                                '在庫金額計算方法5種は残高単価を算出 
                                Dim SzkCalkbn As String = drw(i)("TANA_HOU")
                                Select Case SzkCalkbn
                                    ' For these two valuation methods the price is worked out from
                                    ' the balance: the amount is divided by the balance quantity
                                    ' when the price unit is 数量, otherwise by the balance weight,
                                    ' and a zero divisor gives 0. For example, 1500 over a
                                    ' quantity of 12 gives 125 before rounding to
                                    ' gKetaTANKA_SYOSU_CALC places.
                                    Case "ﾛｯﾄ原価", "倉庫別移動平均"
                                        '数量の場合は残高数量、それ以外は残高重量で平均単価を出力
                                        If CStr(drw(i)("ZAI_TANKA_FL")) = "数量" Then
                                            .Cell("**単価", 0, PrintRow).Value = Com07_RoundDecimal(If(CDec(drw(i)("ZAN_SUR")) = 0, 0, (CDec(drw(i)("ZAN_ZEIOFF")) / CDec(drw(i)("ZAN_SUR")))), gKetaTANKA_SYOSU_CALC, Com07_RoundKbn.UpDown, False)
                                        Else
                                            .Cell("**単価", 0, PrintRow).Value = Com07_RoundDecimal(If(CDec(drw(i)("ZAN_JUR")) = 0, 0, (CDec(drw(i)("ZAN_ZEIOFF")) / CDec(drw(i)("ZAN_JUR")))), gKetaTANKA_SYOSU_CALC, Com07_RoundKbn.UpDown, False)
                                        End If
                                    Case Else
                                        ' Every other valuation method prints the stored TANKA,
                                        ' rounded the same way.
                                        .Cell("**単価", 0, PrintRow).Value = Com07_RoundDecimal(CDec(drw(i)("TANKA")), gKetaTANKA_SYOSU_CALC, Com07_RoundKbn.UpDown, False)
                                End Select

                            Else
                                'ロット別場合、ロット情報を出力
                                .Cell("**LOTNo", 0, PrintRow).Value = CStr(drw(i)("LOT_NO")).Trim()
                                .Cell("**LOT連番", 0, PrintRow).Value = drw(i)("LOT_RENBAN")
                                .Cell("**LOT入庫日", 0, PrintRow).Value = Com06_DayFmt(CStr(drw(i)("LOT_IN_YMD")).Trim())
                                .Cell("**賞味期限", 0, PrintRow).Value = Com06_DayFmt(CStr(drw(i)("SELL_BY_YMD")).Trim())
                                .Cell("**単価", 0, PrintRow).Value = Com07_RoundDecimal(CDec(drw(i)("TANKA")), gKetaTANKA_SYOSU_CALC, Com07_RoundKbn.UpDown, False)
                            End If
                            '---小計保存 合計計算 
                            '小計保存
                            tT.Kuri_Sur += CDec(drw(i)("KURI_SUR"))
                            ' The same eleven values go into both the group subtotal and the grand
                            ' total. CDec throws on a value it cannot convert, which ends the run
                            ' through the Catch.
                            tT.Kuri_Jur += CDec(drw(i)("KURI_JUR"))
                            tT.Sir_Sur += CDec(drw(i)("SIR_SUR"))
                            tT.Sir_Jur += CDec(drw(i)("SIR_JUR"))
                            tT.Uri_Sur += CDec(drw(i)("URI_SUR"))
                            tT.Uri_Jur += CDec(drw(i)("URI_JUR"))
                            tT.Oth_Sur += CDec(drw(i)("OTH_SUR"))
                            tT.Oth_Jur += CDec(drw(i)("OTH_JUR"))
                            tT.Zan_Sur += CDec(drw(i)("ZAN_SUR"))
                            tT.Zan_Jur += CDec(drw(i)("ZAN_JUR"))
                            tT.Zan_Kin += CDec(drw(i)("ZAN_ZEIOFF"))

                            gT.Kuri_Sur += CDec(drw(i)("KURI_SUR"))
                            gT.Kuri_Jur += CDec(drw(i)("KURI_JUR"))
                            gT.Sir_Sur += CDec(drw(i)("SIR_SUR"))
                            gT.Sir_Jur += CDec(drw(i)("SIR_JUR"))
                            gT.Uri_Sur += CDec(drw(i)("URI_SUR"))
                            gT.Uri_Jur += CDec(drw(i)("URI_JUR"))
                            gT.Oth_Sur += CDec(drw(i)("OTH_SUR"))
                            gT.Oth_Jur += CDec(drw(i)("OTH_JUR"))
                            gT.Zan_Sur += CDec(drw(i)("ZAN_SUR"))
                            gT.Zan_Jur += CDec(drw(i)("ZAN_JUR"))
                            gT.Zan_Kin += CDec(drw(i)("ZAN_ZEIOFF"))
                            '---罫線 行セットの数分しないと何行も罫線がとれない

                            '罫線設定
                            If PrintKeisen() < 0 Then
                                ' Borders must be drawn before the offset moves on, because
                                ' PrintKeisen reads m_xlsOutRowCount to find the block; a border
                                ' failure ends the run with -255.
                                GoTo LABEL_PrintData_ExitTry
                            End If

                            '出力行数＋
                            m_xlsOutRowCount += m_Design_Rows

                        Next i
                    End If

                    'ヘッダーにグループFrとGroupToあり and 小計印刷の場合 - 合計行を表示。
                    If (m_Joken.KaiPage_Souko <> 0 _
                        Or m_Joken.KaiPage_Hinbnr <> 0) And drw.Length <> 0 Then
                        ' A subtotal is printed only when a page break by warehouse or by product
                        ' class is set and the group had rows. tT is then cleared so the next
                        ' group starts from zero; without these settings tT is never printed.
                        PrintTotalLine(tT, GroupNm, HinBnrTitle)
                        tT.Initialize()
                    End If

                    '総合計行出力
                    If j = ListMaxNo Then
                        ' The grand total follows the last group's subtotal and is labelled with
                        ' the company name followed by 計.
                        PrintTotalLine(gT, gstrKaiRyk, HinBnrTitle)
                    End If

                    m_frmSyori.CountUp(0) '件数カウントアップ
                    ' Lets the progress form repaint and register a click on its cancel button
                    ' between groups.
                    Application.DoEvents()

                    If m_frmSyori.CancelClicked = True Then
                        ' Cancel is checked only after a whole group has been printed. The run
                        ' then exits with -255, and this notice is shown from Finally.
                        [mE] = "処理を中止しました。"
                        GoTo LABEL_PrintData_ExitTry
                    End If
                Next j

                ' ページ，ブック終了
                .Page.End()
                '帳票終了
                .Report.End()
            End With
            rc = 0

LABEL_PrintData_ExitTry:

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message carries the class and
            ' method name after the exception text.
            [mE] = ex.Message & vbNewLine & vbNewLine _
                & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine _
                & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' The page and report are also ended here, so an exit by GoTo or by exception still
            ' closes them. After a normal end this is a second call, and any exception it raises
            ' is ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If [mE] <> "" Then
                MessageBox.Show([mE], "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rc

    End Function
    ''' <summary>タイトル部分の改ページ処理
    ''' </summary>
    ''' <param name="PI_GroupNm">グループ名
    ''' </param>
    ''' <param name="PI_KaiPageFl">強制改行フラグ
    ''' </param>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_GroupNm As String, ByVal PI_KaiPageFl As Boolean, ByVal PI_HinBnrTitle As String) As Boolean
        Dim rc As Boolean = False
        Dim PrintRow As Integer
        ' Sheet row where the next block would begin: the page offset plus the template's first
        ' data row.
        PrintRow = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1

            ' Breaks when forced, when the block would begin at or past the page limit row, or
            ' when its last row would pass that limit. For example, with start row 6, limit 40 and
            ' 2 rows per block, an offset of 33 gives rows 39 to 40 and fits, while 34 starts at
            ' 40 and breaks.
            If PI_KaiPageFl _
                Or PrintRow >= m_Design_PageRow _
                Or PrintRow + (m_Design_Rows - 1) > m_Design_PageRow Then

                '改ページ(true)
                .Page.Next(True)
                '単位で印刷する行、印刷してはいけない行設定
                .Page.Repeat(1, m_Design_PageRow)

                '-------------------------------------------------------------------------
                '2018.06.20-----------------------------------------------------------------------
                '改ページ時にPage.Repeatにで指定したヘッダー指定行に値を再設定する
                '1行のみの場合は上行と複数行は同じ

                '    データの出力
                .Cell("**処理会社").Value = "会社：" & gstrKaiRyk
                ' The header cells are written again after each break, so every page shows the
                ' same company, conditions, date, period and class heading.
                .Cell("**条件").Value = m_prtJoken.ToString()

                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                .Cell("**期間").Value = "期間：" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)

                .Cell("**分類名タイトル").Value = PI_HinBnrTitle

                'グループ項目（スプレッドにグループヘッダー行がある）
                If PI_GroupNm <> "" Then
                    ' An empty group name leaves the group cell unwritten on the new page.
                    .Cell("**グループ").Value = "改ページ： " & PI_GroupNm
                End If
                '----------------------------------------------------------------------
                '改ページしたら行カウントはリセット
                m_xlsOutRowCount = 0
                'ページカウントアップ
                m_outPageCount += 1
                ' Returning True tells the caller a break happened; PrintData uses it to drop its
                ' forced-break flag.
                rc = True
            End If

        End With
        Return rc
    End Function
    ''' <summary>
    ''' ヘッダーにグループFrとGroupToあり and 小計印刷の場合 - 合計行を表示。
    ''' </summary>
    ''' <param name="PI_typTotal"></param>
    ''' <param name="PI_GroupNm"></param>
    ''' <remarks></remarks>
    Private Function PrintTotalLine(ByVal PI_typTotal As typTotal,
                                    ByVal PI_GroupNm As String,
                                    ByVal PI_HinBnrTitle As String) As Integer
        Dim [mE] As String = ""
        Dim rc As Integer = -255
        Dim PrintRow As Integer
        Dim TotalTargetCols() As String = New String() {"**単価", "**繰越数量", "**繰越重量",
                                                        "**仕入数量", "**仕入重量", "**売上数量", "**売上重量",
                                                        "**入出庫等数量", "**入出庫等重量", "**残高数量", "**残高重量",
                                                        "**残高金額"}
        Dim fSize As Integer
        Try
            ' Drops any 改ページ： prefix, so the label reads only the group name followed by 計.
            PI_GroupNm = PI_GroupNm.Replace("改ページ：", "")

            ' KaiPage runs first with no forced break, so the total block moves to a new page only
            ' if it would not fit. The total row then starts at the possibly reset offset.
            With XlsxReport1
                '----------------------------------------------------
                '改ページ処理　改ページする必要がなくても行カウントの関係でさせる
                KaiPage(PI_GroupNm, False, PI_HinBnrTitle)

                '合計行の出力
                PrintRow = m_xlsOutRowCount    '行番号を得る

                '---データ設定
                .Cell("**繰越数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**売上数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**入出庫等数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**残高数量", 0, PrintRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**繰越重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**仕入重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**売上重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**入出庫等重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                .Cell("**残高重量", 0, PrintRow).Attr.Format = gstrFmtJurSyosuDisp
                ' The unit price column gets no format or value here; it only shares the font
                ' settings below.
                .Cell("**残高金額", 0, PrintRow).Attr.Format = "#,##0"

                'フォントサイズ
                fSize = C_DSN_COLS_HIN
                For nW As Integer = 0 To TotalTargetCols.Length - 1
                    .Cell(TotalTargetCols(nW), 0, PrintRow).Attr.FontPoint = fSize
                    .Cell(TotalTargetCols(nW), 0, PrintRow).Attr.FontName = "ＭＳ Ｐゴシック"
                    .Cell(TotalTargetCols(nW), 0, PrintRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                Next

                '数量
                .Cell("**商品名", 0, PrintRow).Value = PI_GroupNm & "計"
                ' For the grand total, PrintData passes the company name as the label.
                .Cell("**繰越数量", 0, PrintRow).Value = PI_typTotal.Kuri_Sur
                .Cell("**繰越重量", 0, PrintRow).Value = PI_typTotal.Kuri_Jur
                .Cell("**仕入数量", 0, PrintRow).Value = PI_typTotal.Sir_Sur
                .Cell("**仕入重量", 0, PrintRow).Value = PI_typTotal.Sir_Jur
                .Cell("**売上数量", 0, PrintRow).Value = PI_typTotal.Uri_Sur
                .Cell("**売上重量", 0, PrintRow).Value = PI_typTotal.Uri_Jur
                .Cell("**入出庫等数量", 0, PrintRow).Value = PI_typTotal.Oth_Sur
                .Cell("**入出庫等重量", 0, PrintRow).Value = PI_typTotal.Oth_Jur
                .Cell("**残高数量", 0, PrintRow).Value = PI_typTotal.Zan_Sur
                .Cell("**残高重量", 0, PrintRow).Value = PI_typTotal.Zan_Jur
                .Cell("**残高金額", 0, PrintRow).Value = PI_typTotal.Zan_Kin

                '合計行をbold
                Dim r As Integer = m_Design_StartRow + m_xlsOutRowCount        'シート上の合計行
                ' Bolds every cell of the block, columns 1 to m_Design_Cols + 1, starting from the
                ' sheet row the block begins on.
                .Pos(1, r, m_Design_Cols + 1, r + m_Design_Rows - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                '罫線設定
                If PrintKeisen() < 0 Then
                    ' A border failure skips the offset advance and leaves the result at -255.
                    GoTo LABEL_PrintTotalLine_ExitTry
                End If

                '出力行数＋
                m_xlsOutRowCount += m_Design_Rows

            End With
            rc = 0

LABEL_PrintTotalLine_ExitTry:

        Catch ex As Exception
            [mE] = ex.Message & vbNewLine & vbNewLine _
                & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine _
                & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If [mE] <> "" Then
                MessageBox.Show([mE], "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rc

    End Function
    ''' <summary>罫線設定 列入確定数量毎に変える場合、雛形からコピーして印刷時に行挿入し色々出来る
    ''' Withスコープ内で呼ぶ事
    ''' </summary>
    ''' <remarks>雛形で罫線設定されていない場合、この処理で１０Pのエクセルシートを印刷すると
    '''  25xx番台の行は全く罫線がない事になる。よって１０Pシートの下線が印刷されない等があります 20140507</remarks>
    Private Function PrintKeisen() As Integer
        Dim [mE] As String = ""
        Dim rc As Integer = -255
        Try
            ' Sheet row of the block's top. This must run before m_xlsOutRowCount is advanced for
            ' the block being bordered.
            Dim stP As Integer = m_Design_StartRow + m_xlsOutRowCount        'シート上の印刷開始行
            ' Draws thin black lines: a right edge on every cell of the block, a top line on its
            ' first row, a bottom line on its last row, and left and right lines on the outer
            ' columns. Together these box each block and divide its columns.
            With XlsxReport1
                'セラー印刷
                .Pos(1, stP, 1 + m_Design_Cols, stP + m_Design_Rows - 1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '上線
                .Pos(1, stP, 1 + m_Design_Cols, stP).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '下線
                .Pos(1, stP + m_Design_Rows - 1, 1 + m_Design_Cols, stP + m_Design_Rows - 1).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '左線
                .Pos(1, stP, 1, stP + m_Design_Rows - 1).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '右線
                .Pos(1 + m_Design_Cols, stP, 1 + m_Design_Cols, stP + m_Design_Rows - 1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            End With
            ' Returns 0 on success and -255 after an exception, whose message is shown from
            ' Finally.
            rc = 0
        Catch ex As Exception
            [mE] = ex.Message & vbNewLine & vbNewLine _
                & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine _
                & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If [mE] <> "" Then
                MessageBox.Show([mE], "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rc

    End Function

    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Passes every error raised by the report component, together with the component itself,
        ' to the shared handler.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
    Private Sub txtHinCdFrFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdFr.Validated

        ' After the start code is validated, an end code that sorts before it under VB string
        ' comparison, including an empty one, is replaced by the start code along with its name
        ' label. For example, a start of B10 and an end of A99 makes the end B10.
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If

    End Sub
End Class
