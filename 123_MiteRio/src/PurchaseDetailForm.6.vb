' Writes the purchase detail list (仕入明細表) into an Excel template through XlsxReport1 as a
' control-break report. PrintDataHyo walks every row of the first DataTable, compares up to three
' key columns with the previous row and emits total rows from the deepest level upward before each
' new detail row. PrintRowHyo_Meisai writes one detail block and adds its amounts into all four
' _subtotalGroups entries. PrintRowHyo_Kei writes one total block from the matching entry. Both
' writers call KaiPageHyo to start a new sheet page when needed, call PrintRowHyo_Keisen to draw
' borders, and then advance the shared row counter m_xlsOutRowCount by m_Joken.LineCount.
Imports AdvanceSoftware.VBReport
''' <summary>
''' LS03 仕入明細表
''' </summary>
''' <remarks>
''' </remarks>
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    ''****** 印刷関連 ************************

    ''' <summary>
    ''' 印刷処理実態(一覧)
    ''' </summary>
    ''' <param name="PI_ForExcel">False:印刷プレビュー出力, True:Excel出力</param>
    ''' <returns>0:成功,0以外:例外エラー</returns>
    ''' <remarks></remarks>
    Private Function PrintDataHyo(ByVal PI_ForExcel As Boolean) As Integer
        ' Collects error text from the catch block and, through ByRef, from SetPreKey and
        ' PrintRowHyo_Kei, so the Finally block can show it once; PrintRowHyo_Meisai shows its own
        ' errors and leaves this empty.
        Dim strERRMsg As String = "" '例外エラー時メッセージ
        ' Stays -255 on every early return, error or cancel; it is set to 0 only after the last
        ' total row and the report end succeed.
        Dim j As Integer = -255
        ' minLevel is the deepest key level to total (always 3) and minGroupNo the shallowest;
        ' totals run from minLevel down to minGroupNo.
        Dim minLevel As Integer = 3
        Dim minGroupNo As Integer = 1

        Try
            'クラス変数初期化
            For ixKei As Integer = 0 To 3
                ' Index 0 accumulates the grand total, and indexes 1 to 3 accumulate the totals
                ' for key columns 1 to 3.
                _subtotalGroups(ixKei).Initialize()
            Next

            Dim dt As DataTable = _dataSet.Tables(0)                           '全データ
            '先頭１行を使用してキー情報、会社コード等設定
            If SetPreKey(dt.Rows(0), strERRMsg, minLevel, minGroupNo) < 0 Then
                Return j
            End If

            With XlsxReport1                                    'Excel出力する場合処理
                'プログレスバー初期化
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The template sheet named by m_Joken.DesignSheetNm becomes page 1, and Repeat
                ' copies template rows 1 to PageRowCount for this page.
                .Report.Start(ReportMode.Design, "仕入明細表")
                .Report.File()
                .Page.Start(m_Joken.DesignSheetNm, "1")
                .Page.Repeat(1, m_Joken.PageRowCount)
                'コードタイトル部
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                If m_Joken.KaiPage Then
                    .Cell("**グループコード").Value = m_preKey(1)         'Excelフィールドはグループコード、グループ名称(テンプレートタイトルを参照／連結する項目)
                    .Cell("**グループ名").Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル").Value = m_Joken.JokenNm
                .Cell("**条件").Value = m_prtJoken.ToString()
                ' Formats with the invariant culture so the date keeps slash separators whatever
                ' the user's locale.
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The sheet-name field is only filled for Excel output with sheet-per-key1 on;
                ' KaiPageHyo refills it on each forced break.
                If m_Joken.KaiPage And PI_ForExcel Then
                    .Cell("**エクセル出力時改シート名").Value = m_preKey(1) & "_" & m_keyNm(1)
                End If

                'ヘッダ項目
                For ixCell As Integer = 0 To m_cellList.Count - 1
                    ' Draws each column title at its template position with thin borders on all
                    ' four sides and a gray fill; KaiPageHyo repeats the same block for every new
                    ' page.
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Value = m_cellList(ixCell).JpnNm
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.BackColor = System.Drawing.Color.LightGray
                Next

                ' Row offset within the current page, counted in template rows; KaiPageHyo resets
                ' it to 0 and each written block adds LineCount.
                m_xlsOutRowCount = 0            'Excel出力行カウンタセット
                Dim bKaiPage As Boolean         'KeyNo=1のキーブレーク時改シート⇒根元に全ての改シートが発生する

                For r As Integer = 0 To dt.Rows.Count - 1                                     'ヘッダ＆明細部
                    If r = 0 Then
                        ' The first row only breaks on overflow, because the first page was
                        ' already started above.
                        If PrintRowHyo_Meisai(dt.Rows(r), False, PI_ForExcel) < 0 Then   '先頭行は強制改シートしない
                            Return j
                        End If
                    Else
                        '前行とのキーブレーク状態判定
                        For ixKey As Integer = 1 To 3
                            If Not m_Joken.ColNm_Key(ixKey) = "" Then    'キー指定有り
                                ' Keys whose column name is empty are not read, so m_curKey keeps
                                ' its earlier value for that level.
                                m_curKey(ixKey) = Trim(CStr(dt.Rows(r)(m_Joken.ColNm_Key(ixKey))))
                            End If
                        Next
                        ' Counts as "no break" only when all three key columns are configured and
                        ' equal; with key 3 unconfigured this test is always false and the Else
                        ' branch runs.
                        If m_preKey(1) = m_curKey(1) And
                            Not m_Joken.ColNm_Key(2) = "" And m_preKey(2) = m_curKey(2) And
                            Not m_Joken.ColNm_Key(3) = "" And m_preKey(3) = m_curKey(3) Then
                        Else
                            ' Example: key1 and key2 equal but key3 changed gives minGroupNo 3, so
                            ' only the level-3 total prints; key1 equal but key2 changed gives 2,
                            ' so levels 3 and 2 print; key1 changed gives 1, so levels 3, 2 and 1
                            ' print.
                            If m_preKey(1) = m_curKey(1) And
                            Not m_Joken.ColNm_Key(2) = "" And m_preKey(2) = m_curKey(2) Then        'Key1,2が一致でKey3が不一致
                                minLevel = 3
                                minGroupNo = 3
                            ElseIf m_preKey(1) = m_curKey(1) Then                                   'Key1が一致でKey2が不一致
                                minLevel = 3
                                minGroupNo = 2
                            Else                                                                    'Key1以下は不一致
                                minLevel = 3
                                minGroupNo = 1
                            End If

                            '行合計印字(グループforです）
                            For keyIX As Integer = minLevel To minGroupNo Step -1
                                If PrintRowHyo_Kei(keyIX, strERRMsg) < 0 Then
                                    Return j
                                End If

                                ' The closed group restarts at zero for the new key value, while
                                ' shallower groups keep accumulating.
                                _subtotalGroups(keyIX).Initialize()
                            Next
                        End If

                        'Key1のキーブレーク時改シートOPでかつ改シートしない場合bKaiPage=Trueのまま行印字
                        bKaiPage = If(Not m_preKey(1) = m_curKey(1), True, False)  'Key1が不一致なら改シートＦLG=True

                        '前行とのキーブレーク状態判定・終了
                        If SetPreKey(dt.Rows(r), strERRMsg, minLevel, minGroupNo) < 0 Then
                            Return j
                        End If

                        '行印字
                        If PrintRowHyo_Meisai(dt.Rows(r), bKaiPage, PI_ForExcel) < 0 Then
                            Return j
                        End If

                    End If

                    m_frmSyori.CountUp(0)
                    ' Lets the progress form handle a click on its cancel button during the loop,
                    ' since CancelClicked is only checked right after.
                    System.Windows.Forms.Application.DoEvents()                             '処理中止の場合終了

                    If m_frmSyori.CancelClicked Then
                        strERRMsg = "処理を中止しました。"
                        ' The Finally block still closes the page and report and shows the cancel
                        ' message.
                        Return j
                    End If

                Next

                'KEY1の最終合計行印字
                For keyIX As Integer = 3 To 0 Step -1
                    If PrintRowHyo_Kei(keyIX, strERRMsg) < 0 Then
                        Return j
                    End If
                Next
                .Page.[End]()
                .Report.End()
                j = 0

            End With

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' PrintDataHyo.
            Dim objStkTrc As New StackTrace
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            strERRMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStkFrm.GetMethod.Name
        Finally
            ' Ends the page and report on every exit path, including early returns and exceptions;
            ' any error from these calls is discarded.
            Try
                XlsxReport1.Page.[End]()
                XlsxReport1.Report.[End]()
            Catch ex As Exception
            End Try

            If strERRMsg <> "" Then
                MessageBox.Show(strERRMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return j
    End Function
    ''' <summary>
    ''' 改シート処理
    ''' </summary>
    ''' <param name="PI_MustKaiPage">改シートを強制実行するか指定(合計欄で強制改シートした後の明細印字時改シートしない)</param>
    ''' <param name="PI_ReplaceKaiSheetNm">改シートOPの場合True設定(以下処理条件)
    ''' <para>①改シートOP中の改シート処理設定時にセットしないこと↓</para>
    ''' <para>　グループ中計時改シート・・・改シート後の小計印字時改シートコードをセットしなくても良いので</para>
    ''' <para>②引数PI_MustKaiPage=True時</para>
    ''' <para>　行計出力後に改シート出力する場合が存在するのでこのタイミングで改シートコードをセット</para>
    ''' <para>　(行計後に改シート出力する例：KEY１が変わる時)</para>
    ''' </param>
    ''' <returns>True:改シートした/False:改シートしていない</returns>
    ''' <remarks></remarks>
    Private Function KaiPageHyo(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        ' Only True when a new page was actually started; neither caller reads the result.
        Dim bolKaiPage As Boolean = False

        With XlsxReport1
            '改ページ必要判定
            Dim intKaisiposi As Integer = m_xlsOutRowCount + m_Joken.DataStartLine
            If PI_MustKaiPage _
                    Or (intKaisiposi >= m_Joken.PageRowCount Or
                        (intKaisiposi + m_Joken.LineCount) > m_Joken.PageRowCount) Then

                ' Adds the next page from the template and re-copies rows 1 to PageRowCount, then
                ' re-writes the same title and header cells as PrintDataHyo.
                .Page.[Next](True)
                .Page.Repeat(1, m_Joken.PageRowCount)
                'コードタイトル部
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                If m_Joken.KaiPage Then
                    .Cell("**グループコード").Value = m_preKey(1)         'Excelフィールドはグループコード、グループ名称(テンプレートタイトルを参照／連結する項目)
                    .Cell("**グループ名").Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル").Value = m_Joken.JokenNm
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                'ヘッダ項目
                For ixCell As Integer = 0 To m_cellList.Count - 1
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Value = m_cellList(ixCell).JpnNm
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(ixCell).Position.X, m_cellList(ixCell).Position.Y).Attr.BackColor = System.Drawing.Color.LightGray
                Next

                ' The sheet name is only replaced on a forced key1 break for Excel output;
                ' overflow breaks keep the name of the current group.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名").Value = m_preKey(1) & "_" & m_keyNm(1)
                End If

                ' The new page's block starts again at offset 0, which PrintRowHyo_Keisen and both
                ' writers add to DataStartLine.
                m_xlsOutRowCount = 0
                bolKaiPage = True
            End If
        End With

        Return bolKaiPage
    End Function
    ''' <summary>
    ''' 一覧行印刷処理(明細)
    ''' </summary>
    ''' <param name="PI_row">全データ(印字対象行)</param>
    ''' <param name="PI_Key1First">KEY1(改シート)の切り替わり時改シートを実行するか? True:改シート実行する False:改シートしない</param>
    ''' <returns>0:成功/0以外:例外エラー</returns>
    ''' <remarks></remarks>
    Private Function PrintRowHyo_Meisai(ByRef PI_row As DataRow, ByVal PI_Key1First As Boolean, ByVal PI_ForExcel As Boolean) As Integer
        Dim strERRMsg As String = "" '例外エラー時メッセージ
        Dim excelCell As CellDefinitions.CellDef
        Dim startX As Integer, startY As Integer
        Dim j As Integer = -255

        Try
            With XlsxReport1
                ' A forced break happens only when sheet-per-key1 is configured and key1 changed;
                ' otherwise the block only moves to a new page when it would pass PageRowCount.
                If m_Joken.KaiPage And PI_Key1First Then            'KEY1のブレーク時改シート
                    KaiPageHyo(True, PI_ForExcel)
                Else                                                'KEY1のブレーク時改シートなし
                    KaiPageHyo(False, PI_ForExcel)    '強制改シートしない
                End If

                '素直に行データ設定
                For ixCell As Integer = 0 To m_cellList.Count - 1
                    excelCell = m_cellList(ixCell)
                    startX = excelCell.Position.X
                    ' The cell's Y is its line within the detail block, and adding the page offset
                    ' places it in the current block.
                    startY = m_xlsOutRowCount + excelCell.Position.Y                          'Class変数の行位置考慮
                    '縦位置異なる場合セル統合解除できないので先に行う
                    Select Case excelCell.cellType
                        Case CellDefinitions.enmCellType.LeftTxt
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                        Case CellDefinitions.enmCellType.RightTxt
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        Case CellDefinitions.enmCellType.CenterTxt
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                        Case CellDefinitions.enmCellType.Kin
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", startX, startY).Attr.Format = "#,##0"
                        Case CellDefinitions.enmCellType.Tnk
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", startX, startY).Attr.Format = gstrFmtTankaSyosuDisp
                        Case CellDefinitions.enmCellType.Jur
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", startX, startY).Attr.Format = gstrFmtJurSyosuDisp
                        Case CellDefinitions.enmCellType.Sur
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", startX, startY).Attr.Format = gstrFmtSurSyosuDisp
                        Case CellDefinitions.enmCellType.GaiTnk
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", startX, startY).Attr.Format = "#,##0.0000"
                        Case CellDefinitions.enmCellType.GaiKin
                            .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", startX, startY).Attr.Format = "#,##0.0000"
                    End Select

                    'Cell幅をでかくしてもセル内が複数行なっていないため設定を行う
                    If (excelCell.Position.Y = 1 AndAlso excelCell.Position.X = m_Joken.Display1Cells.Count - 1) OrElse
                        (excelCell.Position.Y = 2 AndAlso excelCell.Position.X = m_Joken.Display2Cells.Count - 1) Then
                        .Cell("**項目", startX, startY).Attr.WrapText = True
                    End If

                    ' Cells with an empty field name keep only the formatting set above.
                    If Not excelCell.fieldNm = "" Then

                        Select Case excelCell.format
                            Case CellDefinitions.enmOutFormat.day
                                .Cell("**項目", startX, startY).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(excelCell.fieldNm))))
                            Case Else
                                Select Case excelCell.cellType
                                    Case CellDefinitions.enmCellType.LeftTxt, CellDefinitions.enmCellType.RightTxt, CellDefinitions.enmCellType.CenterTxt  'テキスト
                                        ' Line breaks inside text become spaces so each value
                                        ' stays on one line; trimming also removes the space left
                                        ' by a trailing line break, so a value ending in vbCrLf
                                        ' loses it.
                                        If CStr(PI_row(excelCell.fieldNm)) <> "" Then
                                            '末尾にLineFeedがあるとプログレッシブ動かない
                                            '末尾の改行は取った方が良い(データに空白が必要な場合は"　"でOKと判断)
                                            .Cell("**項目", startX, startY).Value = Replace(CStr(PI_row(excelCell.fieldNm)), vbCrLf, " ").Trim
                                        Else
                                            .Cell("**項目", startX, startY).Value = Replace(CStr(PI_row(excelCell.fieldNm)), vbCrLf, " ")
                                        End If
                                    Case Else               '数量などの数値(金額、単価、数量⇒見た目がテキストの項目も数値として扱う)
                                        ' The raw field value is assigned without conversion, so
                                        ' Excel keeps it as a number for the formats set above.
                                        .Cell("**項目", startX, startY).Value = PI_row(excelCell.fieldNm)
                                End Select
                        End Select
                    End If
                Next

                ' Every detail row is added to all four levels, and each level is cleared only
                ' when its own key breaks, so level 0 ends up holding the whole table; a DBNull in
                ' these columns makes CDec throw, which is caught below.
                For keyIX As Integer = 0 To 3               '関連キーグループ合計にそれぞれに加算
                    '小計更新・中計更新・合計更新
                    _subtotalGroups(keyIX).Jur += CDec(PI_row("JUR"))
                    _subtotalGroups(keyIX).Sur += CDec(PI_row("SUR"))
                    _subtotalGroups(keyIX).Kin += CDec(PI_row("KIN"))
                    _subtotalGroups(keyIX).GaiKin += CDec(PI_row("GAI_KIN"))
                    _subtotalGroups(keyIX).HaifuKin += CDec(PI_row("HAIFU_KIN"))
                    ' Without NeedKesiSyukei, MIKESI_KIN stays at the value set by Initialize, so
                    ' its total cell shows no accumulated amount.
                    If m_Joken.NeedKesiSyukei Then              '消して集計指定ある場合(指定がなければ消して分加算されない)
                        _subtotalGroups(keyIX).MikesiKin += CDec(PI_row("MIKESI_KIN"))
                    End If
                Next

                'セル罫線実装(最終状態に罫線位置を確定しておく)
                If PrintRowHyo_Keisen() < 0 Then
                    Return j
                End If

            End With

            With XlsxReport1
                ' Moves the offset past this block so the next detail or total block starts below
                ' it.
                m_xlsOutRowCount += m_Joken.LineCount
            End With

            j = 0
        Catch ex As Exception
            Dim objStkTrc As New StackTrace
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            strERRMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStkFrm.GetMethod.Name
        Finally
            If strERRMsg <> "" Then
                MessageBox.Show(strERRMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return j
    End Function
    ''' <summary>
    ''' 一覧行印刷処理(小計・中計・合計)
    ''' </summary>
    ''' <param name="PI_KeyNo">キー値(1:小計,2:中計,3:小計)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功,0以外:例外エラー</returns>
    ''' <remarks></remarks>
    Private Function PrintRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim retVal As Integer = -255
        Dim excelCell As CellDefinitions.CellDef
        Dim startX As Integer, startY As Integer

        Try
            PO_ErrMsg = ""
            ' Level 0 (grand total) depends only on its GokeiOn flag, while levels 1 to 3 also
            ' need a configured key column; a skipped level returns 0 so the caller carries on.
            If PI_KeyNo = 0 Then                                                        'キーNo = 0は無条件に処理を行う
                If Not m_Joken.GokeiOn(PI_KeyNo) Then
                    Return 0
                End If
            Else                                                                        'キーNo ≠ 0 条件付対応
                If Not m_Joken.GokeiOn(PI_KeyNo) Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    Return 0
                End If
            End If

            With XlsxReport1
                ' Totals never force a new sheet and never rename it; they only move to a new page
                ' when the block would overflow it.
                KaiPageHyo(False, False)    '強制改シートしない

                '小計行データ
                For ixCell As Integer = 0 To m_cellList.Count - 1
                    excelCell = m_cellList(ixCell)
                    '合計行には数量項目等の合計項目のみ表示する
                    If Not (excelCell.fieldNm <> "JUR" And excelCell.fieldNm <> "SUR" And excelCell.fieldNm <> "KIN" And
                            excelCell.fieldNm <> "GAI_KIN" And excelCell.fieldNm <> "HAIFU_KIN" And excelCell.fieldNm <> "MIKESI_KIN") Then
                        startX = excelCell.Position.X
                        startY = m_xlsOutRowCount + excelCell.Position.Y                          'Class変数の行位置考慮

                        Select Case excelCell.fieldNm
                            Case "JUR"
                                .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", startX, startY).Attr.Format = gstrFmtJurSyosuDisp
                                .Cell("**項目", startX, startY).Value = _subtotalGroups(PI_KeyNo).Jur
                            Case "SUR"
                                .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", startX, startY).Attr.Format = gstrFmtSurSyosuDisp
                                .Cell("**項目", startX, startY).Value = _subtotalGroups(PI_KeyNo).Sur
                            Case "KIN"
                                .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", startX, startY).Attr.Format = "#,##0"
                                .Cell("**項目", startX, startY).Value = _subtotalGroups(PI_KeyNo).Kin
                            Case "GAI_KIN"
                                .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", startX, startY).Attr.Format = "#,##0.0000"
                                .Cell("**項目", startX, startY).Value = _subtotalGroups(PI_KeyNo).GaiKin
                            Case "HAIFU_KIN"
                                .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", startX, startY).Attr.Format = "#,##0"
                                .Cell("**項目", startX, startY).Value = _subtotalGroups(PI_KeyNo).HaifuKin
                            Case "MIKESI_KIN"
                                .Cell("**項目", startX, startY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                .Cell("**項目", startX, startY).Attr.Format = "#,##0"
                                .Cell("**項目", startX, startY).Value = _subtotalGroups(PI_KeyNo).MikesiKin
                        End Select
                    End If
                Next
                'B列3文字目の行
                Dim strTargetRow As Integer = m_Joken.DataStartLine + m_xlsOutRowCount + (m_Joken.LineCount - 1)
                'B列で値セット・B～D結合
                .Cell("B" & strTargetRow).Value = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"
                ' B to D are merged so the label spans three columns.
                .Cell("B" & strTargetRow & ":" & "D" & strTargetRow).Attr.MergeCells = True
                '合計行を太字にする
                .Pos(1, strTargetRow - 1, m_Joken.Display1Cells.Count + 1, strTargetRow - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                'セル罫線実装(最終状態に罫線位置を確定しておく)
                If PrintRowHyo_Keisen() < 0 Then
                    Return retVal
                End If

            End With

            With XlsxReport1
                ' Advances the offset past the total block so the next block is written below it.
                m_xlsOutRowCount += m_Joken.LineCount
            End With

            retVal = 0
        Catch ex As Exception
            Dim objStkTrc As New StackTrace
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStkFrm.GetMethod.Name
        End Try

        Return retVal
    End Function
    ''' <summary>
    ''' 6行目にセルの罫線を実装する(Excel印刷行と一覧画面明細行範囲を囲うように)
    ''' </summary>
    ''' <returns>0:成功/0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function PrintRowHyo_Keisen() As Integer
        Dim strERRMsg As String = "" '例外エラー時メッセージ
        Dim j As Integer = -255

        Try
            With XlsxReport1
                Dim lineTopStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim lineInnerVerticalStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Hair

                Dim intOutStartX As Integer = 1
                ' Zero-based row of the first line of the current block. Example: DataStartLine 6,
                ' offset 0 gives index 5, which is sheet row 6; X starts at index 1, which is
                ' column B.
                Dim intOutStartY As Integer = m_Joken.DataStartLine + m_xlsOutRowCount - 1
                Dim intOutEndX As Integer = intOutStartX + m_Joken.Display1Cells.Count - 1
                Dim intOutEndY As Integer
                ' The framed area covers two rows only when a block is two lines high; for any
                ' other LineCount, only its first row is framed.
                If m_Joken.LineCount = 2 Then       '明細一行3行だと2
                    intOutEndY = intOutStartY + 1
                Else                                '明細一行4行だと3
                    intOutEndY = intOutStartY
                End If

                ' Hairlines go first on every cell's right edge, and the thin outer lines drawn
                ' after override the hairline on the last column and set the frame.
                .Pos(intOutStartX, intOutStartY, intOutEndX, intOutEndY).Attr.LineRight(lineInnerVerticalStyle, xlColor.Black)
                .Pos(intOutStartX, intOutStartY, intOutEndX, intOutStartY).Attr.LineTop(lineTopStyle, xlColor.Black)
                .Pos(intOutStartX, intOutEndY, intOutEndX, intOutEndY).Attr.LineBottom(lineTopStyle, xlColor.Black)
                .Pos(intOutStartX, intOutStartY, intOutStartX, intOutEndY).Attr.LineLeft(lineTopStyle, xlColor.Black)
                ' The thin right edge must come after the hairline pass above, or the last column
                ' would keep the hairline.
                .Pos(intOutEndX, intOutStartY, intOutEndX, intOutEndY).Attr.LineRight(lineTopStyle, xlColor.Black)

                j = 0
            End With

        Catch ex As Exception
            Dim objStkTrc As New StackTrace
            Dim objStkFrm As StackFrame = objStkTrc.GetFrame(0)
            strERRMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStkFrm.GetMethod.Name
        Finally
            If strERRMsg <> "" Then
                MessageBox.Show(strERRMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return j
    End Function
#Region "Designer"

#End Region
End Class
