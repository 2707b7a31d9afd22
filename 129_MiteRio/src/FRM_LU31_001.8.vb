' Produces a customer ledger in two places: a spreadsheet grid (spdMain) and an Excel report
' (XlsxReport1). On the grid, the code adds carry-forward rows and draws borders. PrintData walks
' the customer balance table in m_dsZan and, for each customer, finds that customer's detail rows
' in m_ds by SEQSK_CD, or by TOKSK_CD when chkToksk_Out is set. It skips customers that the
' m_Joken exclusion flags rule out, then writes header, carry-forward, detail and subtotal rows
' through KaiPage and the PrintRow* helpers. Those helpers share the totals m_denKei and m_tokKei
' and the counters m_xlsOutRowCount and m_outPageCount.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    '　　　得意先元帳　　FRM_LU31_001.vb　　

    'EXCELファイル名 得意先元帳用

    '設計

    '　　スプレッド操作
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer

        ' rtn starts as C_ERROR, so an early Exit Try or any exception returns an error; only
        ' reaching the end of the Try sets C_OK.
        Dim rtn As Integer = C_ERROR

        Try

            PO_ErrMsg = ""

            With Me.spdMain.ActiveSheet

                ' When AddSpdRow reports failure, the method stops with rtn still C_ERROR, and
                ' PO_ErrMsg keeps whatever message that call set.
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

                ' The code writes to rowNo and rowNo + 1, which are the last two rows of the
                ' sheet; with 10 rows, rows 8 and 9 are filled.
                Dim rowNo As Integer = .RowCount - 2

                .Cells(rowNo, C_DSN_COLS_KESIARI).Value = ""

                ' The carry-forward label and balances are written only when UrikakeUri or
                ' MaeukeUri is set or GenkinUri is off. The KESIARI cells are written in every
                ' case.
                If m_Joken.UrikakeUri OrElse m_Joken.MaeukeUri OrElse Not m_Joken.GenkinUri Then
                    .Cells(rowNo + 1, 2).Value = "　　　　　　　　　　　　　　【繰越】"
                    ' Column 11 holds the balances. With Taisyo.All, MaeStartZan goes in the upper
                    ' row and UriStartZan in the lower row. With Mae, only the upper row is
                    ' filled. Any other value fills only the lower row.
                    If m_Joken.Taisyo = Taisyo.All Then
                        .Cells(rowNo, 11).Value = m_tokKei.MaeStartZan
                        .Cells(rowNo + 1, 11).Value = m_tokKei.UriStartZan
                    ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                        .Cells(rowNo, 11).Value = m_tokKei.MaeStartZan
                    Else
                        .Cells(rowNo + 1, 11).Value = m_tokKei.UriStartZan
                    End If
                End If
                ' The lower row's KESIARI cell gets 0, while the upper row's KESIARI cell got an
                ' empty string, whichever branch ran.
                .Cells(rowNo + 1, C_DSN_COLS_KESIARI).Value = 0
            End With

            rtn = C_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name()
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Applies outline and inner borders to a block on spdMain's active sheet. PI_Kei switches the
    ''' top and bottom sides to the style cast from C_DSN_COLS_KESINASI_ZANNASI. Failures are shown
    ''' in a message box here, and the caller sees only C_OK or C_ERROR.
    ''' </summary>
    Private Function SpdWriteKeisen( _
                              ByVal PI_Kei As Boolean, _
                              ByVal PI_TopRow As Integer, _
                              ByVal PI_LeftCol As Integer, _
                              ByVal PI_RowCount As Integer, _
                              ByVal PI_ColCoount As Integer, _
                              ByVal PI_LineTop As Boolean, _
                              ByVal PI_LineLeft As Boolean, _
                              ByVal PI_LineRight As Boolean, _
                              ByVal PI_LineBottom As Boolean _
                              ) As Integer

        Dim ErrMsg As String = ""

        Dim rtn As Integer = C_ERROR

        Try

            ' Each side whose flag is False stays Nothing and is passed that way into
            ' ComplexBorder.
            Dim BdsTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BdsLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BdsRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BdsBottom As FarPoint.Win.ComplexBorderSide = Nothing

            With Me.spdMain.ActiveSheet

                ' CellRange takes row, column, row count, column count; for example (5, 1, 2, 12)
                ' covers rows 5–6 and columns 1–12.
                Dim rangeCell As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                If PI_LineTop Then
                    If PI_Kei Then
                        BdsTop = New FarPoint.Win.ComplexBorderSide(CType(C_DSN_COLS_KESINASI_ZANNASI, FarPoint.Win.ComplexBorderSideStyle))
                    Else
                        BdsTop = New FarPoint.Win.ComplexBorderSide(CType(FarPoint.Win.ComplexBorderSideStyle.ThinLine, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If

                If PI_LineLeft Then
                    BdsLeft = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineRight Then
                    BdsRight = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If

                If PI_LineBottom Then
                    If PI_Kei Then
                        BdsBottom = New FarPoint.Win.ComplexBorderSide(CType(C_DSN_COLS_KESINASI_ZANNASI, FarPoint.Win.ComplexBorderSideStyle))
                    Else
                        BdsBottom = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If

                .SetOutlineBorder(rangeCell, New FarPoint.Win.ComplexBorder(BdsLeft, BdsTop, BdsRight, BdsBottom))

                ' The inner border gets a thin line in the first ComplexBorder position on every
                ' call, whatever the four flags are.
                Dim BdsInsideHorizontal As FarPoint.Win.ComplexBorderSide = New FarPoint.Win.ComplexBorderSide(CType(FarPoint.Win.ComplexBorderSideStyle.ThinLine, FarPoint.Win.ComplexBorderSideStyle))
                .SetInsideBorder(rangeCell, New FarPoint.Win.ComplexBorder(BdsInsideHorizontal, Nothing, Nothing, Nothing))
            End With

            rtn = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name()
        Finally

            ' Errors never leave this method as exceptions; a non-empty ErrMsg means the Catch ran
            ' and the user is warned here.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Builds the whole report, one customer at a time. Returns C_OK only when every customer is
    ''' processed. A failed row print or a cancel jumps to PRINT_END with rtn still C_ERROR, after
    ''' the Finally has closed the report and shown strErrMsg.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strErrMsg As String = ""

        Dim rtn As Integer = C_ERROR

        Try

            ' dtDen holds detail rows and dtTok holds one row per customer with START_ZAN,
            ' END_ZAN, MAE_START_ZAN and MAE_END_ZAN.
            Dim dtDen As DataTable = m_ds.Tables(0)
            Dim dtTok As DataTable = m_dsZan.Tables(0)

            With XlsxReport1

                ' The progress maximum is the customer count. CountUp runs once per customer at
                ' TOK_NEXT, skipped customers included, so the bar reaches the count.
                m_frmSyori.SetBarValue(dtTok.Rows.Count, 0, 0)

                ' The template is opened and the first page started and repeated before any Cell
                ' write; Cell values depend on that page existing.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(CType(0, ReportMode), "得意先元帳")
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                ' The row counter restarts at 0 for the first page; KaiPage resets it on every
                ' later page.
                m_xlsOutRowCount = 0

                For i_tok As Integer = 0 To dtTok.Rows.Count - 1

                    Dim drDen As DataRow = Nothing

                    '2013/05/10 得意先マスタ出力時
                    If m_Joken.chkToksk_Out = False Then
                        drDen = Nothing

                        ' A linear scan keeps only the first detail row whose trimmed SEQSK_CD
                        ' matches. The print loop later walks forward from that row, so all rows
                        ' for one customer must sit together in dtDen.
                        For i_den As Integer = 0 To dtDen.Rows.Count - 1
                            '2011/05/06シーケンスコード追加
                            If Trim(CStr(dtTok.Rows(i_tok).Item("SEQSK_CD"))) = Trim(CStr(dtDen.Rows(i_den).Item("SEQSK_CD"))) Then
                                drDen = dtDen.Rows(i_den)
                                Exit For
                            End If
                        Next
                    Else
                        drDen = Nothing
                        For i_den As Integer = 0 To dtDen.Rows.Count - 1
                            ' With chkToksk_Out set, customers are matched on trimmed TOKSK_CD
                            ' instead of SEQSK_CD.
                            If Trim(CStr(dtTok.Rows(i_tok).Item("TOKSK_CD"))) = Trim(CStr(dtDen.Rows(i_den).Item("TOKSK_CD"))) Then
                                drDen = dtDen.Rows(i_den)
                                Exit For
                            End If
                        Next
                    End If

                    '2013/05/10 得意先マスタ出力時
                    If m_Joken.chkToksk_Out = False Then
                        ' Exclusion rules. A customer that matches any rule jumps to TOK_NEXT and
                        ' prints nothing.
                        If m_Joken.Taisyo = Taisyo.All Then
                            ' Under Taisyo.All, both balance pairs must be zero. With
                            ' Jogai_StartZan0 on, START_ZAN 0 and MAE_START_ZAN 0 skip the
                            ' customer, but MAE_START_ZAN 500 does not. Jogai_Hassei0 skips
                            ' customers with no detail row.
                            If (m_Joken.Jogai_StartZan0 And CDec(dtTok.Rows(i_tok).Item("START_ZAN")) = 0 And CDec((dtTok.Rows(i_tok).Item("MAE_START_ZAN"))) = 0) OrElse
                               (m_Joken.Jogai_Hassei0 And drDen Is Nothing) OrElse
                               (m_Joken.Jogai_EndZan0 And CDec(dtTok.Rows(i_tok).Item("END_ZAN")) = 0 And CDec((dtTok.Rows(i_tok).Item("MAE_END_ZAN"))) = 0) Then
                                GoTo TOK_NEXT
                            End If

                            ' Jogai_All0 skips a customer only when it has no detail row and all
                            ' four balances are zero.
                            If (m_Joken.Jogai_All0 AndAlso drDen Is Nothing AndAlso CDec(dtTok.Rows(i_tok).Item("START_ZAN")) = 0) And CDec(dtTok.Rows(i_tok).Item("END_ZAN")) = 0 And CDec(dtTok.Rows(i_tok).Item("MAE_START_ZAN")) = 0 And CDec(dtTok.Rows(i_tok).Item("MAE_END_ZAN")) = 0 Then
                                GoTo TOK_NEXT
                            End If

                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                            ' For Taisyo.Mae, only the MAE_START_ZAN and MAE_END_ZAN columns are
                            ' tested.
                            If (m_Joken.Jogai_StartZan0 And CDec(dtTok.Rows(i_tok).Item("MAE_START_ZAN")) = 0) OrElse
                               (m_Joken.Jogai_Hassei0 And drDen Is Nothing) OrElse
                               (m_Joken.Jogai_EndZan0 And CDec(dtTok.Rows(i_tok).Item("MAE_END_ZAN")) = 0) Then
                                GoTo TOK_NEXT
                            End If

                            If (m_Joken.Jogai_All0 AndAlso drDen Is Nothing AndAlso CDec(dtTok.Rows(i_tok).Item("MAE_START_ZAN")) = 0) And CDec(dtTok.Rows(i_tok).Item("MAE_END_ZAN")) = 0 Then
                                GoTo TOK_NEXT
                            End If
                        Else
                            ' For any other Taisyo, only START_ZAN and END_ZAN are tested.
                            If (m_Joken.Jogai_StartZan0 And CDec(dtTok.Rows(i_tok).Item("START_ZAN")) = 0) OrElse
                               (m_Joken.Jogai_Hassei0 And drDen Is Nothing) OrElse
                               (m_Joken.Jogai_EndZan0 And CDec(dtTok.Rows(i_tok).Item("END_ZAN")) = 0) Then
                                GoTo TOK_NEXT
                            End If

                            If (m_Joken.Jogai_All0 AndAlso drDen Is Nothing AndAlso CDec(dtTok.Rows(i_tok).Item("START_ZAN")) = 0) And CDec(dtTok.Rows(i_tok).Item("END_ZAN")) = 0 Then
                                GoTo TOK_NEXT
                            End If
                        End If
                    Else
                        ' With chkToksk_Out set, the only exclusion is having no detail row under
                        ' Jogai_Hassei0.
                        If m_Joken.Jogai_Hassei0 And drDen Is Nothing Then
                            GoTo TOK_NEXT
                        End If

                    End If

                    ' m_tokKei must be loaded before the header cells, which read TokskCd,
                    ' TokskNm1, TokskNm2 and TokskRm from it.
                    m_tokKei.Initialize(False, dtTok.Rows(i_tok), 0, 0)

                    ' The first printed customer fills the page opened by Page.Start. Every later
                    ' customer calls KaiPage with PI_MustKaiPage True, so each customer starts on
                    ' a fresh page.
                    If m_outPageCount = 0 Then
                        m_outPageCount += 1

                        .Cell("**会社コード").Value = gstrKaiCd
                        .Cell("**会社略名").Value = gstrKaiRyk

                        .Cell("**条件").Value = m_prtJoken
                        .Cell("**規格・型番名称").Value = gstrKIKAKU_TITLE

                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            .Cell("**入数タイトル").Value = "入数"
                            .Cell("**ｹｰｽ数タイトル").Value = "ｹｰｽ数"
                        End If
                        ' The invariant culture keeps the slash separators regardless of the
                        ' machine's date settings.
                        .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"

                        .Cell("**得意先コード").Value = m_tokKei.TokskCd
                        .Cell("**得意先名１、２").Value = m_tokKei.TokskNm1 & " " & m_tokKei.TokskNm2

                        If m_Joken.chkToksk_Out = False Then
                            If m_Joken.Taisyo = Taisyo.All Then
                                .Cell("**前受残高").Value = "前受残高"
                                .Cell("**売掛残高").Value = "売掛残高"
                            ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                                .Cell("**前受残高").Value = "前受残高"
                            Else
                                .Cell("**売掛残高").Value = "売掛残高"
                            End If
                        End If

                        If m_Joken.Bikou_Up = Bikou_Up_Hyo.Nounyusaki Then
                            .Cell("**納入得意先名").Value = "納入先名1"
                        ElseIf m_Joken.Bikou_Up = Bikou_Up_Hyo.Toksk Then
                            .Cell("**納入得意先名").Value = "得意先コード＋得意先略名"
                        End If

                        If PI_ForExcel Then
                            '2011/04/11　シートの名前の変更
                            .Cell("**エクセル出力時改シート名").Value = m_tokKei.TokskRm
                        End If

                    Else
                        KaiPage(True, PI_ForExcel)
                    End If

                    ' The same condition that adds carry-forward rows on the grid. The
                    ' carry-forward row is also left out when chkToksk_Out is set.
                    If m_Joken.UrikakeUri OrElse m_Joken.MaeukeUri OrElse Not m_Joken.GenkinUri Then
                        '2013/05/10 得意先マスタ出力時
                        If Not m_Joken.chkToksk_Out Then
                            ' A negative result abandons the report through PRINT_END; the Finally
                            ' still ends the report and shows strErrMsg.
                            If PrintRowKurikosi(strErrMsg) < 0 Then
                                GoTo PRINT_END
                            End If
                        End If
                    End If

                    ' A customer without details still gets an empty slip total and then its
                    ' customer total row.
                    If drDen Is Nothing Then
                        m_denKei.Initialize(True, Nothing, 0, 0)
                    Else
                        ' The slip totals start from the customer's opening balances, so the
                        ' running balance continues from the carry-forward.
                        m_denKei.Initialize(True, drDen, m_tokKei.UriStartZan, m_tokKei.MaeStartZan)

                        ' nPtr starts at the first matching detail row and is advanced row by row
                        ' below.
                        Dim nPtr As Integer = dtDen.Rows.IndexOf(drDen)

                        ' The previous type and number start at "" and 0, so the first row takes
                        ' the new-slip branch. nPtrdummy remembers the start row so no subtotal
                        ' prints before the first slip.
                        Dim strDataTypePrev As String = ""
                        Dim nDataNoPrev As Integer = 0
                        Dim nPtrdummy As Integer = nPtr
                        '2013/05/10　得意先マスタ出力時
                        If m_Joken.chkToksk_Out = True Then
                            GoTo chkToksk_Yes
                        End If
                        '2013/05/10　得意先マスタ出力時

RowPrint1:
                        ' The loop stops at the first row with a different SEQSK_CD, so only the
                        ' contiguous run starting at nPtr belongs to this customer.
                        Do While dtDen.Rows.Count > nPtr _
                            AndAlso m_tokKei.SeqskCd = Trim(CStr(dtDen.Rows(nPtr).Item("SEQSK_CD")))
                            ' A row with the same DATA_TYPE and DATA_NO as the previous row
                            ' continues the same slip. For rows (A,1), (A,1), (A,2), the second
                            ' continues and the third starts a new slip. In Denpyo mode,
                            ' continuation lines are not printed.
                            If strDataTypePrev = CStr(dtDen.Rows(nPtr).Item("DATA_TYPE")) _
                            And nDataNoPrev = CInt(dtDen.Rows(nPtr).Item("DATA_NO")) Then
                                '1行にまとめる場合
                                If m_Joken.DenKei = DenpyoKei.Denpyo Then GoTo THROUGH1
                                If PrintRowMeisai(dtDen.Rows(nPtr), _
                                                  strErrMsg _
                                                  ) < 0 Then GoTo PRINT_END
THROUGH1:
                            Else
                                ' When a new slip starts after the first one, the previous slip's
                                ' subtotal is printed unless the mode is Meisai. That slip is
                                ' added into m_tokKei. m_denKei is then reseeded with the current
                                ' balances so the running balance carries over.
                                If nPtr <> nPtrdummy Then
                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                        '改シート・伝票毎小計
                                        If PrintRowKei(False, strErrMsg) < 0 Then GoTo PRINT_END
                                    End If
                                    '得意先計に加算
                                    CalcAddTokKei()
                                    m_denKei.Initialize(True, dtDen.Rows(nPtr), m_tokKei.UriCurrentZan, m_tokKei.MaeCurrentZan)
                                End If
                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    '明細を出力する 
                                    If PrintRowMeisai(dtDen.Rows(nPtr), _
                                                  strErrMsg _
                                                  ) < 0 Then GoTo PRINT_END
                                End If
                            End If
                            ' Every row is added to the slip totals, whether or not its detail
                            ' line was printed.
                            CalcAddDenKei(dtDen.Rows(nPtr))
                            strDataTypePrev = CStr(dtDen.Rows(nPtr).Item("DATA_TYPE"))
                            nDataNoPrev = CInt(dtDen.Rows(nPtr).Item("DATA_NO"))
                            nPtr += 1
                        Loop

                        ' Skips the TOKSK_CD loop, which runs only when chkToksk_Out is set.
                        GoTo RowPrint1_End
chkToksk_Yes:
                        ' Same slip grouping as the loop above, but the customer's run of rows is
                        ' bounded by TOKSK_CD.
                        Do While dtDen.Rows.Count > nPtr _
                                                    AndAlso m_tokKei.TokskCd = Trim(CStr(dtDen.Rows(nPtr).Item("TOKSK_CD")))

                            If strDataTypePrev = CStr(dtDen.Rows(nPtr).Item("DATA_TYPE")) _
                            And nDataNoPrev = CInt(dtDen.Rows(nPtr).Item("DATA_NO")) Then
                                '1行にまとめる場合
                                If m_Joken.DenKei = DenpyoKei.Denpyo Then GoTo THROUGH2
                                If PrintRowMeisai(dtDen.Rows(nPtr), _
                                                  strErrMsg _
                                                  ) < 0 Then GoTo PRINT_END
THROUGH2:
                            Else
                                If nPtr <> nPtrdummy Then
                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                        '改シート・伝票毎小計
                                        If PrintRowKei(False, strErrMsg) < 0 Then GoTo PRINT_END
                                    End If
                                    '得意先計に加算
                                    CalcAddTokKei()
                                    m_denKei.Initialize(True, dtDen.Rows(nPtr), m_tokKei.UriCurrentZan, m_tokKei.MaeCurrentZan)
                                End If
                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    '明細を出力する 
                                    If PrintRowMeisai(dtDen.Rows(nPtr), _
                                                  strErrMsg _
                                                  ) < 0 Then GoTo PRINT_END
                                End If
                            End If
                            CalcAddDenKei(dtDen.Rows(nPtr))
                            strDataTypePrev = CStr(dtDen.Rows(nPtr).Item("DATA_TYPE"))
                            nDataNoPrev = CInt(dtDen.Rows(nPtr).Item("DATA_NO"))
                            nPtr += 1
                        Loop
RowPrint1_End:
                        ' Prints the subtotal for the last slip, which the loops never reach
                        ' because no following slip triggers it.
                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                            '改シート・伝票毎小計
                            If PrintRowKei(False, strErrMsg) < 0 Then GoTo PRINT_END
                        End If

                    End If

                    '得意先計に加算
                    CalcAddTokKei()

                    '得意先計を出力する
                    If PrintRowKei(True, strErrMsg) < 0 Then GoTo PRINT_END

' Skipped customers land here too, so progress and cancel handling happen for every customer.
TOK_NEXT:

                    m_frmSyori.CountUp(0)
                    ' DoEvents lets a click on the progress form's cancel button be processed
                    ' between customers.
                    Application.DoEvents()
                    '中止
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        GoTo PRINT_END
                    End If

                Next

                ' Normal completion; the Finally calls End again, and any error from that repeat
                ' is swallowed.
                .Page.End()
                .Report.End()

            End With

            rtn = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name()
        Finally

            ' Runs on every path, including GoTo PRINT_END and exceptions, so the report is ended
            ' even after a partial print.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

' Reached only by GoTo from inside the Try. Control passes through the Finally first, and rtn
' stays C_ERROR.
PRINT_END:
        Return rtn
    End Function

    '　　帳票出力

    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' Returns True only when a new page was started.
        Dim rtn As Boolean = False

        ' Example: with m_Design_StartRow 8, m_Design_PageRow 50 and m_Design_Rows 3, a count of
        ' 40 gives row 48. 48 + 2 = 50 is not above 50, so there is no break. A count of 41 gives
        ' 49 + 2 = 51, which forces a break.
        Dim currentRow As Integer = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1

            ' A new page starts when it is forced, when the current row has reached the page
            ' length, or when the next block of m_Design_Rows would run past it.
            If PI_MustKaiPage Or _
                  currentRow >= m_Design_PageRow Or _
                  currentRow + (m_Design_Rows - 1) > m_Design_PageRow Then

                ' Page.Next and Repeat lay out a new page, so every header cell below has to be
                ' written again.
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk

                .Cell("**条件").Value = m_prtJoken
                .Cell("**規格・型番名称").Value = gstrKIKAKU_TITLE

                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    .Cell("**入数タイトル").Value = "入数"
                    .Cell("**ｹｰｽ数タイトル").Value = "ｹｰｽ数"
                End If
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**得意先コード").Value = m_tokKei.TokskCd
                .Cell("**得意先名１、２").Value = m_tokKei.TokskNm1 & " " & m_tokKei.TokskNm2

                If m_Joken.UrikakeUri OrElse m_Joken.MaeukeUri OrElse Not m_Joken.GenkinUri Then
                    '2013/05/10 得意先マスタ出力時
                    If Not m_Joken.chkToksk_Out Then
                        If m_Joken.Taisyo = Taisyo.All Then
                            .Cell("**前受残高").Value = "前受残高"
                            .Cell("**売掛残高").Value = "売掛残高"
                        ElseIf m_Joken.Taisyo = Taisyo.Mae Then
                            .Cell("**前受残高").Value = "前受残高"
                        Else
                            .Cell("**売掛残高").Value = "売掛残高"
                        End If
                    End If
                End If

                If m_Joken.Bikou_Up = Bikou_Up_Hyo.Nounyusaki Then
                    .Cell("**納入得意先名").Value = "納入先名1"
                ElseIf m_Joken.Bikou_Up = Bikou_Up_Hyo.Toksk Then
                    .Cell("**納入得意先名").Value = "得意先コード＋得意先略名"
                End If

                ' The sheet-name cell is written only when the caller asks, which PrintData does
                ' for Excel output.
                If PI_ReplaceKaiSheetNm Then
                    '2011/04/11　シートの名前の変更
                    .Cell("**エクセル出力時改シート名").Value = m_tokKei.TokskRm
                End If

                ' The page count rises and the row counter restarts, so row positions are measured
                ' from the top of the new page.
                m_outPageCount += 1
                m_xlsOutRowCount = 0

                rtn = True

            End If

        End With

        Return rtn

    End Function

    ''' <summary>
    ''' Draws a box around one block of m_Design_Rows by m_Design_Cols cells at the current output
    ''' row. Failures are shown in a message box, and the caller gets only C_OK or C_ERROR.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim ErrMsg As String = ""

        Dim rtn As Integer = C_ERROR

        Try

            With XlsxReport1

                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = CType(&H1000000, AdvanceSoftware.VBReport.BorderStyle)
                Dim colLeft As Integer = 1
                ' Example: with m_Design_StartRow 8, a count of 3, m_Design_Rows 2 and
                ' m_Design_Cols 12, the box spans rows 10 to 11 and columns 1 to 12.
                Dim rowStart As Integer = CInt(m_Design_StartRow) + m_xlsOutRowCount - 1
                Dim colRight As Integer = colLeft + m_Design_Cols - 1
                Dim rowEnd As Integer = rowStart + CInt(m_Design_Rows - 1)

                ' A right line goes on the whole block first, then a top line on its first row, a
                ' bottom line on its last row, a left line on its first column and a right line on
                ' its last column.
                .Pos(colLeft, rowStart, colRight, rowEnd).Attr.LineRight(lineStyle, CType(1879048200, xlColor))
                .Pos(colLeft, rowStart, colRight, rowStart).Attr.LineTop(lineStyle, CType(1879048200, xlColor))
                .Pos(colLeft, rowEnd, colRight, rowEnd).Attr.LineBottom(lineStyle, CType(1879048200, xlColor))
                .Pos(colLeft, rowStart, colLeft, rowEnd).Attr.LineLeft(lineStyle, CType(1879048200, xlColor))
                .Pos(colRight, rowStart, colRight, rowEnd).Attr.LineRight(lineStyle, CType(1879048200, xlColor))

            End With

            rtn = C_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name()
        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return rtn

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are passed, with the report object, to
        ' Com02_JudgeVBReportError.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

End Class
