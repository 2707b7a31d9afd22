' Builds the ranking charts and the Excel ranking report for the sales analysis form. SetChartJuni
' copies the first table of _dataSet, drops the blank and "0件" rows, and binds that copy to a
' two-series column chart (chrtMain) and a 3D pie of composition ratios (chrtShare). One tooltip
' handler serves both charts. MakeExcelDirect_Juni fills a copy of the LU41_JUNI_FMT template from
' a DataSet and adds two picture sheets from JPG chart images in gstrMyTmpDirNm. It then saves and
' opens the file. Both functions return -255 until every step succeeds and pass error text back
' through PO_ErrMsg.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO


Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------
    '　順位表 グラフ出力
    '
    '　【引数】  PO_ErrMsg  : エラーメッセージ
    '　【戻値】  0:正常、0以外:例外発生
    '------------------------------------------------------------------------
    Private Function SetChartJuni(ByRef PO_ErrMsg As String) As Integer

        Dim dtwk As DataTable
        Dim strCol1 As String

        ' Starts at the failure code, so any exception or early exit returns -255; only the last
        ' line of the Try sets 0.
        SetChartJuni = -255

        ' Works on a copy, so the row removal below and the later percent stripping never touch
        ' _dataSet.
        Dim pobjSrcTbl = _dataSet.Tables(0).Copy

        Try
            PO_ErrMsg = ""

            '集計対象が「品目」の場合、明細行にブランクレコードセットされてたら削除する 
            Dim ix As Integer = 0
            Dim pobjRow As DataRow
            For i As Integer = 0 To pobjSrcTbl.Rows.Count - 1
                ' ix is stepped back after each delete, so when the row leaves the collection, the
                ' row that shifts into its slot is checked on the next pass; the counter i only
                ' bounds the number of passes to the starting row count.
                pobjRow = pobjSrcTbl.Rows(ix)
                If CStr(pobjRow("GRP_RM")) = "" Or CStr(pobjRow("GRP_RM")) = "0件" Then
                    pobjSrcTbl.Rows(ix).Delete()
                    ix -= 1
                End If
                ix += 1
            Next

            ' チャートデータソース
            With chrtMain

                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Emboss

                ' 系列リセット
                .Series.Clear()


                ' データソースを指定
                .DataSource = pobjSrcTbl

                ' The two labels are both the series names and the keys used later to set marker,
                ' colour and drawing style, so each must be assigned in the loop below.
                Dim strLabel As String = ""
                Dim strLabel2 As String = ""

                ' 第1軸（X軸）・第2軸の設定
                For colCnt As Integer = 0 To 1
                    ' 第1軸
                    If colCnt = 0 Then
                        ' Pass 0 names the series for the selected ranking item. Pass 1 names the
                        ' companion item, for example Uri gives 売上金額 then 粗利金額.
                        Select Case m_Joken.SubJokenJuni.Koumoku
                            Case JuniKoumoku.Uri
                                strLabel = "売上金額"
                            Case JuniKoumoku.GrossProfit
                                strLabel = "粗利金額"
                            Case JuniKoumoku.Volume
                                strLabel = "売上員数"
                        End Select
                        ' 第2軸
                    Else
                        Select Case m_Joken.SubJokenJuni.Koumoku
                            Case JuniKoumoku.Uri
                                strLabel2 = "粗利金額"
                            Case JuniKoumoku.GrossProfit
                                strLabel2 = "売上金額"
                            Case JuniKoumoku.Volume
                                strLabel2 = "売上金額"
                        End Select
                    End If
                    ' 系列追加
                    Dim strLabelTemp As String
                    If colCnt = 0 Then
                        strLabelTemp = strLabel
                    Else
                        strLabelTemp = strLabel2
                    End If
                    .Series.Add(strLabelTemp)
                    .Series(strLabelTemp).ChartType = DataVisualization.Charting.SeriesChartType.Column

                    ' Series NAME(読み込み元項目名)
                    .Series(strLabelTemp).XValueMember = pobjSrcTbl.Columns("GRP_RM").ColumnName
                    ' The first series reads KOUMOKU_SEL and the second KOUMOKU_HOJO, both plotted
                    ' against GRP_RM as the category.
                    If colCnt = 0 Then
                        .Series(strLabelTemp).YValueMembers = pobjSrcTbl.Columns("KOUMOKU_SEL").ColumnName
                    Else
                        .Series(strLabelTemp).YValueMembers = pobjSrcTbl.Columns("KOUMOKU_HOJO").ColumnName
                    End If
                    .ChartAreas(0).AxisX.Interval = 1
                    .ChartAreas(0).AxisY.LabelStyle.Format = "#,##'"
                Next colCnt

                ' タイトル設定
                ' ※ 複数箇所から呼ぶので一度リセットする必要有
                .Titles.Clear()           ' リセット
                ' A blank title is added first so that Item(0) exists before its font and text are
                ' set.
                .Titles.Add("")           ' タイトル追加
                .Titles.Item(0).Font = New Font("ＭＳ ゴシック", 14, FontStyle.Bold Or FontStyle.Underline)
                .Titles.Item(0).Text = "順位表"

                ' マーカータイプ舵目を殺す
                .Series(strLabel).MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                .Series(strLabel2).MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                ' 色設定
                .Series(strLabel).Color = Color.Crimson
                .Series(strLabel2).Color = Color.Teal

                ' 描画スタイル
                .Series(strLabel)("DrawingStyle") = "Emboss"
                .Series(strLabel2)("DrawingStyle") = "Emboss"
            End With

            ' Clone copies only the schema. ImportRow then copies each row, so that the percent
            ' sign can be stripped from KOUSEIHI (for example "12.5%" becomes "12.5") and the pie
            ' can use it as a Y value without altering the column chart's source.
            dtwk = pobjSrcTbl.Clone
            For ix = 0 To pobjSrcTbl.Rows.Count - 1
                dtwk.ImportRow(pobjSrcTbl.Rows(ix))
                dtwk.Rows(ix).Item("KOUSEIHI") = dtwk.Rows(ix).Item("KOUSEIHI").ToString.Replace("%", "")
            Next

            'Chart3
            With chrtShare
                ' 系列リセット
                .Series.Clear()

                ' データソースを指定
                .DataSource = dtwk
                ' The single pie series is named after the column name GRP_RM, so that name is
                ' what the shared tooltip shows as the series name.
                strCol1 = dtwk.Columns("GRP_RM").ColumnName
                ' 系列追加
                .Series.Add(strCol1)

                .Series(strCol1).ChartType = DataVisualization.Charting.SeriesChartType.Pie
                ' Series NAME(読み込み元項目名)
                .Series(strCol1).XValueMember = dtwk.Columns("GRP_RM").ColumnName
                .Series(strCol1).YValueMembers = dtwk.Columns("KOUSEIHI").ColumnName

                .ChartAreas(0).AxisX.Interval = 1

                '色を半透明にする
                For Each s As DataVisualization.Charting.Series In .Series
                    ' Keeps each series colour but sets alpha to 150 of 255, making it
                    ' semi-transparent; the marker border then takes that same translucent colour.
                    s.Color = System.Drawing.Color.FromArgb(150, _
                                                            s.Color.R, s.Color.G, s.Color.B)
                    'マーカーの色も変更する
                    s.MarkerBorderColor = s.Color
                    s.MarkerColor = Color.White
                Next

                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Emboss

                .ChartAreas(0).Area3DStyle.Enable3D = True

                'タイトル設定
                .Titles.Clear()
                .Titles.Add("")
                .Titles.Item(0).Font = New Font("ＭＳ ゴシック", 14, FontStyle.Bold Or FontStyle.Underline)
                .Titles.Item(0).Text = "構成比"

                '1 系列グラフでX軸ラベル、Y軸ラベル表示させる
                .Series(0).Label = "#VALX(#VALY%)"
                .Series(0)("3DLabelLineSize") = "30"
                .Series(0)("PieLabelStyle") = "Outside"
                .Legends(0).Enabled = False
                .ChartAreas(0).Area3DStyle.Rotation = -90
            End With

            SetChartJuni = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text followed by this
            ' class and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name

        End Try

    End Function

    '--------------------------------------------------------------------------------
    '   処理概要：グラフのデータポイントにツールチップを表示する
    '   戻り　　：e.Text - 文字列(データポイントに表示する文字列)
    '--------------------------------------------------------------------------------
    Private Sub Chart1_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chrtMain.GetToolTipText, chrtShare.GetToolTipText
        ' Only hits on a data point get text; other chart parts keep the default empty tooltip.
        If e.HitTestResult.ChartElementType = DataVisualization.Charting.ChartElementType.DataPoint Then
            Dim i As Integer = e.HitTestResult.PointIndex
            Dim dp As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points(i)
            ' Builds "series name(axis label) : value" with the point's first Y value passed
            ' through ToCurrency. On the pie that value is the stripped KOUSEIHI ratio, so the
            ' percentage is also passed through ToCurrency.
            e.Text = _
            String.Format( _
            "{0}({1}) : {2}", e.HitTestResult.Series.Name, dp.AxisLabel, ToCurrency(CDec(dp.YValues(0))))

        End If
    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so calling this step on this form has no effect.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

    End Sub


    '---------------------------------------------------------------------
    '　エクセル書き込み
    '
    '　【引数】  PI_ds      : データセット
    '　　　　　  PI_FileNm  : ファイル名
    '　　　　　  PO_ErrMsg  : エラーメッセージ
    '　【戻値】  0:正常、0以外:例外発生
    '---------------------------------------------------------------------
    Private Function MakeExcelDirect_Juni(ByRef PI_ds As DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if an exception occurs or the user cancels, since Exit Try skips the save and
        ' the success assignment.
        MakeExcelDirect_Juni = -255
        Const intSTART_ROW As Integer = 8
        Dim mep As OfficeOpenXml.ExcelPackage = Nothing

        Try
            Dim strSyuZen As String
            Dim strSyuHosei As String

            PO_ErrMsg = ""

            Dim ef As New System.IO.FileInfo(PI_FileNm)
            ' Any existing file at the target path is removed before the workbook is built, so
            ' that SaveAs writes a new file.
            If ef.Exists = True Then
                ef.Delete()
            End If

            ' 処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count - 1, 0, 0)

            ' Excelテンプレートシートを開く
            Dim mf As New FileInfo(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
            mep = New OfficeOpenXml.ExcelPackage(mf)
            Dim iSheetCnt As Integer = 1
            ' Removes every worksheet except LU41_JUNI_FMT. The index advances only when a sheet
            ' is kept, because a deletion shifts the later sheets down into the current index.
            Do While iSheetCnt <= mep.Workbook.Worksheets.Count
                If mep.Workbook.Worksheets(iSheetCnt).Name <> "LU41_JUNI_FMT" Then
                    mep.Workbook.Worksheets.Delete(iSheetCnt)
                Else
                    iSheetCnt += 1
                End If
            Loop

            Dim sheet1 As OfficeOpenXml.ExcelWorksheet = mep.Workbook.Worksheets("LU41_JUNI_FMT")

            '抽出単位のタイトルをシート名、タイトルに使用する
            Dim strSyukeiTyp As String     '抽出単位タイトル
            Select Case m_Joken.Aggregation
                Case SyukeiTaisyo.Sequence
                    strSyukeiTyp = "請 求 先 別"
                Case SyukeiTaisyo.Product
                    strSyukeiTyp = "商 品 別"
                Case SyukeiTaisyo.ProductCode
                    strSyukeiTyp = "商 品 分 類 １ 別"
                Case SyukeiTaisyo.Tanto
                    strSyukeiTyp = "担 当 者 別"
                Case SyukeiTaisyo.Buka
                    strSyukeiTyp = "部 課 別"
                Case SyukeiTaisyo.Business
                    strSyukeiTyp = "事 業 所 別"
                Case Else
                    strSyukeiTyp = "得 意 先 別"
            End Select
            ' The sheet title is the aggregation label plus " 売 上 順 位 表". The sheet name drops the
            ' spaces, so Product gives "商品別売上順位表".
            strSyukeiTyp += " 売 上 順 位 表"
            sheet1.Cells("B2").Value = strSyukeiTyp
            'シート名はスペースを消す
            sheet1.Name = strSyukeiTyp.Replace(" ", "")
            '期間設定セット
            sheet1.Cells("B3").Value = "期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)
            '会社名セット
            sheet1.Cells("B5").Value = gstrKaiCd
            sheet1.Cells("C5").Value = gstrKaiRyk

            '対象品目(タイトル)
            sheet1.Cells("E7").Value = gstrKIKAKU_TITLE

            '出力項目名(タイトル)
            Select Case m_Joken.SubJokenJuni.Koumoku
                Case JuniKoumoku.GrossProfit
                    strSyuZen = "粗利金額"
                    strSyuHosei = "売上金額"
                Case JuniKoumoku.Volume
                    strSyuZen = "売上数量"
                    strSyuHosei = "売上金額"
                Case Else
                    strSyuZen = "売上金額"
                    strSyuHosei = "粗利金額"
            End Select
            ' F7 heads the selected item and K7 the companion item, matching the KOUMOKU_SEL and
            ' KOUMOKU_HOJO columns written to F and K.
            sheet1.Cells("F7").Value = strSyuZen
            sheet1.Cells("K7").Value = strSyuHosei

            'スプレッドのコピーとかだと数量は設定した小数点以下表示桁数が使われないので
            '一旦スプレッドの小数点以下の桁数を取得して表示書式を設定する()
            Dim strFormat As String
            ' Only a volume ranking uses the configured decimal places, for example 2 gives
            ' "#,##0.00"; amounts always use "#,##0". The format is applied to columns F, J and K,
            ' which receive raw values.
            If m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Volume Then
                If gKetaSUR_SYOSU_DISP = 0 Then
                    strFormat = "#,##0"
                Else
                    strFormat = "#,##0." + New String("0"c, gKetaSUR_SYOSU_DISP)
                End If
            Else
                strFormat = "#,##0"
            End If
            sheet1.Column(6).Style.Numberformat.Format = strFormat
            sheet1.Column(10).Style.Numberformat.Format = strFormat
            sheet1.Column(11).Style.Numberformat.Format = strFormat

            Dim rowNo As Integer = 8

            For ix As Integer = 0 To PI_ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = PI_ds.Tables(0).Rows(ix)

                If dr("JUNI") IsNot DBNull.Value Then
                    sheet1.Cells(rowNo, 2).Value = CType(dr("JUNI"), String)
                End If
                sheet1.Cells(rowNo, 3).Value = CType(dr("GRP_CD"), String).Trim
                sheet1.Cells(rowNo, 4).Value = CType(dr("GRP_RM"), String).Trim
                sheet1.Cells(rowNo, 5).Value = CType(dr("KIKAKU"), String).Trim
                sheet1.Cells(rowNo, 6).Value = dr("KOUMOKU_SEL")
                sheet1.Cells(rowNo, 7).Value = CType(dr("KOUSEIHI"), String)
                sheet1.Cells(rowNo, 8).Value = CType(dr("RUIKEIHI"), String)
                sheet1.Cells(rowNo, 9).Value = CType(dr("NOBIRITU"), String)
                sheet1.Cells(rowNo, 10).Value = dr("KOUMOKU_ZEN")
                sheet1.Cells(rowNo, 11).Value = dr("KOUMOKU_HOJO")

                rowNo += 1

                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and register the cancel button during
                ' the loop.
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' Cancelling leaves the loop without saving. The message is returned with the
                    ' failure code, and Finally still closes the progress form and disposes the
                    ' package.
                    Exit Try
                End If

            Next ix

            ' Last data row, for example 3 rows gives 8 + 3 - 1 = 10, so B8:K10 receives thin
            ' bottom, left and right borders.
            Dim lngFin_Row As Integer = intSTART_ROW + PI_ds.Tables(0).Rows.Count - 1
            With sheet1.Cells(intSTART_ROW, 2, lngFin_Row, 11)
                .Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                .Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                .Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            End With

            '得意先、仕入先集計の場合は品目規格の表示を削除する、
            If m_Joken.Aggregation <> SyukeiTaisyo.Product Then
                ' Deleting column E after borders and formats are applied shifts F to K left by
                ' one, so non-product reports have no 規格 column.
                sheet1.DeleteColumn(5)
            End If

            sheet1.View.ActiveCell = "A1"

            Dim sheetChart As OfficeOpenXml.ExcelWorksheet
            'グラフシート出力作成
            sheetChart = mep.Workbook.Worksheets.Add("グラフ")

            ' Reads the chart image from gstrMyTmpDirNm. FromFile throws if the file is absent,
            ' and the catch below turns that into the error message.
            Dim imgChart1 As System.Drawing.Image = System.Drawing.Image.FromFile(IO.Path.Combine(gstrMyTmpDirNm, "chartMain.JPG"))
            ' Drawings
            Dim pictureChart1 As OfficeOpenXml.Drawing.ExcelPicture = sheetChart.Drawings.AddPicture("chartMain", imgChart1)
            pictureChart1.SetPosition(0, 0, 0, 0)
            ' The image can be disposed once AddPicture has returned, since the package is saved
            ' afterwards without it.
            imgChart1.Dispose()
            sheetChart.View.ActiveCell = "A1"

            Dim sheetShare As OfficeOpenXml.ExcelWorksheet
            'グラフシート出力作成
            sheetShare = mep.Workbook.Worksheets.Add("シェア")
            Dim imgChart3 As System.Drawing.Image = System.Drawing.Image.FromFile(IO.Path.Combine(gstrMyTmpDirNm, "chrtShare.JPG"))
            ' Drawings
            Dim pictureChart3 As OfficeOpenXml.Drawing.ExcelPicture = sheetShare.Drawings.AddPicture("chrtShare", imgChart3)
            pictureChart3.SetPosition(0, 0, 0, 0)
            ' The share picture is resized to 780 by 331; the main chart keeps its original image
            ' size.
            pictureChart3.SetSize(780, 331)
            imgChart3.Dispose()
            sheetShare.View.ActiveCell = "A1"

            '全シートを保存して終了
            mep.SaveAs(New FileInfo(PI_FileNm))

            '開く
            COM08_OpenFile(PI_FileNm)

            ' Reached only after SaveAs and opening the file both complete.
            MakeExcelDirect_Juni = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            ' Each cleanup step has its own Try, so a failure closing the progress form still lets
            ' the package be disposed.
            Try
                If Not (m_frmSyori Is Nothing) Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try
            Try
                If Not (mep Is Nothing) Then
                    mep.Dispose()
                    mep = Nothing
                End If
            Catch ex As Exception
                '処理なし
            End Try
        End Try
    End Function

End Class
