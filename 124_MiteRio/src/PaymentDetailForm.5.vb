' Builds the payment detail report in two ways: by passing the on-screen grid to the shared Excel
' direct-output routine, or by filling an Excel template row by row with VBReport. PrintCommon
' checks the template and opens the progress form, then picks the totals layout or PrintDataHyo.
' PrintDataHyo walks the first table of _dataSet in order and compares up to three key columns
' with the previous row. When a key changes it writes subtotal rows through PrintRowHyo_Kei before
' the next detail row from PrintRowHyo_Meisai. Both row writers call KaiPageHyo first and share
' m_xlsOutRowCount as the offset of the next free block on the current page, so each must advance
' it by LineCount after writing.
Imports System.Text
Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    ''' --------------------------------------------
    ''' <summary>
    '''     出力先指定処理</summary>
    ''' --------------------------------------------
    Protected Overrides Sub SubF11Syori()

        ' An empty message means success; any text left here by a check or a caught exception is
        ' shown once in the Finally block.
        Dim strErrMsg As String = ""
        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                ' Exit Sub inside Try still runs Finally, so the "no data" message is shown there
                ' and the form state is restored.
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ''操作ログ書き込み
            Call FK01_WriteOpeLog("エクセル", _
                                  cboJoken.Text & ", 支払日: " & _
                                  txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            ' Resets the shared condition text; this path writes the date range and sort order on
            ' two lines, while PrintCommon writes them on one line.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("支払日: " & Com06.Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.DenYmdTo) & " ")

            Dim prtKoumoku As String = ""
            ' Joins the non-blank sort key names with "、" and ends with "順", e.g. keys A and B
            ' give "A、B順".
            If Trim(m_Joken.Key(1)) <> "" Then
                prtKoumoku = m_Joken.Key(1)
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                prtKoumoku = prtKoumoku & "、" & m_Joken.Key(2)
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                prtKoumoku = prtKoumoku & "、" & m_Joken.Key(3)
            End If
            m_prtJoken.AppendLine(prtKoumoku & "順")

            ' Hands the grid contents and the condition text to the shared direct-output routine;
            ' it may fill strErrMsg, which the Finally block then shows.
            Call SetExceDirectOut(Me, m_Joken.JokenNm, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMsg.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        stMsg.GetMethod.Name
        Finally
            Try
                ' Closes a progress form left open by an earlier failed run, so the form never
                ' stays on screen after an error.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' --------------------------------------------
    ''' <summary>
    '''     エクセル出力の共通処理</summary>
    ''' <param name="PI_ForExcel">(INP)True=SpreadDataSetHelper用,
    '''                               False=ExcelDirect用</param>
    ''' <returns>-255：例外エラー発生
    '''                0：完了
    '''          それ以外：エラーコード</returns>
    ''' --------------------------------------------
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' Starts as -255 so every early Return reports failure; only a full run sets it to 0.
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""

            'エクセルデザインファイルがあるか？
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' Includes the full template path in the message so the user can see which file is
                ' missing.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Return ret
            End If

            'プリントＪＯＢ登録（条件印字情報）
            m_prtJoken.Length = 0
            ' Puts the date range and each non-blank key name with "順" on one line, separated by
            ' spaces; this text goes into the "**条件" cell on every page.
            m_prtJoken.Append("支払日: " & Com06.Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            If Trim(m_Joken.Key(1)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(1) & "順" & " ")
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(2) & "順" & " ")
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(3) & "順" & " ")
            End If

            '処理中メッセージ
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' Sets the progress bar to an initial state; PrintDataHyo resets its maximum to the
            ' row count once the data is known.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The totals layout and the detail layout share the progress form and condition text;
            ' a negative result returns -255 with PO_ErrMsg still empty, because the callee shows
            ' its own message.
            If m_Joken.SyukeiGokei Then
                '集計・合計表
                If PrintDataGokei() < 0 Then Return ret
            Else
                'データ出力処理
                If PrintDataHyo(PI_ForExcel) < 0 Then Return ret
            End If

            '処理中画面を閉じる
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            ' The progress form is closed here only on success; on failure it stays in m_frmSyori
            ' for the caller to close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ret = 0

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMsg.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        stMsg.GetMethod.Name
        End Try

        Return ret

    End Function


    ''' --------------------------------------------
    ''' <summary>
    '''     データ出力処理</summary>
    ''' <returns>-255：例外エラー発生
    '''                0：完了
    '''          それ以外：エラーコード</returns>
    ''' --------------------------------------------
    Private Function PrintDataHyo(ByVal PI_ForExcel As Boolean) As Integer

        Dim strErrMsg As String = ""
        Dim dt As DataTable
        ' keyOrd and keyNO give the range of subtotal levels to flush, from keyOrd down to keyNO;
        ' they are also passed to SetPreKey.
        Dim keyOrd As Integer = 3
        Dim keyNO As Integer = 1
        Dim ret As Integer = -255
        Dim PI_Key1First As Boolean

        Try

            '各キー部
            For ii = 0 To 3
                ' Index 0 holds the grand total and indexes 1 to 3 hold the key subtotals; all
                ' four start from zero for each run.
                _subtotalGroups(ii).Initialize()
            Next

            '指定キーを抽出（表示/非表示は加味していない）
            dt = _dataSet.Tables(0)

            ' Stores the first row's keys before the loop, so row 0 has a previous key to compare
            ' with and the first page header can show the first group; an empty table throws here
            ' and is reported through the catch.
            If SetPreKey(dt.Rows(0), _
                         strErrMsg, _
                         keyOrd, keyNO) < 0 Then Return ret

            With XlsxReport1

                'プログレスバー初期化
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                '------------------------------------------------------------
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Speed mode writes the report from the template named by FileName; Page.End and
                ' Report.End must close it, as the Finally block also does.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "支払明細表")

                .Report.File()

                .Page.Start(m_Joken.DesignSheetNm, "1")

                ' Repeats the template page layout over PageRowCount rows; KaiPageHyo repeats the
                ' same call on each new page.
                .Page.Repeat(1, m_Joken.PageRowCount)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                '改頁（条件に応じて改頁する）
                If m_Joken.KaiPage Then
                    ' With page-per-group on, the header shows the first group's code and name,
                    ' taken from m_preKey and m_keyNm after SetPreKey.
                    .Cell("**グループコード", 0, 0).Value = m_preKey(1)
                    .Cell("**グループ名", 0, 0).Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル", 0, 0).Value = m_Joken.JokenNm
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString()
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The sheet name cell is filled only for the SpreadDataSetHelper path, so each
                ' group's page can be named "code_name".
                If m_Joken.KaiPage And PI_ForExcel = True Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_preKey(1) & "_" & m_keyNm(1)
                End If

                '項目タイトル行（条件に応じて出し分け）
                For ii = 0 To m_cellList.Count - 1
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Value = m_cellList(ii).JpnNm
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.BackColor = Color.LightGray
                Next

                '------------------------------------------------------------
                '明細出力
                m_xlsOutRowCount = 0

                ' Each row either just prints (row 0) or first closes the subtotals for every key
                ' level that changed since the previous row.
                For ii = 0 To dt.Rows.Count - 1

                    ' Row 0 has no previous row to compare with, so no subtotal is written before
                    ' it.
                    If ii = 0 Then
                        '先頭行は強制出力
                        If PrintRowHyo_Meisai(dt.Rows(ii), False, PI_ForExcel) < 0 Then Return ret

                    Else
                        'キー退避
                        For jj = 1 To 3
                            ' Only configured key columns are read; an unused key keeps its old
                            ' m_curKey value.
                            If m_Joken.ColNm_Key(jj) <> "" Then
                                m_curKey(jj) = Trim(dt.Rows(ii).Item(m_Joken.ColNm_Key(jj)))
                            End If
                        Next

                        '前行とkeyが異なった かつ KEY有 なら 小計行 を pre側 の項目をmixして出力
                        If (m_preKey(1) = m_curKey(1) And _
                            m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2) And _
                            m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3)) = False Then

                            ' The outer test counts the keys as unchanged only when all three are
                            ' configured and equal, so with fewer keys it passes every row; here
                            ' the level is picked: same key1 and key2 flush level 3 only, same
                            ' key1 flushes 3 and 2, otherwise 3 to 1. PrintRowHyo_Kei skips levels
                            ' with no key column, so e.g. with key3 unset and key1 and key2 the
                            ' same, nothing prints and only group 3 is reset.
                            If m_preKey(1) = m_curKey(1) And _
                               m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2) Then
                                keyOrd = 3 : keyNO = 3
                            ElseIf m_preKey(1) = m_curKey(1) Then
                                keyOrd = 3 : keyNO = 2
                            Else
                                keyOrd = 3 : keyNO = 1
                            End If
                            ' Flushes from the innermost level out, so a level 3 subtotal prints
                            ' above its level 2 and level 1 totals, and each printed group is
                            ' zeroed before new rows add to it.
                            For kk = keyOrd To keyNO Step -1
                                'キー部計
                                If PrintRowHyo_Kei(kk, strErrMsg) < 0 Then Return ret

                                _subtotalGroups(kk).Initialize()
                            Next
                        End If

                        ' A key1 change is what forces a new page in PrintRowHyo_Meisai when
                        ' KaiPage is on.
                        If m_preKey(1) <> m_curKey(1) Then
                            PI_Key1First = True
                        Else
                            PI_Key1First = False
                        End If

                        'キー退避
                        If SetPreKey(dt.Rows(ii), _
                                     strErrMsg, _
                                     keyOrd, keyNO) < 0 Then Return ret

                        '明細出力
                        If PrintRowHyo_Meisai(dt.Rows(ii), PI_Key1First, PI_ForExcel) < 0 Then Return ret

                    End If

                    'プログレスバーカウントアップ
                    m_frmSyori.CountUp(0)
                    ' Lets the progress form repaint and register a Cancel click during the long
                    ' loop.
                    Application.DoEvents()

                    'キャンセルボタン押下時は中止
                    If m_frmSyori.CancelClicked Then
                        strErrMsg = "処理を中止しました。"
                        Return ret
                    End If
                    '------------------------------------------------------------
                Next

                '最終のキー部計（Brake処理）
                For kk = 3 To 0 Step -1

                    ' After the last row, closes all open groups from level 3 down to level 0;
                    ' level 0 is the grand total and prints only when GokeiOn(0) is set.
                    If PrintRowHyo_Kei(kk, strErrMsg) < 0 Then Return ret

                Next

                .Page.End()
                .Report.End()

            End With

            ret = 0

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMsg.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        stMsg.GetMethod.Name

        Finally

            ' Ends the page and report again even after a normal finish; a second End or an End
            ' with no open report throws and is ignored, so the template file is released after an
            ' error or a cancel.
            Try
                'レポートエラー等で中断するとIOエラーになるので、ファイルオープン状態を解除
                XlsxReport1.Page.End()      'ページ印刷終了
                XlsxReport1.Report.End()    'リポート印刷終了
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return ret

    End Function


    ''' --------------------------------------------
    ''' <summary>
    '''     改頁処理</summary>
    ''' <param name="PI_MustKaiPage">(INP)True=強制改ページ</param>
    ''' <returns>True=改ページ発生、False=改ページ無し</returns>
    ''' --------------------------------------------
    Private Function KaiPageHyo(ByVal PI_MustKaiPage As Boolean, _
                                ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim ret As Boolean = False

        Dim maxRow As Integer
        ' The current page position in template rows: output rows used so far plus the data start
        ' line.
        maxRow = m_xlsOutRowCount + m_Joken.DataStartLine

        With XlsxReport1

            ' Breaks on a forced request, when the page is full, or when the next block of
            ' LineCount rows would pass PageRowCount. Example: DataStartLine 5, PageRowCount 40,
            ' LineCount 2, used 34 gives 39, and 39 + 2 = 41 > 40 so it breaks; with 33 used, 38 +
            ' 2 = 40 does not.
            If PI_MustKaiPage = True Or _
               maxRow >= m_Joken.PageRowCount Or _
                        maxRow + m_Joken.LineCount > m_Joken.PageRowCount Then

                ' Writes the same headers as the first page; the group cells use m_preKey and
                ' m_keyNm, which the caller has already moved to the new group before a forced
                ' break.
                .Page.Next(True)
                .Page.Repeat(1, m_Joken.PageRowCount)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                If m_Joken.KaiPage Then
                    .Cell("**グループコード", 0, 0).Value = m_preKey(1)
                    .Cell("**グループ名", 0, 0).Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル", 0, 0).Value = m_Joken.JokenNm
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString()
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '項目タイトル行
                For ii = 0 To m_cellList.Count - 1
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Value = m_cellList(ii).JpnNm
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ii).pt.X, m_cellList(ii).pt.Y).Attr.BackColor = Color.LightGray
                Next

                ' Only a forced group break on the Excel path names a new sheet; breaks caused by
                ' a full page keep the current group's sheet name.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_preKey(1) & "_" & m_keyNm(1)
                End If

                'エクセル上の出力行のセット
                m_xlsOutRowCount = 0

                '改頁した
                ret = True

            End If

        End With

        ' Returns True when a new page was started; the callers shown here ignore the result and
        ' rely on m_xlsOutRowCount being reset.
        Return ret

    End Function

    ''' --------------------------------------------
    ''' <summary>
    '''     明細部出力</summary>
    ''' <param name="PI_row">  (INP)行DataRow</param>
    ''' --------------------------------------------
    Private Function PrintRowHyo_Meisai(ByRef PI_row As DataRow, _
                                        ByVal PI_Key1First As Boolean, _
                                        ByVal PI_ForExcel As Boolean) As Integer

        Dim strErrMsg As String = ""
        Dim cd As PaymentDetailModule.CellDef
        Dim col As Integer
        Dim row As Integer
        Dim ret As Integer = -255

        Try

            With XlsxReport1
                '改頁チェック
                If m_Joken.KaiPage And PI_Key1First Then
                    ' A key1 change forces a new page only when page-per-group is on; otherwise
                    ' the page breaks only when the block no longer fits.
                    Call KaiPageHyo(True, PI_ForExcel)
                Else
                    Call KaiPageHyo(False, PI_ForExcel)
                End If

                For ii As Integer = 0 To m_cellList.Count - 1
                    cd = m_cellList(ii)
                    col = cd.pt.X
                    ' Rows are offset from m_xlsOutRowCount, so a block of LineCount rows can hold
                    ' cells on several display lines through pt.Y.
                    row = m_xlsOutRowCount + cd.pt.Y

                    '出力位置のプロパティを設定
                    Select Case cd.cellType
                        Case PaymentDetailModule.enmCellType.LeftTxt
                            .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                        Case PaymentDetailModule.enmCellType.RightTxt
                            .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        Case PaymentDetailModule.enmCellType.CenterTxt
                            .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                        Case PaymentDetailModule.enmCellType.Amount
                            .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", col, row).Attr.Format = "#,##0"
                        Case PaymentDetailModule.enmCellType.ForeignUnitPrice
                            .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", col, row).Attr.Format = "#,##0.0000"
                    End Select

                    '折り返して表示（必要な箇所）
                    If (cd.pt.Y = 1 AndAlso cd.pt.X = m_Joken.Hyoji_1.Count - 1) OrElse _
                       (cd.pt.Y = 2 AndAlso cd.pt.X = m_Joken.Hyoji_2.Count - 1) Then
                        .Cell("**項目", col, row).Attr.WrapText = True
                    End If

                    '該当があればデータセット
                    If cd.fieldNm <> "" Then
                        Select Case cd.format
                            Case PaymentDetailModule.enmOutFormat.day
                                ' Date fields are converted by the Com06 helpers and formatted
                                ' before output.
                                .Cell("**項目", col, row).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(PI_row(cd.fieldNm)))
                            Case Else
                                Select Case cd.cellType
                                    Case PaymentDetailModule.enmCellType.LeftTxt, _
                                         PaymentDetailModule.enmCellType.RightTxt, _
                                         PaymentDetailModule.enmCellType.CenterTxt
                                        '末尾の改行を削除
                                        If CStr(PI_row(cd.fieldNm)) <> "" Then
                                            ' Multi-line text is flattened to one line by turning
                                            ' CRLF into spaces and trimming the ends, e.g. "abc" &
                                            ' vbCrLf becomes "abc".
                                            .Cell("**項目", col, row).Value = Replace(PI_row(cd.fieldNm), vbCrLf, " ").Trim
                                        Else
                                            .Cell("**項目", col, row).Value = Replace(PI_row(cd.fieldNm), vbCrLf, " ")
                                        End If

                                    Case Else
                                        .Cell("**項目", col, row).Value = PI_row(cd.fieldNm)
                                End Select
                        End Select

                    End If
                Next

                'キー部計用に加算
                For ii = 0 To 3
                    ' Each detail amount goes into all four groups at once; the loop in
                    ' PrintDataHyo then resets only the groups whose key changed, so outer totals
                    ' keep growing across inner breaks.
                    _subtotalGroups(ii).Kin += CDec(PI_row("KIN"))
                    _subtotalGroups(ii).MihaKin += CDec(PI_row("MIHA_KIN"))
                Next

                If PrintRowHyo_Keisen() < 0 Then Return ret

            End With

            '出力行の先頭位置を更新
            m_xlsOutRowCount += m_Joken.LineCount

            ' Advances the shared offset past this detail block, so the next row or subtotal
            ' starts below it.
            ret = 0

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMsg.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        stMsg.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function

    ''' --------------------------------------------
    ''' <summary>
    '''     キー部計出力</summary>
    ''' <param name="PI_KeyNo">(INP)キー番号
    '''                         1=キー１
    '''                         2=キー２
    '''                         3=キー３</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>-255：例外エラー発生
    '''                0：完了
    '''          それ以外：エラーコード</returns>
    ''' --------------------------------------------
    Private Function PrintRowHyo_Kei(ByVal PI_KeyNo As Integer, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim cd As PaymentDetailModule.CellDef
        Dim col As Integer
        Dim row As Integer
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Level 0 is the grand total and needs only its GokeiOn flag; levels 1 to 3 also need
            ' a configured key column, otherwise nothing is written and 0 is returned.
            If PI_KeyNo = 0 Then
                '通常キー部計
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    ret = 0
                    Return ret
                End If

            Else
                '改頁キー部計
                If m_Joken.GokeiOn(PI_KeyNo) = False Or _
                   m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    ret = 0
                    Return ret
                End If
            End If

            With XlsxReport1

                '必要に応じて改ページ（強制改ページはしない）
                Call KaiPageHyo(False, False)

                ' Only the KIN and MIHA_KIN cells are filled on a subtotal row, using the same
                ' positions as the detail layout, so the totals line up under their columns.
                For ii As Integer = 0 To m_cellList.Count - 1
                    cd = m_cellList(ii)

                    If cd.fieldNm = "KIN" OrElse _
                       cd.fieldNm = "MIHA_KIN" Then

                        col = cd.pt.X
                        row = m_xlsOutRowCount + cd.pt.Y

                        Select Case cd.fieldNm
                            Case "KIN"
                                .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", col, row).Attr.Format = "#,##0"
                                .Cell("**項目", col, row).Value = _subtotalGroups(PI_KeyNo).Kin

                            Case "MIHA_KIN"
                                .Cell("**項目", col, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", col, row).Attr.Format = "#,##0"
                                .Cell("**項目", col, row).Value = _subtotalGroups(PI_KeyNo).MihaKin
                        End Select

                    End If

                Next

                '計などを右位置に設定
                Dim KEI_row As Integer = m_Joken.DataStartLine + m_xlsOutRowCount + (m_Joken.LineCount - 1)
                ' The label goes on the last template row of the block: DataStartLine + offset +
                ' LineCount - 1, e.g. 5 + 4 + 1 = 10 gives B10 merged to D10. It is indented by
                ' one full-width space per level, so level 2 gets two and the grand total (level
                ' 0) gets none.
                .Cell("B" & KEI_row).Value = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"
                .Cell("B" & KEI_row & ":" & "D" & KEI_row).Attr.MergeCells = True
                ' Bolds the label row from column 1 to Hyoji_1.Count + 1; this call passes the row
                ' as KEI_row - 1 while the label uses the A1 address with KEI_row, so change both
                ' together.
                .Pos(1, KEI_row - 1, m_Joken.Hyoji_1.Count + 1, KEI_row - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                If PrintRowHyo_Keisen() < 0 Then Return ret

            End With

            '出力行の先頭位置を更新
            m_xlsOutRowCount += m_Joken.LineCount

            ret = 0

        Catch ex As Exception
            Dim stMsg As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stMsg.GetMethod.ReflectedType.ToString() & vbCrLf & _
                        stMsg.GetMethod.Name
        End Try

        ' On an exception PO_ErrMsg carries the message, and PrintDataHyo shows it after it
        ' returns -255.
        Return ret

    End Function

End Class
