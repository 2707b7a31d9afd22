' Part of the sales analysis form. It writes a month-by-month sales trend workbook from a DataSet,
' using EPPlus and a template workbook, with one worksheet per DataTable. It loads and saves this
' form's ranking and zero-exclusion settings in the program INI section named after the form. It
' also changes the date fields and option controls when the report or aggregation combo changes.
' The shared m_Joken conditions feed both the export and the INI routines. The export creates and
' closes its own progress dialog in m_frmSyori.
Imports System.IO
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

    Private Enum MyMode As Integer
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Values 0 to 6 are compared directly with cboSyukei.SelectedIndex, so the combo items must
    ''' stay in this order.
    ''' </summary>
    Private Enum enmSyukei As Integer
        Toksk
        Seqsk
        Hin
        HinBnr1
        Tanto
        Buka
        Jigyou
    End Enum

    ''' <summary>
    ''' ListEnd equals the number of columns declared before it, which is 10.
    ''' </summary>
    Private Enum enmCol_Juni As Integer
        Juni
        GrpCd
        GrpRm
        Kikaku
        KoumokuSel
        KouseiHi
        RuikeiHi
        Nobiritu
        Zennen
        KoumokuHojo
        ListEnd
    End Enum

    Private Enum SheetKind As Integer
        Juni
        Suii
    End Enum

    Private Enum ReportKind As Integer
        Juni
        Suii
    End Enum

    ''' <summary>
    ''' Same order as enmCol_Juni, shifted by two: Juni is 2, KoumokuHojo is 11 and ListEnd is 12.
    ''' </summary>
    Private Enum enmXlsCol_Juni As Integer
        Juni = 2
        GrpCd = Juni + 1
        GrpRm = GrpCd + 1
        Kikaku = GrpRm + 1
        KoumokuSel = Kikaku + 1
        KouseiHi = KoumokuSel + 1
        RuikeiHi = KouseiHi + 1
        Nobiritu = RuikeiHi + 1
        Zennen = Nobiritu + 1
        KoumokuHojo = Zennen + 1
        ListEnd = KoumokuHojo + 1
    End Enum

    ''' <summary>
    ''' Tuki_01 takes value 8, and ListEnd follows it at 9.
    ''' </summary>
    Private Enum enmCol_Suii As Integer
        ZeroFl
        BnrCd
        Cd
        Rm
        UriAraFl
        UriAraNm
        KoumokuCd
        KoumokuNm
        Tuki_01
        ListEnd
    End Enum


    Private Structure typSuiiChart
        Dim Rm As String         '項目
        Dim Tuki As String       '対象期間
        Dim Uri_Zennen As Decimal    '売上前年
        Dim Uri_Tougetu As Decimal   '売上当月
        Dim Uri_Mokuhyo As Decimal   '売上目標
        Dim Uri_Zennenhi As Decimal  '売上前年比
        Dim Uri_Tassei As Decimal    '売上達成率
        Dim Ara_Zennen As Decimal    '粗利前年
        Dim Ara_Tougetu As Decimal   '粗利当月
        Dim Ara_Mokuhyo As Decimal   '粗利目標
        Dim Ara_Zennenhi As Decimal  '粗利前年比
        Dim Ara_Tassei As Decimal    '粗利達成率
        '初期処理
        Public Sub Initialize()
            ' Resets every field, so a reused instance carries nothing over from earlier use.
            Me.Rm = ""
            Me.Tuki = ""
            Me.Uri_Zennen = 0
            Me.Uri_Tougetu = 0
            Me.Uri_Mokuhyo = 0
            Me.Uri_Zennenhi = 0
            Me.Uri_Tassei = 0
            Me.Ara_Zennen = 0
            Me.Ara_Tougetu = 0
            Me.Ara_Mokuhyo = 0
            Me.Ara_Zennenhi = 0
            Me.Ara_Tassei = 0
        End Sub
    End Structure

    '-------------------------------------------------------------------------------
    ' 機能      : EXCEL直接作成（推移）
    ' 
    ' 返り値    : 0=正常終了,0<>異常終了
    '
    ' 機能説明  : 
    ' 
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function MakeExcelDirect_Suii(ByRef PI_ds As DataSet _
                                        , ByRef PI_FileNm As String _
                                        , ByRef PO_ErrMsg As String) As Integer

        ' Used as a column counter across each row: in wS.Cells(row, col) it is always the second
        ' argument.
        Dim RowCnt As Integer

        Const FncNm As String = "MakeExcelDirect_Suii"

        ' Stays -255 on exception or cancel; only a full save and open reaches the assignment of
        ' 0.
        MakeExcelDirect_Suii = -255

        Dim Epkg As ExcelPackage = Nothing

        Try

            PO_ErrMsg = ""

            '出力ファイル削除
            Dim f As New System.IO.FileInfo(PI_FileNm)
            ' The old output is removed before any work starts, so a cancel or error leaves no
            ' file at this path.
            If f.Exists = True Then
                f.Delete()
            End If

            '進捗除法表示
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")

            m_frmSyori.SetBarValue(PI_ds.Tables.Count - 1, 0, 0 _
                                 )

            Dim MaxCol As Integer
            Dim EndRow As Integer

            'テンプレーﾄのエクセル開く
            Dim template As New System.IO.FileInfo(gstrXlsDirNm + "\" + m_ExcelTemplateNm)

            'エクセルシート¨LU41_SUII_FMT¨だけ残して削除
            Epkg = New ExcelPackage(template)

            Dim boxIndex As Integer = 1
            ' Worksheet indices here start at 1. The index moves on only when a sheet is kept,
            ' because a delete shifts the following sheets down into the current index.
            Do While boxIndex <= Epkg.Workbook.Worksheets.Count
                If Epkg.Workbook.Worksheets(boxIndex).Name <> "LU41_SUII_FMT" Then
                    Epkg.Workbook.Worksheets.Delete(boxIndex)
                Else
                    '「LU41_SUII_FMT以外は削除済みなので次へ
                    boxIndex = boxIndex + 1
                End If
            Loop

            '全帳票ループ
            For l As Integer = 0 To PI_ds.Tables.Count - 1

                'データテーブル取得
                Dim DT As DataTable = PI_ds.Tables(l)

                ' Fixed starting value, so the first row's CD normally counts as a new code and
                ' its code, name and class label get written.
                Dim pre_cd As String = "あいうえお"

                'ひな形シートコピー
                Epkg.Workbook.Worksheets.Copy("LU41_SUII_FMT", "sheet1")

                ' The copy is renamed below, so the next table's copy can reuse the name "sheet1"
                ' without a clash.
                Dim wS As ExcelWorksheet = Epkg.Workbook.Worksheets("sheet1")

                'セル「A1」をアクティブにする
                wS.View.ActiveCell = "A1"

                'タイトル
                Dim strTitle As String
                ' Any aggregation not listed, including Toksk, gets the customer title.
                Select Case m_Joken.Aggregation
                    Case CriteriaModule.SyukeiTaisyo.Sequence
                        strTitle = "親 得 意 先 別"
                    Case CriteriaModule.SyukeiTaisyo.Product
                        strTitle = "商 品 別"
                    Case CriteriaModule.SyukeiTaisyo.ProductCode
                        strTitle = "商 品 分 類 １ 別"
                    Case CriteriaModule.SyukeiTaisyo.Tanto
                        strTitle = "担 当 者 別"
                    Case CriteriaModule.SyukeiTaisyo.Buka
                        strTitle = "部 課 別"
                    Case CriteriaModule.SyukeiTaisyo.Business
                        strTitle = "事 業 所 別"
                    Case Else
                        strTitle = "得 意 先 別"
                End Select
                strTitle += " 売 上 推 移 表"
                wS.Cells("C2").Value = strTitle

                'シート名
                Dim strSheetNm As String = CStr(DT.Rows(0)("BNR_CD")).Trim + " " + CStr(DT.Rows(0)("BNR_NM")).Trim
                ' Each table needs at least one row, otherwise DT.Rows(0) throws and the catch
                ' reports it. If code plus name is blank, the sheet is named after the title with
                ' its spaces removed.
                If strSheetNm.Trim = "" Then
                    wS.Name = strTitle.Replace(" ", "").Trim()
                Else
                    wS.Name = strSheetNm
                End If

                '期間
                wS.Cells("C3").Value = "期間: " + m_Joken.KikanFr.Substring(0, 4) + "年" + m_Joken.KikanFr.Substring(4, 2) + "月～" + m_Joken.KikanTo.Substring(0, 4) + "年" + m_Joken.KikanTo.Substring(4, 2) + "月"

                '会社コード
                wS.Cells("C5").Value = gstrKaiCd
                '会社略名
                wS.Cells("D5").Value = gstrKaiRyk

                '集計対象

                'ブレークキーのタイトル(Row=7)
                Select Case m_Joken.Aggregation
                    ' There is no Case Else here, so an unlisted aggregation leaves the template's
                    ' C7 and D7 headers unchanged.
                    Case CriteriaModule.SyukeiTaisyo.Toksk,
                         CriteriaModule.SyukeiTaisyo.Sequence
                        wS.Cells("C7").Value = "得意先コード"
                        wS.Cells("D7").Value = "得意先略名"
                    Case CriteriaModule.SyukeiTaisyo.Product
                        wS.Cells("C7").Value = "商品コード"
                        wS.Cells("D7").Value = "商品略名"
                    Case CriteriaModule.SyukeiTaisyo.ProductCode
                        wS.Cells("C7").Value = "商品分類コード１"
                        wS.Cells("D7").Value = "商品分類名１"
                    Case CriteriaModule.SyukeiTaisyo.Tanto
                        wS.Cells("C7").Value = "担当者コード"
                        wS.Cells("D7").Value = "担当者略名"
                    Case CriteriaModule.SyukeiTaisyo.Buka
                        wS.Cells("C7").Value = "部課コード"
                        wS.Cells("D7").Value = "部課略名"
                    Case CriteriaModule.SyukeiTaisyo.Business
                        wS.Cells("C7").Value = "事業所コード"
                        wS.Cells("D7").Value = "事業所略名"
                End Select

                'タイトル行(Row=7)
                RowCnt = 7

                ' Month headings start at column 7 (G) on row 7. The first four characters of each
                ' monSimYmd entry become the year and the next two the month.
                For i As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                    Dim strTukinm As String = Strings.Left(m_Joken.SubJokenSuii.monSimYmd(i), 4) + "年" + Mid(m_Joken.SubJokenSuii.monSimYmd(i), 5, 2) + "月度"
                    wS.Cells(7, RowCnt).Value = strTukinm
                    RowCnt = RowCnt + 1

                Next

                ' With 12 months, the months fill columns 7 to 18, the total goes in 19 and the
                ' monthly average in 20.
                wS.Cells(7, RowCnt).Value = "合計"
                RowCnt = RowCnt + 1

                wS.Cells(7, RowCnt).Value = "月平均"

                '行Pos
                Dim RowPos As Integer = 8

                'グループ単位でデータを設定する
                For i As Integer = 0 To DT.Rows.Count - 1

                    'ブレークキーの設定
                    wS.Cells("C6").Value = DT.Rows(i)("BNR_CD")
                    ' Rewritten for every row, so the header keeps the last row's group code and
                    ' name.
                    wS.Cells("D6").Value = DT.Rows(i)("BNR_NM")

                    '列Pos
                    RowCnt = 3

                    '金額数1レコード単位での処理
                    Dim RowSuii As DataRow = DT.Rows(i)

                    '前レコードとコードが異なるとき
                    If pre_cd <> CStr(DT.Rows(i)("CD")) Then

                        ' Data columns are C code, D name, E sales/gross-profit label and F item
                        ' name, followed by one column per month.
                        wS.Cells(RowPos, RowCnt).Value = RowSuii("CD")
                        RowCnt = RowCnt + 1
                        wS.Cells(RowPos, RowCnt).Value = RowSuii("RM")
                        RowCnt = RowCnt + 1
                        wS.Cells(RowPos, RowCnt).Value = RowSuii("URI_ARA_NM")

                        '前レコードセット
                        pre_cd = RowSuii("CD")

                    Else
                        ' Repeated rows of the same code leave code and name blank. The class
                        ' label is shown only where it changes from the row above, so each run
                        ' shows it once.
                        wS.Cells(RowPos, RowCnt).Value = ""
                        RowCnt = RowCnt + 1
                        wS.Cells(RowPos, RowCnt).Value = ""

                        RowCnt = RowCnt + 1
                        If i = 0 Then
                            wS.Cells(RowPos, RowCnt).Value = RowSuii("URI_ARA_NM")

                        Else
                            '前行の売上粗利区分と異なる
                            If CStr(RowSuii("URI_ARA_NM")) <> CStr(DT.Rows(i - 1)("URI_ARA_NM")) Then
                                wS.Cells(RowPos, RowCnt).Value = RowSuii("URI_ARA_NM")
                            Else
                                wS.Cells(RowPos, RowCnt).Value = ""
                            End If

                        End If
                    End If

                    RowCnt = RowCnt + 1
                    wS.Cells(RowPos, RowCnt).Value = RowSuii("KOUMOKU_NM")

                    '月数分
                    For k As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        RowCnt = RowCnt + 1
                        ' The column name is "TUKI_" with k+1 appended, so k=0 reads TUKI_1. The
                        ' table must have one such column per month in monSimYmd.
                        wS.Cells(RowPos, RowCnt).Value = RowSuii("TUKI_" & k + 1)
                    Next

                    '合計、月平均
                    RowCnt = RowCnt + 1
                    wS.Cells(RowPos, RowCnt).Value = RowSuii("GOUKEI")
                    RowCnt = RowCnt + 1
                    wS.Cells(RowPos, RowCnt).Value = RowSuii("HEIKIN")

                    ' Ends as the average column, for example 20 with 12 months; the trimming and
                    ' borders below depend on it.
                    MaxCol = RowCnt

                    '行Pos
                    RowPos = RowPos + 1

                Next

                '不要列を削除する()
                For i As Integer = 1 To 22
                    ' Deleting at MaxCol+1 twenty-two times removes the 22 template columns to the
                    ' right of the last written column.
                    wS.DeleteColumn(MaxCol + 1)
                Next


                ' RowPos has moved one past the last data row, so EndRow is the last row written.
                EndRow = RowPos - 1

                '罫線(縦)
                For i As Integer = 3 To MaxCol
                    wS.Cells(8, i, EndRow, i).Style.Border.Left.Style = ExcelBorderStyle.Thin
                Next

                '罫線（右端）
                wS.Cells(8, MaxCol, EndRow, MaxCol).Style.Border.Right.Style = ExcelBorderStyle.Thin
                Dim lngLoopCnt As Integer
                '罫線（横）
                If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                    ' Each code is laid out as blocks of 5 item rows. It gets 10 rows when both
                    ' sales and gross profit are selected, and 5 otherwise.
                    lngLoopCnt = 10
                Else
                    lngLoopCnt = 5
                End If
                For i As Integer = 8 To EndRow - 1 Step lngLoopCnt
                    If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                        ' With both selected and i=8, RowPos is 17. Rows 8 to 17 get dotted
                        ' bottoms from column E, row 12 gets a thin line between the sales and
                        ' gross-profit halves, and row 17 gets a thin line from column C.
                        RowPos = i + 9
                    Else
                        RowPos = i + 4
                    End If
                    wS.Cells(i, 5, RowPos, MaxCol).Style.Border.Bottom.Style = ExcelBorderStyle.Dotted '図18線（最後の線)

                    '売上/粗利時のみの追加線
                    If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                        wS.Cells(RowPos - 5, 5, RowPos - 5, MaxCol).Style.Border.Bottom.Style = ExcelBorderStyle.Thin
                    End If
                    wS.Cells(RowPos, 3, RowPos, MaxCol).Style.Border.Bottom.Style = ExcelBorderStyle.Thin '図13
                Next

                'セル「A1」をアクティブにする
                wS.View.ActiveCell = "A1"

                '進捗状況カウントアップ
                m_frmSyori.CountUp(1)
                ' Lets the progress dialog process its cancel button between sheets.
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' The jump out of the Try still runs Finally, which closes the dialog and
                    ' disposes the package without saving.
                    GoTo CheckRet
                End If

            Next

            'ひな形を削除する
            Epkg.Workbook.Worksheets.Delete("LU41_SUII_FMT")

            'エクセル保存
            Epkg.SaveAs(New System.IO.FileInfo(PI_FileNm))

            'エクセル表示
            COM08_OpenFile(PI_FileNm)

            MakeExcelDirect_Suii = 0
            GoTo CheckRet

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its class and method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() _
            + vbCrLf + st.GetMethod().Name
            GoTo CheckRet
        Finally
            '進捗状況クローズ
            Try
                ' Always runs, including after a cancel or exception. Close errors are swallowed
                ' so that the package is still disposed.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            If Epkg IsNot Nothing Then
                Epkg.Dispose()
            End If
        End Try

CheckRet:

    End Function


    '-------------------------------------------------------------------------------
    ' 機能      : 当プログラムの環境設定を読み込む
    ' 
    ' 返り値    : 0=正常終了,0<>異常終了
    '
    ' 機能説明  : 
    ' 
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function ReadIni() As Integer

        Dim strBuf As String = ""
        Dim strGet As String = ""

        Const FncNm As String = "ReadIni"

        ReadIni = -255

        Try

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Juni_TopKensu", strGet) = 0 Then
                ' A non-numeric value makes CInt throw. The catch then shows the error, and the
                ' two settings below keep their previous values.
                m_Joken.SubJokenJuni.TopKensu = CInt(strGet)
            End If

            ' ExcludeZero is False only when the key reads successfully and equals "0"; a missing
            ' key or any other value gives True.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Juni_Jogai_0", strGet) = 0 And strGet = "0" Then
                m_Joken.SubJokenJuni.ExcludeZero = False
            Else
                m_Joken.SubJokenJuni.ExcludeZero = True
            End If

            ' Same rule as above: the flag defaults to True unless the stored value is exactly
            ' "0".
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Suii_Jogai_All0", strGet) = 0 And strGet = "0" Then
                m_Joken.SubJokenSuii.Jogai_All0 = False
            Else
                m_Joken.SubJokenSuii.Jogai_All0 = True
            End If

            ReadIni = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' strBuf stays empty unless an exception occurs, so the message box in Finally appears
            ' only on failure.
            strBuf = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() _
            + vbCrLf + st.GetMethod().Name
        Finally
            If strBuf <> "" Then
                MessageBox.Show(strBuf, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 当プログラムの環境設定を書き込む
    ' 
    ' 返り値    : 0=正常終了,0<>異常終了
    '
    ' 機能説明  : 
    ' 
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function WriteIni() As Integer

        Dim strBuf As String = ""

        Const FncNm As String = "WriteIni"

        WriteIni = -255

        Try

            ' The values written here mirror what ReadIni expects: "1" for True and "0" for False.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Juni_TopKensu", m_Joken.SubJokenJuni.TopKensu)
            If m_Joken.SubJokenJuni.ExcludeZero = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Juni_Jogai_0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Juni_Jogai_0", "0")
            End If

            If m_Joken.SubJokenSuii.Jogai_All0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Suii_Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Suii_Jogai_All0", "0")
            End If

            ' The Com05_IniSet results are not examined, so this returns 0 whenever no exception
            ' is thrown.
            WriteIni = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strBuf = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() _
            + vbCrLf + st.GetMethod().Name
        Finally
            If strBuf <> "" Then
                MessageBox.Show(strBuf, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub cboTyohyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTyohyo.SelectedIndexChanged

        ' The index is compared with ReportKind. Juni (index 0) gets day-level date fields and
        ' radio buttons; any other index, including -1, gets the month-level trend setup.
        If cboTyohyo.SelectedIndex = ReportKind.Juni Then
            txtKikanFr.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.MonthDay
            txtKikanFr.Fields.Clear()
            txtKikanFr.Fields.AddRange("yyyMMdd")
            txtKikanFr.DisplayFields.Clear()
            txtKikanFr.DisplayFields.AddRange("yyyy/MM/dd")

            txtKikanTo.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.MonthDay
            txtKikanTo.Fields.Clear()
            txtKikanTo.Fields.AddRange("yyyMMdd")
            txtKikanTo.DisplayFields.Clear()
            txtKikanTo.DisplayFields.AddRange("yyyy/MM/dd")

            lblSort.Visible = False
            cboSort.Visible = False
            radUri.Visible = True
            radAra.Visible = True
            radSur.Visible = True
            radUri.Checked = True
            chkUri.Visible = False
            chkAra.Visible = False
        Else
            ' Trend periods are entered as year and month only, which matches the export reading
            ' year and month from KikanFr and KikanTo.
            txtKikanFr.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
            txtKikanFr.Fields.Clear()
            txtKikanFr.Fields.AddRange("yyyMM")
            txtKikanFr.DisplayFields.Clear()
            txtKikanFr.DisplayFields.AddRange("yyyy年MM月度")

            txtKikanTo.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.YearMonth
            txtKikanTo.Fields.Clear()
            txtKikanTo.Fields.AddRange("yyyMM")
            txtKikanTo.DisplayFields.Clear()
            txtKikanTo.DisplayFields.AddRange("yyyy年MM月度")

            lblSort.Visible = True
            cboSort.Visible = True
            radUri.Visible = False
            radAra.Visible = False
            radSur.Visible = False
            ' The checkboxes are moved into the place of the hidden radio buttons. Sales starts
            ' checked and gross profit unchecked.
            chkUri.Top = radUri.Top
            chkAra.Top = chkUri.Top
            chkUri.Visible = True
            chkAra.Visible = True
            chkUri.Checked = True
            chkAra.Checked = False
        End If

    End Sub

    Private Sub cboSyukei_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSyukei.SelectedIndexChanged

        ' The extraction code is cleared and made editable on every change, before each case sets
        ' its own master and sort list.
        txtBassui.ReadOnly = False
        txtBassui.Text = ""
        lblBassuiRm.Text = ""
        lblBassuiHjo.Text = ""

        ' The index is compared with enmSyukei, so the combo items must follow that enum order.
        Select Case cboSyukei.SelectedIndex
            Case enmSyukei.Toksk, enmSyukei.Seqsk
                txtBassui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr1
                lblBassuiHjo.Text = "(得意先分類1)"

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("得意先コード順", CriteriaModule.SuiiSortType.ByCodeOrder)
                    .AddList("得意先分類・得意先コード順", CriteriaModule.SuiiSortType.ByCustomerCode)
                    .AddList("得意先担当者・得意先コード順", CriteriaModule.SuiiSortType.TokTan)
                    .SelectedIndex = 0
                End With
            Case enmSyukei.Hin
                txtBassui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                lblBassuiHjo.Text = "(商品分類１)"
                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("商品コード順", CriteriaModule.SuiiSortType.ByCodeOrder)
                    .AddList("商品分類１・商品コード順", CriteriaModule.SuiiSortType.ByProductCode)
                    .SelectedIndex = 0
                End With
            Case enmSyukei.HinBnr1
                ' This case sets no orgTargetMaster and makes the extraction box read-only, so the
                ' previous master setting stays in place.
                txtBassui.ReadOnly = True
                lblBassuiHjo.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("商品分類コード順", CriteriaModule.SuiiSortType.ByCodeOrder)
                    ' The sort list is rebuilt for each target, and index 0 is always ByCodeOrder.
                    .SelectedIndex = 0
                End With
            Case enmSyukei.Tanto
                txtBassui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
                lblBassuiHjo.Text = "(部課)"
                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("担当者コード順", CriteriaModule.SuiiSortType.ByCodeOrder)
                    .AddList("部課・担当者コード順", CriteriaModule.SuiiSortType.Buka)
                    .SelectedIndex = 0
                End With
            Case enmSyukei.Buka
                txtBassui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Jigyou
                lblBassuiHjo.Text = "(事業所)"
                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("部課コード順", CriteriaModule.SuiiSortType.ByCodeOrder)
                    .AddList("事業所・部課コード順", CriteriaModule.SuiiSortType.ByBusiness)
                    .SelectedIndex = 0
                End With
            Case enmSyukei.Jigyou
                txtBassui.ReadOnly = True
                lblBassuiHjo.Text = ""
                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("事業所コード順", CriteriaModule.SuiiSortType.ByCodeOrder)
                    .SelectedIndex = 0
                End With
        End Select
        '粗利区分を制御
        If cboTyohyo.SelectedIndex = ReportKind.Juni Then
            If cboSyukei.SelectedIndex = enmSyukei.Hin Then
                radSur.Enabled = True
                radSur.BackColor = Me.BackColor
            Else
                ' The selection moves to radUri before radSur is disabled, so a disabled option is
                ' never left selected.
                If radSur.Checked = True Then
                    radUri.Checked = True
                End If
                radSur.Enabled = False
                radSur.BackColor = CtlDef.lockedBackColor
            End If
        End If
    End Sub

End Class
