'******************************************************************************
'* 処理概要     ：  LOT情報変更エクセル出力
'* 作成日時     :  2022/10/25
'******************************************************************************
Public Class FRM_F33_003

    '----------------------------------------------------------------------
    '　フォーム生成
    '----------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' MsgMode collects any setup error text. The Finally block reacts only when it is
        ' non-empty, so an empty string here means the form was prepared without trouble.
        Dim MsgMode As String = ""

        Try
            '初期表示
            txtHinCdFr.Text = ""
            ' Both ends of each range and their name labels start blank. btnExcel_Click treats a
            ' blank end as an open bound and adds no filter for it.
            txtHinCdTo.Text = ""
            lblHinRmFr.Text = ""
            lblHinRmTo.Text = ""
            txtLotinYmdTo.Text = ""
            txtLotinYmdFr.Text = ""

            ' The From and To date fields get the same lower and upper limits, so either end
            ' accepts the same span of dates.
            txtLotinYmdFr.orgMinValue = "1901/01/01" '下限日時
            txtLotinYmdFr.orgMaxValue = "2999/12/31" '上限日時
            txtLotinYmdTo.orgMinValue = "1901/01/01" '下限日時
            txtLotinYmdTo.orgMaxValue = "2999/12/31" '上限日時

            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

        Catch ex As Exception
            'エラーログ出力
            Dim objSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Frame 0 of a fresh StackTrace is the method now running, so the message holds the
            ' exception text, then the form type and the method name on separate lines.
            MsgMode = ex.Message & vbCrLf & vbCrLf & objSt.GetMethod.ReflectedType.ToString & vbCrLf & objSt.GetMethod.Name

        Finally
            If MsgMode <> "" Then
                MessageBox.Show(MsgMode, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ' The form's result is recorded as Abort after the warning, so a caller reading
                ' DialogResult can tell that setup failed.
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '******************************************************************************
    '* キーダウンイベント
    '******************************************************************************
    Private Sub FRM_F33_003_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form with an OK result. F1 runs the same export as the Excel button,
        ' passing Nothing for both event arguments, which btnExcel_Click never reads.
        Select Case e.KeyCode
            Case Keys.Escape
                '閉じる
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            Case Keys.F1
                ' Marking the key handled stops F1 from being processed further once the export
                ' has been started from here.
                e.Handled = True
                'Excel出力
                btnExcel_Click(Nothing, Nothing)
        End Select
    End Sub
    '******************************************************************************
    '* 処理概要     ：  エクセルボタンクリックイベント
    '* 作成日時     :  2022/10/25
    '******************************************************************************
    Private Sub btnExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExcel.Click

        ' MsgMode is the single error channel for the export. It is filled by the range checks,
        ' the query result, FncExcelOut's ByRef message or the Catch. The Finally block shows it
        ' and sets Abort only when it is non-empty.
        Dim MsgMode As String = ""
        Dim strSQL As New System.Text.StringBuilder
        ' strJoken gathers one readable line per filter actually used. FncExcelOut writes it into
        ' cell A2 and counts its line feeds to size that row.
        Dim strJoken As New System.Text.StringBuilder
        Dim ret As Com01Def.Com01Err


        '中間テーブルデータセット用
        Dim dsDataSet As New DataSet
        Dim strRowTitle() As String

        Try


            '入力チェック
            If Trim(txtLotinYmdFr.Text) <> "" And Trim(txtLotinYmdTo.Text) <> "" Then
                'Fm>Toをチェック
                If txtLotinYmdFr.Text > txtLotinYmdTo.Text Then
                    ' Dates are compared as text, so the order is correct only when both fields
                    ' hold the same fixed-width format. Focus moves to the From field, and Exit
                    ' Try goes straight to Finally, which shows the message.
                    Me.ActiveControl = txtLotinYmdFr
                    MsgMode = "入庫日の範囲指定が不正です"
                    Exit Try
                End If
            End If
            ' The item-code range is checked only when both ends are filled. With one end blank
            ' the range is open on that side.
            If Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" Then
                'Fm>Toをチェック
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdFr
                    MsgMode = "商品の範囲指定が不正です"
                    Exit Try
                End If
            End If

            ' m_frmSyori is a form-level progress window with two steps. FncExcelOut calls CountUp
            ' and SetBarValue on this same field, so it must be created before that call.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "出力中"})

            m_frmSyori.SetBarValue(1, 0, 0)
            m_frmSyori.CountUp(0)

            strJoken.Length = 0
            'データ取得
            strSQL.Length = 0

            ' Each lot row from R33_LOT is read with left joins. A lot with no matching row in a
            ' joined table is still returned, with that table's columns as null.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("R33.LOT_NO, ")
            strSQL.AppendLine("R33.LOT_RENBAN, ")
            strSQL.AppendLine("R33.LOT_IN_YMD, ")
            strSQL.AppendLine("R33.G_TANKA_FL, ")
            strSQL.AppendLine("R33.KIKAKU,R33.BIKOU,R33.BIKOU2, ")
            strSQL.AppendLine("R33.SUR_TANI_NM,R33.JUR_TANI_NM, ")
            strSQL.AppendLine("R33.LOT_GENTANKA_SUR,R33.LOT_GENTANKA_JUR, ")
            strSQL.AppendLine("R33.SELL_BY_YMD, ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("M50.SOUKO_RM, ")
            strSQL.AppendLine("R31.HIN_CD, ")
            strSQL.AppendLine("M52.HIN_RM, ")
            ' The CASE turns DEN_BNR_CD into a label: '1' gives 仕入, '7' gives 入庫 and any other
            ' code gives 生産完成. DEN_NO is taken from the header table joined for that code. Each
            ' header join also tests the code, so at most one header matches a lot.
            strSQL.AppendLine("CASE R33.DEN_BNR_CD WHEN '1' THEN '仕入' WHEN '7' THEN '入庫' ELSE '生産完成' END AS DEN_BNR_NM, ")
            strSQL.AppendLine("CASE R33.DEN_BNR_CD WHEN '1' THEN D31.DEN_NO WHEN '7' THEN D41.DEN_NO ELSE D61.DEN_NO END AS DEN_NO ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("FROM R33_LOT AS R33 ")
            strSQL.AppendLine(" ")
            ' R31 is matched on the three key columns plus company. It supplies SOUKO_CD and
            ' HIN_CD, which the warehouse and item joins below depend on.
            strSQL.AppendLine("LEFT JOIN R31_SOUKO_HIN AS R31 ON ")
            strSQL.AppendLine("R31.DEN_BNR_CD = R33.DEN_BNR_CD AND ")
            strSQL.AppendLine("R31.DATA_NO = R33.DATA_NO AND ")
            strSQL.AppendLine("R31.MEI_SEQ = R33.MEI_SEQ AND ")
            ' Every join and the final WHERE restrict rows to gstrKaiCd, so data from other
            ' companies never mixes into the sheet.
            strSQL.AppendLine("R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON ")
            strSQL.AppendLine("R33.DEN_BNR_CD ='1' AND ")
            strSQL.AppendLine("D31.DATA_NO = R33.DATA_NO AND ")
            strSQL.AppendLine("D31.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("LEFT JOIN D41_NYUSYU_HD AS D41 ON ")
            strSQL.AppendLine("R33.DEN_BNR_CD ='7' AND ")
            strSQL.AppendLine("D41.DATA_NO = R33.DATA_NO AND ")
            strSQL.AppendLine("D41.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("LEFT JOIN D61_PRD_HD AS D61 ON ")
            strSQL.AppendLine("R33.DEN_BNR_CD ='A' AND ")
            strSQL.AppendLine("D61.DATA_NO = R33.DATA_NO AND ")
            strSQL.AppendLine("D61.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("M50.SOUKO_CD = R31.SOUKO_CD AND ")
            strSQL.AppendLine("M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("M52.HIN_CD = R31.HIN_CD AND ")
            strSQL.AppendLine("M52.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ")
            ' Each optional filter is appended with a trailing AND, and the company condition
            ' always closes the clause. The SQL therefore stays valid whether none, some or all
            ' filters are set.
            strSQL.AppendLine("WHERE  ")
            If Trim(txtLotinYmdFr.Text) <> "" Then
                ' Single quotes are doubled so a quote typed by the user stays inside the SQL
                ' literal; for example A'B is sent as 'A''B'.
                strSQL.AppendLine("R33.LOT_IN_YMD >= '" & Replace(Trim(txtLotinYmdFr.Text), "'", "''") & "' AND  ")
                strJoken.AppendLine("入庫日Fr:" & Com06_DayFmt(Trim(txtLotinYmdFr.Text)) & "  ")
            End If
            If Trim(txtLotinYmdTo.Text) <> "" Then
                strSQL.AppendLine("R33.LOT_IN_YMD <= '" & Replace(Trim(txtLotinYmdTo.Text), "'", "''") & "' AND  ")
                strJoken.AppendLine("入庫日To:" & Com06_DayFmt(Trim(txtLotinYmdTo.Text)) & "  ")
            End If

            If Trim(txtHinCdFr.Text) <> "" Then
                ' This filter is on R31.HIN_CD in the WHERE clause. Whenever an item bound is
                ' given, lots without a matching R31 row drop out, because their HIN_CD is null.
                strSQL.AppendLine("R31.HIN_CD >= '" & Replace(Trim(txtHinCdFr.Text), "'", "''") & "' AND  ")
                ' The name label text is appended straight after the code, so the condition line
                ' shows code and name together.
                strJoken.AppendLine("商品Fr:" & Trim(txtHinCdFr.Text) & lblHinRmFr.Text & "  ")
            End If
            If Trim(txtHinCdTo.Text) <> "" Then
                strSQL.AppendLine("R31.HIN_CD <= '" & Replace(Trim(txtHinCdTo.Text), "'", "''") & "' AND  ")
                strJoken.AppendLine("商品To:" & Trim(txtHinCdTo.Text) & lblHinRmTo.Text & "  ")
            End If

            strSQL.AppendLine("R33.KAISYA_CD = '" & gstrKaiCd & "'  ")
            strSQL.AppendLine("ORDER BY  ")
            ' Sorting by lot number, then sequence, then in-date fixes the row order written to
            ' the sheet.
            strSQL.AppendLine("R33.LOT_NO,R33.LOT_RENBAN,R33.LOT_IN_YMD ")

            ' ExecuteAdapter fills dsDataSet. OK continues, Inv is reported as no matching lots,
            ' and any other code is reported as an output failure.
            ret = gcnnMain.ExecuteAdapter(strSQL.ToString, dsDataSet, "")
            If ret <> Com01Def.Com01Err.OK Then
                If ret = Com01Def.Com01Err.Inv Then
                    'データ無し
                    MsgMode = "指定した条件のLOTデータはありませんでした"
                Else
                    'データベース接続エラー（SELECT）
                    MsgMode = "エクセル出力に失敗しました"
                End If
                Exit Try
            End If
            m_frmSyori.CountUp(0)

            'エクセル出力
            '基本的に1行目タイトル、以降は項目内容(数字)
            '変更項目の少ないプログラムは縦を見出し項目にしてタイトル、内容順にしても良い(見易く)
            strRowTitle = {"LOTNo", "LOT連番", "入庫日", "原単価区分", "規格型番", "備考", "備考２", "数量単位名", "重量単位名", "数量原単価", "重量原単価", "賞味期限", "倉庫略名", "商品ｺｰﾄﾞ", "商品略名", "伝票", "伝票No"}
            ' A non-zero return ends the export. When the user cancels the save dialog, MsgMode
            ' stays empty, so no warning appears; Finally still closes the progress window.
            If FncExcelOut(dsDataSet, strRowTitle, "LOT情報一覧", strJoken, MsgMode) <> 0 Then
                Exit Try
            End If

            Call FK01_FncToTopGamen(Me.Handle, MsgMode)

            ' The progress window is closed and cleared here, so the Finally block does not close
            ' it a second time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            '成功時は結果を返す
            Me.Close()

        Catch ex As Exception
            'エラーログ出力
            Dim objSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            MsgMode = ex.Message & vbCrLf & vbCrLf & objSt.GetMethod.ReflectedType.ToString & vbCrLf & objSt.GetMethod.Name
            Exit Try

        Finally
            If MsgMode <> "" Then
                MessageBox.Show(MsgMode, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
            ' If m_frmSyori is still set, the export left early after creating it, whether from a
            ' query failure, an export failure, a cancel or an exception. It is closed here the
            ' same way as on the success path.
            If Not (m_frmSyori Is Nothing) Then
                Call FK01_FncToTopGamen(Me.Handle, MsgMode)

                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' The dataset is disposed inside its own Try, so a failure there cannot replace the
            ' message already shown.
            If Not (dsDataSet Is Nothing) Then
                Try
                    dsDataSet.Dispose()
                    dsDataSet = Nothing
                Catch Ex As Exception

                End Try
            End If


        End Try

    End Sub
    '******************************************************************************
    '* 処理概要     ：  LOT情報変更　エクセル出力
    '* 引数         pI_Joken　　条件の項目文字列ビルダー
    '* 備考         ：  2022/10/25
    '******************************************************************************
    Private Function FncExcelOut(ByVal ds As DataSet, ByVal PI_RowTitle() As String, PI_Title As String, pI_Joken As System.Text.StringBuilder, ByRef PO_ErrMsg As String) As Integer
        ' fn_Out becomes 0 only after the file is saved and opened. A cancelled dialog or an
        ' exception therefore returns -255.
        Dim fn_Out As Integer = -255
        Dim xlFilePath As String
        ' Rows 1 to 3 hold the title, the conditions and the creation date, row 4 stays empty, and
        ' row 5 holds the headers. Data starts at row 6.
        Dim DataRow As Integer = 5
        Dim TitleRow As Integer = 0
        Dim DataClm As Integer = 0
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim EP As OfficeOpenXml.ExcelPackage = Nothing


        Try

            Dim destFile As New Windows.Forms.SaveFileDialog

            ' The suggested file name is the title passed in, here LOT情報一覧.
            destFile.FileName = PI_Title
            Dim strIniPath As String = ""
            Dim FilePath As String = ""
            Dim FileNm As String = ""

            ' The start folder comes from the last saved path stored in the program ini. If the
            ' read fails, the stored value is empty or the split returns a negative result,
            ' gstrMyTmpDirNm is used instead.
            If Com05_IniGet(gstrMyPgIniFullPath, "ロット情報変更処理", "XlsPath", strIniPath) = 0 And strIniPath <> "" Then
                If Com05_PathSeparate(strIniPath, FilePath, FileNm) < 0 Then
                    FilePath = gstrMyTmpDirNm
                End If
            Else
                FilePath = gstrMyTmpDirNm
            End If
            destFile.InitialDirectory = FilePath
            destFile.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            destFile.FilterIndex = 1
            destFile.Title = "保存先のファイルを指定してください"

            ' Any result other than OK leaves with fn_Out at -255 and PO_ErrMsg untouched.
            If destFile.ShowDialog() <> DialogResult.OK Then
                Exit Try
            End If

            xlFilePath = destFile.FileName


            ' An existing file is deleted so that ExcelPackage starts from an empty workbook
            ' rather than loading the old one, which already contains a sheet of the same name.
            ' FileInfo caches its state, so a new instance is made to reflect the deletion.
            Dim FI As New System.IO.FileInfo(xlFilePath)
            If FI.Exists Then
                FI.Delete()
                FI = New System.IO.FileInfo(xlFilePath)
            End If
            ' The chosen path is stored before writing, so the next export's dialog opens in this
            ' folder even if writing later fails.
            Com05_IniSet(gstrMyPgIniFullPath, "ロット情報変更処理", "XlsPath", xlFilePath)

            EP = New OfficeOpenXml.ExcelPackage(FI)

            Dim ew As OfficeOpenXml.ExcelWorksheet
            ew = EP.Workbook.Worksheets.Add("ロット情報変更処理")

            DataRow = 5
            'グリッド線を表示しない
            ew.View.ShowGridLines = False
            'タイトル、及び条件
            ew.Cells("A1").Value = PI_Title
            ew.Cells("A1").Style.Font.Size = 18
            ew.Cells("A1").Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
            ew.Cells("A1").Style.Font.Bold = True

            Dim TrimJouken As List(Of Char) = pI_Joken.ToString.ToList
            ' The row count is the number of line feeds plus one. AppendLine ends each condition
            ' with CRLF, so two filters give two LFs, three lines and a height of 45. No filters
            ' give one line and a height of 15.
            Dim Line As Integer = TrimJouken.Where(Function(c) c.Equals(ControlChars.Lf)).Count + 1

            ew.Row(2).Height = 15 * Line
            ew.Cells("A2").Value = pI_Joken.ToString
            ew.Cells("A2").Style.WrapText = True
            ew.Cells("A3").Value = Format(Now, "yyyy/MM/dd") & "作成"
            ew.Cells("A1:A3").Style.Font.Name = "ＭＳ Ｐゴシック"
            ' This advances the progress window created by btnExcel_Click; the function depends on
            ' that field being set beforehand.
            m_frmSyori.CountUp(1)
            m_frmSyori.SetBarValue(1, 0, 0)

            'タイトルの枠作成
            DataClm = 0

            DataClm = 0
            ' One styled header cell is written per title, in columns 1 to n in title order.
            For i As Integer = 0 To PI_RowTitle.Length - 1
                DataClm += 1
                ew.Cells(DataRow, DataClm).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
                ew.Cells(DataRow, DataClm).Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                ew.Cells(DataRow, DataClm).Style.Fill.BackgroundColor.SetColor(Drawing.Color.LightBlue)
                ew.Cells(DataRow, DataClm).Value = PI_RowTitle(i).ToString
                ew.Cells(DataRow, DataClm).Style.VerticalAlignment = OfficeOpenXml.Style.ExcelVerticalAlignment.Center
                ew.Cells(DataRow, DataClm).Style.Font.Name = "ＭＳ Ｐゴシック"
                ew.Cells(DataRow, DataClm).Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                ew.Cells(DataRow, DataClm).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                ew.Cells(DataRow, DataClm).Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                ew.Cells(DataRow, DataClm).Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin

            Next
            ' After the header, DataRow becomes 6 and TitleRow keeps that first data row for
            ' styling and freezing.
            DataRow += 1
            TitleRow = DataRow

            ' Title, condition and date rows are merged across columns 1 to 17, which matches the
            ' 17 titles btnExcel_Click passes in.
            ew.Cells(1, 1, 1, 17).Merge = True
            ew.Cells(2, 1, 2, 17).Merge = True
            ew.Cells(3, 1, 3, 17).Merge = True

            ' DataRow starts at TitleRow and grows by one per record, so TitleRow + i and DataRow
            ' name the same row: i = 0 is row 6, i = 1 is row 7.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                DataClm = 0
                For j As Integer = 0 To PI_RowTitle.Length - 1
                    DataClm += 1
                    ' The first Select sets alignment by title. The two unit-price columns are
                    ' right-aligned and use the gstrFmtTankaSyosuCalc number format; all others
                    ' are left-aligned.
                    Select Case PI_RowTitle(j)
                        Case "数量原単価", "重量原単価"
                            ew.Cells(TitleRow + i, DataClm).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Right
                            Dim SuryoFmt As String = gstrFmtTankaSyosuCalc
                            ew.Cells(TitleRow + i, DataClm).Style.Numberformat.Format = SuryoFmt
                        Case Else
                            ew.Cells(TitleRow + i, DataClm).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Left
                    End Select
                    Dim dt_T As DataTable = ds.Tables(0)
                    ' The second Select maps each title to a query column by name. These names
                    ' must match the SELECT aliases, and a title not listed here gets borders but
                    ' no value.
                    Select Case PI_RowTitle(j)
                        '   ●参照するデータセットの要素名を実態に合わせて編集すること
                        Case "LOTNo" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("LOT_NO")   'データセットの要素名を指定
                        Case "LOT連番" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("LOT_RENBAN")   'データセットの要素名を指定
                        ' Calling ToString before Com06_DayFmt turns a null date from the left
                        ' join into an empty string.
                        Case "入庫日" : ew.Cells(DataRow, DataClm).Value = Com06_DayFmt(dt_T.Rows(i)("LOT_IN_YMD").ToString)
                        Case "原単価区分" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("G_TANKA_FL")
                        Case "規格型番" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("KIKAKU") 'データセットの要素名を指定
                        Case "備考" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("BIKOU") 'データセットの要素名を指定
                        Case "備考２" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("BIKOU2") 'データセットの要素名を指定
                        Case "数量単位名" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("SUR_TANI_NM")  'データセットの要素名を指定
                        Case "重量単位名" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("JUR_TANI_NM")  'データセットの要素名を指定
                        Case "数量原単価" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("LOT_GENTANKA_SUR")  'データセットの要素名を指定
                        Case "重量原単価" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("LOT_GENTANKA_JUR")  'データセットの要素名を指定
                        Case "賞味期限" : ew.Cells(DataRow, DataClm).Value = Com06_DayFmt(dt_T.Rows(i)("SELL_BY_YMD").ToString)
                        Case "倉庫略名" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("SOUKO_RM") 'データセットの要素名を指定
                        Case "商品ｺｰﾄﾞ" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("HIN_CD") 'データセットの要素名を指定
                        Case "商品略名" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("HIN_RM") 'データセットの要素名を指定
                        Case "伝票" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("DEN_BNR_NM") 'データセットの要素名を指定
                        Case "伝票No" : ew.Cells(DataRow, DataClm).Value = dt_T.Rows(i)("DEN_NO") 'データセットの要素名を指定
                    End Select
                    ew.Cells(TitleRow + i, DataClm).Style.Font.Name = "ＭＳ Ｐゴシック"
                    ew.Cells(TitleRow + i, DataClm).Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                    ew.Cells(TitleRow + i, DataClm).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                    ew.Cells(TitleRow + i, DataClm).Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                    ew.Cells(TitleRow + i, DataClm).Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                Next
                DataRow += 1

                ' The bar is given the total record count and the current index, so it tracks the
                ' loop's progress.
                m_frmSyori.SetBarValue(ds.Tables(0).Rows.Count, 0, i)
            Next
            'ヘッダーの固定
            ew.View.FreezePanes(TitleRow, 1)
            ' Column widths are fitted after every value is written, so they reflect the final
            ' contents.
            ew.Cells.AutoFitColumns()
            EP.Save()
            ' COM08_OpenFile runs only after Save returns, so it opens the fully written file.
            COM08_OpenFile(xlFilePath)

            'ここまで来れたら正常終了
            fn_Out = 0
            Exit Try

        Catch ex As Exception
            'エラーログ出力
            Dim objSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The error text goes back through the ByRef parameter, and fn_Out stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objSt.GetMethod.ReflectedType.ToString & vbCrLf & objSt.GetMethod.Name
            Exit Try

        Finally
            ' Cleanup sits in its own Try, so the package is disposed on both success and failure
            ' without raising a new error.
            Try
                If Not (frmSyori Is Nothing) Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
                If Not (EP Is Nothing) Then
                    EP.Dispose()
                    EP = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
        Return fn_Out

    End Function

    '******************************************************************************
    '* 処理概要     ：  商品コード(開始)確定後イベント
    '* 作成日時     :  2022/10/25
    '******************************************************************************
    Private Sub txtHinCdFr_Validated(sender As System.Object, e As System.EventArgs) Handles txtHinCdFr.Validated
        ' Once the From code is confirmed, a To code that sorts lower is replaced by From together
        ' with its name. For example, From 200 and To 100 makes To 200. An empty To also sorts
        ' lower, so it is filled with From.
        If txtHinCdTo.Text < txtHinCdFr.Text Then
            txtHinCdTo.Text = txtHinCdFr.Text
            lblHinRmTo.Text = lblHinRmFr.Text
        End If
    End Sub
End Class
