' Fills the form's spread control from the dataset m_ds in one of two layouts: a per-order summary
' on sheet 0 or a per-order detail list on sheet 1, each ending with a grand-total row.
' ShowData_Gokei totals each JYU_NO header row with DataTable.Compute over the URI, JYU and GENKA
' tables. ShowData_Meisai appends a key row per order and has ShowData_MeisaiUri or
' ShowData_MeisaiJyu append detail rows beneath it. The readers add into m_KeiJyuNo, which
' ShowData_Meisai folds into m_KeiTotal after each kept order. MDL_LU51_Main.m_Joken picks sales
' or order figures (UriTiahi) and order-line or whole-order grouping (Tyohyo). Every function
' returns -255 on an exception and reports it in its own message box.
Option Explicit On

Partial Public Class FRM_LU51_001
    Inherits FRM_COM01_001

#Region "定数・変数宣言"

#End Region

#Region "データセット読込処理"

    ''' <summary>
    ''' 画面への表示処理を実行する関数（合計表用）
    ''' </summary>
    ''' <returns>
    ''' ０以上：正常、それ以外：異常
    ''' </returns>
    Private Function ShowData_Gokei() As Integer

        ' A non-empty value at the end makes the Finally block show a message; both the cancel
        ' check and the Catch block set it.
        Dim strErrMsg As String = ""
        ' Holds each DataTable.Compute result, which is DBNull when no row matches the filter, so
        ' every result is checked before conversion.
        Dim varTmp As Object = Nothing

        Dim strDenYmd As String
        Dim curJyuKin As Decimal
        Dim curSirGenkaKin As Decimal
        Dim curYunyuHinKin As Decimal
        Dim curGenkaRiekiKin As Decimal
        Dim curGenkaRitu As Decimal
        Dim curSyuPrdKin As Decimal
        ' Next spread row to fill; it advances only for orders that have any amount, so kept rows
        ' are packed at the top of the sheet.
        Dim intSpdRow As Integer

        ' iRtn starts at C_NG and becomes C_OK only after the total row is written, so a cancel or
        ' an exception returns -255.
        Const C_OK As Integer = 0
        Const C_NG As Integer = -255
        Dim iRtn As Integer = C_NG

        Try

            'KeiStruct型の構造体を初期化
            m_KeiTotal.Initialize()

            'データ表示用シート（合計）、入力シート（明細）を表示
            spdMain.Sheets(0).Visible = True
            ' Sheet 0 is activated before the clear so that every ActiveSheet reference below
            ' works on the summary sheet.
            spdMain.ActiveSheetIndex = 0

            '起動時に作成したシート（合計）をクリア
            spdMain.ActiveSheet.Rows.Clear()

            'シート（明細）を非表示
            spdMain.Sheets(1).Visible = False

            'データセットから、合計表示に必要なデータを取得し、シートに表示
            '(1)受注No読込
            Dim dtHeader As DataTable = m_ds.Tables("JYU_NO")

            'プログレスバーをカスタマイズ
            MDL_LU51_Main.m_frmSyori.SetBarValue(dtHeader.Rows.Count, 0, 0)

            'データセットの読込
            With spdMain.ActiveSheet

                'データセットの行数分、行を複写
                If MDL_LU51_Main.m_Joken.UriTiahi Then
                    ' The column 3 and 6 headers follow the basis: sales date and sales amount
                    ' when UriTiahi is set, order date and order amount otherwise, matching the
                    ' table the loop reads.
                    .ColumnHeader.Cells(0, 3).Text = "売上日"
                    .ColumnHeader.Cells(0, 6).Text = "売上金額"
                Else
                    .ColumnHeader.Cells(0, 3).Text = "受注日"
                    .ColumnHeader.Cells(0, 6).Text = "受注金額"
                End If
                ' With order-line grouping, column 1 shows the order number with the line number
                ' and column 2 shows the item name; otherwise column 2 is hidden because one row
                ' covers the whole order.
                If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                    .ColumnHeader.Cells(0, 1).Text = "受注No-行No"
                    .Columns(2).Visible = True
                Else
                    .ColumnHeader.Cells(0, 1).Text = "受注No"
                    .Columns(2).Visible = False
                End If

                ' Pre-allocates one row per header row plus one spare row for the grand total;
                ' e.g. 20 orders give 21 rows. Rows for orders with no amounts are later removed
                ' from the end, so the spare row always stays last.
                .AddRows(0, dtHeader.Rows.Count + 1)
                ' Text style goes on the whole sheet first. Then column 1 and the ratio column get
                ' right-aligned text, and columns 6 to 9 and the profit column get the amount
                ' style.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, C_DSN_COLS_SUM_LINE_NO, .RowCount - 1, C_DSN_COLS_SUM_LINE_NO).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, 6, .RowCount - 1, 6).StyleName = C_STYLENAME_KIN
                .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_KIN
                .Cells(0, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_KIN
                .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_KIN
                .Cells(0, C_DSN_COLS_SUM, .RowCount - 1, C_DSN_COLS_SUM).StyleName = C_STYLENAME_KIN

                intSpdRow = 0

                '(2)データセットの行数分ループ
                For i = 0 To dtHeader.Rows.Count - 1

                    ' Reset for each order, so a value found for the previous order never carries
                    ' over when Compute returns DBNull.
                    strDenYmd = ""
                    curJyuKin = 0
                    curSirGenkaKin = 0
                    curYunyuHinKin = 0
                    curGenkaRiekiKin = 0
                    curGenkaRitu = 0
                    curSyuPrdKin = 0

                    ' Key values are concatenated unquoted, as numbers. The same filter is reused
                    ' for the URI, JYU and GENKA tables, and with LINE_NO included each spread row
                    ' covers one order line.
                    Dim strFilter As String
                    If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                        '(3-1)i行目の受注データの伝票№、行番号を取得
                        strFilter = "JDATA_NO = " & dtHeader.Rows(i).Item("JDATA_NO") & " AND LINE_NO = " & dtHeader.Rows(i).Item("LINE_NO")

                    Else
                        '(3-1)i行目の受注データの伝票№を取得
                        strFilter = "JDATA_NO = " & dtHeader.Rows(i).Item("JDATA_NO")

                    End If
                    ' On the sales basis, the date is the latest DEN_YMD among matching URI rows
                    ' and the amount is the sum of their ZEIOFF; with no sales rows both keep
                    ' their reset values. On the order basis, the date comes straight from the
                    ' header row and the amount sums ZEIOFF over matching JYU rows.
                    If MDL_LU51_Main.m_Joken.UriTiahi Then
                        '(3-2)売上日
                        varTmp = m_ds.Tables("URI").Compute("MAX(DEN_YMD)", strFilter)
                        If IsDBNull(varTmp) Then
                        Else
                            strDenYmd = CType(varTmp, String)
                        End If

                        '(3-3)売上額計
                        varTmp = m_ds.Tables("URI").Compute("SUM(ZEIOFF)", strFilter)
                        If IsDBNull(varTmp) Then
                        Else
                            curJyuKin = CType(varTmp, Decimal)
                        End If
                    Else
                        '(3-2)受注日
                        strDenYmd = dtHeader.Rows(i).Item("DEN_YMD")

                        '(3-3)受注額計
                        varTmp = m_ds.Tables("JYU").Compute("SUM(ZEIOFF)", strFilter)
                        If IsDBNull(varTmp) Then
                        Else
                            curJyuKin = CType(varTmp, Decimal)
                        End If
                    End If

                    '(3-4)原価額計
                    varTmp = m_ds.Tables("GENKA").Compute("SUM(ZEIOFF)", strFilter & " AND DEN_BNR_CD = '1'")
                    ' GENKA rows are split by DEN_BNR_CD: '1' sums into purchase cost, '7' into
                    ' imported goods and 'A' into the F expense, each staying 0 when no row
                    ' matches.
                    If IsDBNull(varTmp) Then
                    Else
                        curSirGenkaKin = CType(varTmp, Decimal)
                    End If

                    '(3-5)入荷品額計
                    varTmp = m_ds.Tables("GENKA").Compute("SUM(ZEIOFF)", strFilter & " AND DEN_BNR_CD = '7'")
                    If IsDBNull(varTmp) Then
                    Else
                        curYunyuHinKin = CType(varTmp, Decimal)
                    End If

                    '(3-6)F経費計
                    varTmp = m_ds.Tables("GENKA").Compute("SUM(ZEIOFF)", strFilter & " AND DEN_BNR_CD = 'A'")
                    If IsDBNull(varTmp) Then
                    Else
                        curGenkaRiekiKin = CType(varTmp, Decimal)
                    End If

                    '(3-7)製品額計
                    curSyuPrdKin = curSirGenkaKin + curYunyuHinKin + curGenkaRiekiKin

                    ' An order whose sales, purchase, imported and expense amounts are all zero
                    ' gets no row. One pre-allocated row is dropped from the end instead, which is
                    ' safe to lose because rows below intSpdRow are still empty. curSyuPrdKin
                    ' needs no check because it is the sum of three checked amounts.
                    If curJyuKin = 0 And curSirGenkaKin = 0 And curYunyuHinKin = 0 And curGenkaRiekiKin = 0 Then
                        .Rows.Remove(.RowCount - 1, 1)
                    Else

                        '(4)スプレッドの値に取得した値をセット
                        .Cells(intSpdRow, 0).Text = dtHeader.Rows(i).Item("JDATA_NO")
                        If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                            .Cells(intSpdRow, 1).Text = dtHeader.Rows(i).Item("JYU_NO") & "-" & String.Format("{0:000}", CType(dtHeader.Rows(i).Item("LINE_NO"), Integer))
                            .Cells(intSpdRow, 2).Text = dtHeader.Rows(i).Item("HIN_NM1")
                        Else
                            .Cells(intSpdRow, 1).Text = dtHeader.Rows(i).Item("JYU_NO")
                        End If
                        ' Columns are written by index: 3 is the formatted date, 4 is TOKSK_RM and
                        ' 5 is TAN_RM.
                        .Cells(intSpdRow, 4).Text = dtHeader.Rows(i).Item("TOKSK_RM")
                        .Cells(intSpdRow, 3).Text = Com06.Com06_DayFmt(strDenYmd)
                        .Cells(intSpdRow, 5).Text = dtHeader.Rows(i).Item("TAN_RM")
                        .Cells(intSpdRow, 6).Value = curJyuKin
                        .Cells(intSpdRow, 7).Value = curSirGenkaKin
                        ' Column 8 combines imported goods and F expense. Column 9 adds purchase
                        ' cost to them, and the profit column is sales minus that product total.
                        .Cells(intSpdRow, 8).Value = curYunyuHinKin + curGenkaRiekiKin
                        .Cells(intSpdRow, 9).Value = curSyuPrdKin
                        .Cells(intSpdRow, C_DSN_COLS_SUM).Value = curJyuKin - curSyuPrdKin
                        ' The ratio is skipped when sales are zero, to avoid dividing by zero.
                        ' Example: sales of 1000 and a product total of 873 give (1000 - 873) /
                        ' 1000 * 100 = 12.7, which is rounded with the Down kind to one decimal
                        ' and written as text ending in '%'.
                        If curJyuKin <> 0 Then
                            .Cells(intSpdRow, C_DSN_COLS_SUM_LINE_NO).Value = Com07.COM07_RoundDecimal(((curJyuKin - curSyuPrdKin) / curJyuKin * 100), 1, Com07.Com07_RoundKbn.Down, False) & "%"
                        End If
                        intSpdRow = intSpdRow + 1

                        '(5)ヘッダー情報を退避
                        m_KeiTotal.JyuKin = m_KeiTotal.JyuKin + curJyuKin
                        m_KeiTotal.SirKin = m_KeiTotal.SirKin + curSirGenkaKin
                        m_KeiTotal.SyuPrdKin = m_KeiTotal.SyuPrdKin + (curYunyuHinKin + curGenkaRiekiKin)
                    End If

                    'プログレスバーをカウントアップ
                    MDL_LU51_Main.m_frmSyori.CountUp(3)
                    ' DoEvents lets the progress form process a click on its cancel button before
                    ' CancelClicked is read, once per header row. A cancel leaves the rows filled
                    ' so far, skips the total row and returns C_NG.
                    Application.DoEvents()
                    If MDL_LU51_Main.m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            'KeiStruct型で取得した値を、一度変数にしまい、長い変数名を短くする
            curJyuKin = m_KeiTotal.JyuKin
            curSirGenkaKin = m_KeiTotal.SirKin
            curSyuPrdKin = m_KeiTotal.SyuPrdKin
            ' The local names are reused with new meanings. curSyuPrdKin now holds imported goods
            ' plus F expense, and curYunyuHinKin holds that plus purchase cost, the grand product
            ' total. These match columns 8 and 9 of the order rows.
            curYunyuHinKin = m_KeiTotal.SirKin + m_KeiTotal.SyuPrdKin

            'スプレッドの最終行に、総合計をセット
            '(1)スプレッドの空白の行を選択
            spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, 1).Text = "総合計"

            '(2)取得した値をセット
            spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, 6).Value = curJyuKin
            spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, 7).Value = curSirGenkaKin
            spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, 8).Value = curSyuPrdKin
            spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, 9).Value = curYunyuHinKin
            ' The grand profit and ratio are computed from the totals rather than by adding row
            ' ratios; e.g. total sales of 5000 and a product total of 4000 give a ratio of 20
            ' before rounding.
            spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, C_DSN_COLS_SUM).Value = curJyuKin - curYunyuHinKin
            If curJyuKin <> 0 Then
                spdMain.ActiveSheet.Cells(spdMain.ActiveSheet.RowCount - 1, C_DSN_COLS_SUM_LINE_NO).Value = Com07.COM07_RoundDecimal(((curJyuKin - curYunyuHinKin) / curJyuKin * 100), 1, Com07.Com07_RoundKbn.Down, False) & "%"
            End If
            ' The last row is the spare row from AddRows, which the loop never filled, so it takes
            ' the label, the totals and the total background colour.
            spdMain.ActiveSheet.Rows(spdMain.ActiveSheet.RowCount - 1).BackColor = FK01.gcolorGokeiBack

            '表示状態に移行
            SubChangeMode(MyMode.Hyoji)

            iRtn = C_OK
        Catch ex As Exception
            ' A StackTrace built here has the current method as frame 0, so the message names this
            ' class and function after the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        sf.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                        sf.GetMethod().Name
        Finally
            ' Runs on both the cancel and the exception paths; on success strErrMsg stays empty
            ' and nothing is shown.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' 画面への表示処理を実行する関数（明細表用）
    ''' </summary>
    ''' <returns>
    ''' ０以上：正常、それ以外：異常
    ''' </returns>
    Private Function ShowData_Meisai() As Integer

        Dim strErrMsg As String = ""
        Dim strDenYmd As String = ""
        Dim strTanRm As String = ""

        ' Stays -255 unless the grand total and borders are written. An early Exit Try on a
        ' negative helper result leaves strErrMsg empty, so this function adds no message of its
        ' own in that case.
        Dim iRtn As Integer = -255
        Dim iRtnUri As Integer
        Dim iRtnSir As Integer
        Dim iRtnGenka As Integer

        ' intCntLine is the spread index of the current order's key row. iLineNo stays 0 unless
        ' the grouping is by order line.
        Dim intCntLine As Integer = 0
        Dim iLineNo As Integer = 0


        Try

            'KeiStruct型の構造体を初期化
            m_KeiJyuNo.Initialize()
            ' m_KeiJyuNo holds one order's amounts and is reset for each order; m_KeiTotal
            ' accumulates across orders for the final total.
            m_KeiTotal.Initialize()

            'データ表示用シート（明細）を表示
            With spdMain
                ' Sheet 1 is activated before the clear, so ActiveSheet here and in every helper
                ' works on the detail sheet.
                .Sheets(1).Visible = True
                .ActiveSheetIndex = 1

                '起動時に作成したシート（明細）をクリア
                .ActiveSheet.Rows.Clear()

                'シート（合計）を非表示
                .Sheets(0).Visible = False
                With .ActiveSheet

                    '受注日(納期)，数量，単価，金額のマージ
                    If MDL_LU51_Main.m_Joken.UriTiahi Then
                        ' Row 0 of column 7 names the date, and row 1 of columns 6 to 8 names
                        ' quantity, unit price and amount, following the sales or order basis.
                        .ColumnHeader.Cells(0, 7).Text = "売上日"
                        .ColumnHeader.Cells(1, 6).Text = "売上数量"
                        .ColumnHeader.Cells(1, 7).Text = "売上単価"
                        .ColumnHeader.Cells(1, 8).Text = "売上金額"
                    Else
                        .ColumnHeader.Cells(0, 7).Text = "受注日"
                        .ColumnHeader.Cells(1, 6).Text = "受注数量"
                        .ColumnHeader.Cells(1, 7).Text = "受注単価"
                        .ColumnHeader.Cells(1, 8).Text = "受注金額"
                    End If

                    '受注No(-行No)
                    If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                        .ColumnHeader.Cells(0, 4).Text = "受注No-行No"
                    Else
                        .ColumnHeader.Cells(0, 4).Text = "受注No"
                    End If
                End With

                'データセット読込
                Dim dtHeader As DataTable = m_ds.Tables("JYU_NO")

                'プログレスバーをカスタマイズ
                MDL_LU51_Main.m_frmSyori.SetBarValue(dtHeader.Rows.Count, 0, 0)

                '(2-1)データセットの行数分ループ
                For ir As Integer = 0 To dtHeader.Rows.Count - 1

                    '変数初期化
                    strTanRm = ""
                    strDenYmd = ""
                    iLineNo = 0

                    '金額集計用構造体を初期化
                    m_KeiJyuNo.Initialize()

                    '(2-2)i行目の受注データの伝票№を取得
                    Dim iJDataNo As Integer
                    ' The JDATA_NO value is converted to Integer by assignment; it is the key
                    ' passed to every reader.
                    iJDataNo = dtHeader.Rows(ir).Item("JDATA_NO")

                    '受注No-行Noが選択されたとき
                    If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then

                        iLineNo = dtHeader.Rows(ir).Item("LINE_NO")
                    End If

                    With spdMain.ActiveSheet

                        '(2-3)スプレッドの行を追加
                        .AddRows(.RowCount, 1)
                        ' The order's key row is appended at the end of the sheet, and the readers
                        ' append their detail rows after it, starting at intCntLine + 1.
                        intCntLine = .RowCount - 1

                        'スタイル設定
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(.RowCount - 1, 4, .RowCount - 1, 4).StyleName = C_STYLENAME_TEXT_RIGHT
                        ' The sales basis reads URI rows and the order basis reads JYU rows.
                        ' Either reader returns how many detail rows it added (0 for none) and
                        ' fills strTanRm and strDenYmd for the key row.
                        If MDL_LU51_Main.m_Joken.UriTiahi Then

                            '(2-4)売上データ読込
                            iRtnUri = ShowData_MeisaiUri(iJDataNo, iLineNo, intCntLine, strTanRm, strDenYmd)
                            If iRtnUri < 0 Then Exit Try

                        Else

                            '(2-5)受注データ読込
                            iRtnUri = ShowData_MeisaiJyu(iJDataNo, iLineNo, intCntLine, strTanRm, strDenYmd)
                            If iRtnUri < 0 Then Exit Try

                        End If

                        '(2-6)仕入データ読込
                        iRtnSir = ShowData_MeisaiSir(iJDataNo, iLineNo, intCntLine)
                        ' The purchase reader runs on both bases, after the sales or order rows,
                        ' with the same key row index.
                        If iRtnSir < 0 Then Exit Try

                        ' When both readers return 0, the order is dropped by removing the last
                        ' row, which is its key row as long as nothing was appended after it.
                        If iRtnUri = 0 And iRtnSir = 0 Then
                            .RemoveRows(.RowCount - 1, 1)
                        Else
                            '(2-8)受注No
                            If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                                .Cells(intCntLine, 4).Text = dtHeader.Rows(ir).Item("JYU_NO") & "-" & String.Format("{0:000}", iLineNo)
                            Else
                                .Cells(intCntLine, 4).Text = dtHeader.Rows(ir).Item("JYU_NO")
                            End If

                            '(2-7)得意先名
                            .Cells(intCntLine, 5).Text = dtHeader.Rows(ir).Item("TOKSK_RM")

                            '(2-9)納期
                            .Cells(intCntLine, 7).Text = Com06.Com06_DayFmt(strDenYmd)

                            '(2-10)単位
                            .Cells(intCntLine, 8).Text = strTanRm

                            '(2-11)合計行以外の罫線表示
                            iRtnGenka = ShowData_MeisaiKei(False)
                            ' ShowData_MeisaiKei is called with False for each order and with True
                            ' once after the loop; a negative result aborts. The borders then
                            ' cover the whole block from the key row to the current last row; e.g.
                            ' key row 10 with the sheet at 15 rows gives 5 rows, indexes 10 to 14.
                            If iRtnGenka < 0 Then Exit Try

                            '(2-12)罫線表示　Sub SpdWriteKeisen
                            If SpdWriteKeisen(intCntLine, .RowCount - intCntLine) < 0 Then Exit Try

                            '(2-13)受注No単位の変数の値を総合計に加算する
                            m_KeiTotal.JyuKin = m_KeiTotal.JyuKin + m_KeiJyuNo.JyuKin
                            ' Order totals are added to the grand total only for orders kept on
                            ' the sheet, after the readers have filled m_KeiJyuNo.
                            m_KeiTotal.SirKin = m_KeiTotal.SirKin + m_KeiJyuNo.SirKin
                            m_KeiTotal.SyuPrdKin = m_KeiTotal.SyuPrdKin + m_KeiJyuNo.SyuPrdKin
                            m_KeiTotal.GenkaKin = m_KeiTotal.GenkaKin + m_KeiJyuNo.GenkaKin


                        End If

                        'プログレスバーをカウントアップ
                        MDL_LU51_Main.m_frmSyori.CountUp(2)
                        ' Checked once per order, after its block is complete, so a cancel stops
                        ' between orders. The grand total and borders are then skipped and -255 is
                        ' returned.
                        Application.DoEvents()
                        If MDL_LU51_Main.m_frmSyori.CancelClicked Then
                            strErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                    End With
                Next

                '総合計の表示
                ''スプレッドの最終行に、総合計をセット
                If ShowData_MeisaiKei(True) < 0 Then Exit Try

                '罫線表示
                If SpdWriteKeisen(.ActiveSheet.RowCount - 1, 1) < 0 Then Exit Try

                '表示状態に移行
                SubChangeMode(FRM_LU51_001.MyMode.Hyoji)

                ' Reached only after every order has been processed and ShowData_MeisaiKei(True)
                ' and the last row's border have succeeded.
                iRtn = 0
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Same message format as ShowData_Gokei: the exception text, a blank line, then the
            ' class and function name from frame 0.
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        sf.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                        sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function


    ''' <summary>
    ''' 受注No単位で受注データを読み込む関数
    ''' </summary>
    ''' <param name="PI_JDataNo">伝票№</param>
    ''' <param name="PI_LineNo">行№</param>
    ''' <returns>
    ''' ０以上：正常、それ以外：異常
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ShowData_MeisaiJyu(ByVal PI_JDataNo As Integer, _
                                        ByVal PI_LineNo As Integer, _
                                        ByVal PI_firstSpdRow As Integer, _
                                        ByRef PO_TanRm As String, _
                                        ByRef PO_DenYmd As String) As Integer

        ' Returns the number of JYU rows appended, 0 when none match, or -255 after an exception.
        Dim iRtn As Integer = -255
        Dim strErrMsg As String = ""
        Dim sprRow As Integer = 0

        Dim drDetailsJyu() As DataRow


        Try
            ' The outputs are cleared first, so the caller never sees the previous order's unit or
            ' date when nothing matches.
            PO_TanRm = ""
            PO_DenYmd = ""
            With spdMain.ActiveSheet

                '(1)伝票№で対象のデータセットを取得
                If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                    '受注No-行Noが選択されたときは行№も条件にする
                    drDetailsJyu = m_ds.Tables("JYU").Select("JDATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'")

                Else
                    ' Whole-order grouping lists every line of the order in LINE_NO order; the
                    ' line filter in the branch above passes no sort. Both filters quote the
                    ' integer keys as strings.
                    drDetailsJyu = m_ds.Tables("JYU").Select("JDATA_NO = '" & PI_JDataNo & "'", "LINE_NO ASC ")

                End If

                ' An empty match returns before any row is added; the Finally block still runs but
                ' shows nothing.
                If drDetailsJyu.Length = 0 Then
                    Return 0
                End If

                'この時点でキーとなる情報以外の行を追加
                .AddRows(.RowCount, drDetailsJyu.Length)
                ' Detail rows start right after the caller's key row, which relies on that key row
                ' being the sheet's last row when the call is made.
                sprRow = PI_firstSpdRow + 1

                'スタイル設定
                .Cells(sprRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Detail rows get the quantity style in column 6, right-aligned text in column 7
                ' for the formatted price, and the amount style in column 8.
                .Cells(sprRow, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(sprRow, 6, .RowCount - 1, 6).StyleName = C_STYLENAME_SUR
                .Cells(sprRow, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_KIN

                '(2)データセットの行数分ループ
                For r As Integer = 0 To drDetailsJyu.Length - 1

                    '(3)受注№-行№
                    sprRow = PI_firstSpdRow + 1 + r
                    ' Column 0 holds the source row's record number: JDATA_NO here and DATA_NO in
                    ' the sales reader.
                    .Cells(sprRow, 0).Value = CStr(drDetailsJyu(r).Item("JDATA_NO"))

                    '(4)品名
                    .Cells(sprRow, 5).Value = "　" & drDetailsJyu(r).Item("HIN_NM1")

                    '(5)数量
                    .Cells(sprRow, 6).Value = CDec(drDetailsJyu(r).Item("SUR"))

                    '(6)単価
                    If CInt(drDetailsJyu(r).Item("TAX_PROC_FL")) = 2 Then
                        ' A TAX_PROC_FL of 2 puts '*' before the price. The price is stored as
                        ' text formatted with FK01.gstrFmtTankaSyosuDisp, unlike quantity and
                        ' amount, which are stored as values.
                        .Cells(sprRow, 7).Text = "*" & Format(CDec(drDetailsJyu(r).Item("TANKA")), FK01.gstrFmtTankaSyosuDisp)
                    Else
                        .Cells(sprRow, 7).Text = Format(CDec(drDetailsJyu(r).Item("TANKA")), FK01.gstrFmtTankaSyosuDisp)
                    End If

                    '(7)金額
                    .Cells(sprRow, 8).Value = CDec(drDetailsJyu(r).Item("ZEIOFF"))

                    '(8)受注金額計を変数に退避
                    m_KeiJyuNo.JyuKin = m_KeiJyuNo.JyuKin + CDec(drDetailsJyu(r).Item("ZEIOFF"))

                    ' The unit name and date are overwritten on every row, so the key row gets the
                    ' values of the last selected row.
                    PO_TanRm = CStr(drDetailsJyu(r).Item("TAN_RM"))
                    PO_DenYmd = CStr(drDetailsJyu(r).Item("DEN_YMD"))
                Next

            End With

            iRtn = drDetailsJyu.Length
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        sf.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                        sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' 受注No単位で売上データを読み込む関数
    ''' </summary>
    ''' <param name="PI_JDataNo">伝票№</param>
    ''' <param name="PI_LineNo">行№</param>
    ''' <param name="PI_firstSpdRow">サブ関数内で加算する行の、分岐前の行Index</param>
    ''' <returns>
    ''' ０以上：正常、それ以外：異常
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ShowData_MeisaiUri(ByVal PI_JDataNo As Integer, _
                                        ByVal PI_LineNo As Integer, _
                                        ByVal PI_firstSpdRow As Integer, _
                                        ByRef PO_TanRm As String, _
                                        ByRef PO_DenYmd As String) As Integer

        ' Same contract as ShowData_MeisaiJyu but over URI rows: returns the count appended, 0, or
        ' -255.
        Dim iRtn As Integer = -255
        Dim strErrMsg As String = ""
        Dim sprRow As Integer = 0

        Dim drDetailsUri() As DataRow

        Try
            PO_TanRm = ""
            PO_DenYmd = ""
            With spdMain.ActiveSheet

                '(1)伝票№,行№で対象のデータセットを取得
                If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then

                    ' Both groupings sort by DATA_NO and then URI_LINE_NO, so sales rows are
                    ' listed in slip and line order.
                    drDetailsUri = m_ds.Tables("URI").Select("JDATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'", "DATA_NO ASC, URI_LINE_NO ASC ")

                Else
                    drDetailsUri = m_ds.Tables("URI").Select("JDATA_NO = '" & PI_JDataNo & "'", "DATA_NO ASC, URI_LINE_NO ASC ")

                End If

                ' No sales rows means no rows are added and 0 is returned; ShowData_Meisai then
                ' uses the purchase reader's result to decide whether the key row stays.
                If drDetailsUri.Length = 0 Then
                    Return 0
                End If

                'この時点でキーとなる情報以外の行を追加
                .AddRows(.RowCount, drDetailsUri.Length)
                sprRow = PI_firstSpdRow + 1

                'スタイル設定
                .Cells(sprRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(sprRow, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(sprRow, 6, .RowCount - 1, 6).StyleName = C_STYLENAME_SUR
                .Cells(sprRow, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_KIN

                '(2)売上データセットの行数分ループ
                For r As Integer = 0 To drDetailsUri.Length - 1

                    '(3)売上№-行№
                    sprRow = PI_firstSpdRow + 1 + r
                    ' Column 0 shows the sales record's DATA_NO rather than the order's JDATA_NO.
                    .Cells(sprRow, 0).Value = CStr(drDetailsUri(r).Item("DATA_NO"))

                    '(4)品名
                    .Cells(sprRow, 5).Value = "　" & drDetailsUri(r).Item("HIN_NM1")

                    '(5)数量
                    .Cells(sprRow, 6).Value = CDec(drDetailsUri(r).Item("SUR"))

                    '(6)単価
                    If CInt(drDetailsUri(r).Item("TAX_PROC_FL")) = 2 Then
                        .Cells(sprRow, 7).Text = "*" & Format(CDec(drDetailsUri(r).Item("TANKA")), FK01.gstrFmtTankaSyosuDisp)
                    Else
                        .Cells(sprRow, 7).Text = Format(CDec(drDetailsUri(r).Item("TANKA")), FK01.gstrFmtTankaSyosuDisp)
                    End If

                    '(7)金額
                    .Cells(sprRow, 8).Value = CDec(drDetailsUri(r).Item("ZEIOFF"))

                    '(9)金額を集計し構造体に退避
                    m_KeiJyuNo.JyuKin = m_KeiJyuNo.JyuKin + CDec(drDetailsUri(r).Item("ZEIOFF"))

                    ' Sales amounts go into m_KeiJyuNo.JyuKin, the same field the order reader
                    ' uses, so on this basis the order total holds sales. The date passed to the
                    ' key row is the DEN_YMD of the last row in DATA_NO, URI_LINE_NO order.
                    PO_TanRm = CStr(drDetailsUri(r).Item("TAN_RM"))
                    PO_DenYmd = CStr(drDetailsUri(r).Item("DEN_YMD"))

                Next
            End With

            iRtn = drDetailsUri.Length

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        sf.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                        sf.GetMethod().Name
        Finally
            ' As in the other functions, the message box appears only when an exception has set
            ' strErrMsg; a normal or empty return shows nothing.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRtn
    End Function

#End Region

End Class
