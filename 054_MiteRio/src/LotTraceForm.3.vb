' Sets up a FarPoint Spread that has two hidden template sheets and fills new tabs with lot-trace
' data, then handles double clicks on those tabs. SetSpdDefine prepares both templates and
' registers the named cell styles that the two display methods later assign by name, so it has to
' run first. ShowDataTrace copies template sheet 1 once for each non-empty table in m_ds.
' ShowDataTrace_FE copies template sheet 0 once and fills it from m_dt. Both methods advance and
' poll the progress form held in m_frmSyori, so that form must exist before either is called. A
' double click on column 9 fetches linked data and adds tabs through ShowDataTrace; on other cells
' it launches the matching entry program and waits for it to come up.
Option Explicit On
Option Strict On

Imports Spds = MiteRio.SpdComm

Partial Public Class LotTraceForm
    Inherits FRM_COM01_001

#Region "定数"
    ' スタイル設定用

#End Region

#Region "変数"
#End Region

#Region "スプレッド設定"
    ''' <summary>
    '''スプレッド設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        ' Any text left here is shown by the Finally block, so the same variable carries the error
        ' text and decides whether a message box appears.
        Dim strErrMsg As String = "" '処理メッセージ（エラー）用
        ' Stays -255 unless every step reaches the assignment of 0 below, so each Exit Try returns
        ' failure.
        Dim nRtn As Integer = -255 '関数戻り値

        Try
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

            'フォーカス枠
            Spds.SetFocusIndicator(spdMain)

            'エディット用のInputMapMode
            Spds.ChangeInputmap(spdMain)

            ' Only the two template sheets are set here; every later tab is built by serializing
            ' one of them, so it starts from these settings.
            Dim nCnt1 As Integer

            '２つのシートの共通設定
            For nCnt1 = 0 To 1
                spdMain.Sheets(nCnt1).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1 'R1C1形式とする
                spdMain.Sheets(nCnt1).OperationMode = FarPoint.Win.Spread.OperationMode.Normal '通常モード
                spdMain.Sheets(nCnt1).RowHeader.Visible = False 'ヘッダ列非表示
                ' Protection makes the Locked flag of cell styles take effect; the corner and both
                ' headers are then unlocked so they stay usable.
                spdMain.Sheets(nCnt1).Protect = True 'プロテクトをかけてセルロック可能に
                spdMain.Sheets(nCnt1).SheetCorner.DefaultStyle.Locked = False
                spdMain.Sheets(nCnt1).RowHeader.DefaultStyle.Locked = False
                spdMain.Sheets(nCnt1).ColumnHeader.DefaultStyle.Locked = False
            Next

            'スタイルシート設定
            '********文字関連*******
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg,
                        255, True,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                        FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' Registered with the same arguments as the left-aligned text style, so the two differ
            ' only in name. Each registration returns nonzero on failure, which exits the Try and
            ' leaves -255.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_COLOR, strErrMsg,
                        255, True,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                        FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' Right-aligned text, used for the lot sequence, slip number and line number columns.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg,
                        255, True,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                        FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' Centered text, used for the name column and the two price flag columns.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg,
                        255, True,
                        FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                        FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' Decimal places come from the global digit setting; values are bounded to plus or
            ' minus 9,999,999.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0,
                                              True, strErrMsg, True, True, True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0,
                                              True, strErrMsg, True, True, True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            ' Unit price style with a wider bound of plus or minus 999,999,999 and its own decimal
            ' setting.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0,
                                              True, strErrMsg, True, True, True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            ' Zero decimal places and a bound of plus or minus 99,999,999,999,999. Only the amount
            ' column on the FE sheet uses it.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999.0, 99999999999999.0,
                                              True, strErrMsg, True, True, True,
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                              FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            Dim sheet As FarPoint.Win.Spread.SheetView

            ' Sheet 0 is the FE template: its DATA_NO column is hidden and it starts with no rows.
            sheet = spdMain.Sheets(0)
            sheet.Columns(0).Visible = False
            sheet.Visible = False
            sheet.RowCount = 0

            ' Sheet 1 is the trace template. Columns 0 to 4 hold DATA_NO, DEN_BNR_CD, DENKU_CD,
            ' KANSEI_LOT_RENBAN and SOUKO_CD; they are hidden but the double-click handler still
            ' reads them.
            sheet = spdMain.Sheets(1)
            sheet.Columns(0).Visible = False
            sheet.Columns(1).Visible = False
            sheet.Columns(2).Visible = False
            sheet.Columns(3).Visible = False
            sheet.Columns(4).Visible = False
            sheet.Visible = False
            sheet.RowCount = 0

            ' Reached only after all eight styles were registered.
            nRtn = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names the class and
            ' method that failed.
            Dim oSt As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        oSt.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                        oSt.GetFrame(0).GetMethod.Name
        Finally
            ' Runs for a failed style registration, for an exception, or not at all when nothing
            ' was recorded.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Adds one tab per non-empty table in m_ds and returns 0, or -255 on a copy failure, a cancel
    ''' or an exception.
    ''' </summary>
    Private Function ShowDataTrace(ByVal PI_HInRmLotNo As String) As Integer

        Dim strErrMsg As String = ""
        Dim nRtn As Integer = -255
        Dim sLotNo As String = ""

        Try
            ' Tabs appear only when more than one sheet is visible.
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            spdMain.ActiveSheetIndex = 1
            ' Hides the FE template; the trace template stays hidden from setup.
            spdMain.Sheets(0).Visible = False

            ' An empty lot number means a fresh display. Every generated tab from index 2 up is
            ' removed, going downward so RemoveAt does not shift the ones still pending; with 5
            ' sheets it removes 4, 3 and 2. A non-empty value keeps the earlier tabs, so
            ' drill-downs pile up, and names the new tabs after that lot.
            If PI_HInRmLotNo = "" Then
                For i As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                    spdMain.Sheets.RemoveAt(i)
                Next
                sLotNo = "ﾒｲﾝﾃﾞｰﾀ"
            Else
                sLotNo = PI_HInRmLotNo
            End If

            ' The progress form is sized from the table count and advanced once per table in the
            ' loop.
            m_frmSyori.SetBarValue(m_ds.Tables.Count, 0, 0)

            ' Empty tables add no tab but still advance progress and check for cancel.
            For j As Integer = 0 To m_ds.Tables.Count - 1

                If m_ds.Tables(j).Rows.Count <> 0 Then

                    Dim sheetNew As FarPoint.Win.Spread.SheetView = Nothing
                    'shhet1のコピーを作成
                    sheetNew = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView),
                                                FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(1), "CopySheetTrace"),
                                                 "CopySheetTrace"),
                                                 FarPoint.Win.Spread.SheetView)

                    ' The copy is made by writing sheet 1 to XML and loading it back. If nothing
                    ' comes back, the message is shown and the method returns -255.
                    If sheetNew Is Nothing Then
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    '名前、表示の設定
                    sheetNew.SheetName = SpdComm.CheckSameSheetNm(spdMain, sLotNo, False, 0)
                    ' A copy of a hidden template is hidden too, so it is made visible.
                    sheetNew.Visible = True

                    'シートを追加
                    spdMain.Sheets.Add(sheetNew)

                    ' The new tab is appended last and made active, so the With block below writes
                    ' into it.
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    spdMain.ActiveSheet.RowCount = 0 'Copy後消えているので

                    Dim rowNo As Integer = 0
                    With spdMain.ActiveSheet
                        For i As Integer = 0 To m_ds.Tables(j).Rows.Count - 1

                            ' Rows are appended one at a time; rowNo is the index of the new last
                            ' row.
                            .AddRows(.RowCount, 1)
                            rowNo = .RowCount - 1

                            ' The text style covers columns 6 to 21 first, then narrower ranges
                            ' overwrite it, so order matters: column 14 ends with the quantity
                            ' style, and column 6 ends right-aligned.
                            .Cells(rowNo, 6, rowNo, 21).StyleName = C_STYLENAME_TEXT
                            .Cells(rowNo, 14, rowNo, 14).StyleName = C_STYLENAME_SUR
                            .Cells(rowNo, 15, rowNo, 15).StyleName = C_STYLENAME_JUR
                            .Cells(rowNo, 16, rowNo, 16).StyleName = C_STYLENAME_TEXT_CENTER
                            .Cells(rowNo, 17, rowNo, 17).StyleName = C_STYLENAME_TANKA
                            .Cells(rowNo, 18, rowNo, 18).StyleName = C_STYLENAME_TEXT_CENTER
                            .Cells(rowNo, 19, rowNo, 19).StyleName = C_STYLENAME_TANKA

                            .Cells(rowNo, 8, rowNo, 8).StyleName = C_STYLENAME_TEXT_CENTER
                            .Cells(rowNo, 6, rowNo, 6).StyleName = C_STYLENAME_TEXT_RIGHT
                            .Cells(rowNo, 9, rowNo, 9).StyleName = C_STYLENAME_TEXT_RIGHT
                            .Cells(rowNo, 10, rowNo, 10).StyleName = C_STYLENAME_TEXT_RIGHT

                            ' Column 0 holds DATA_NO, which the double-click handler uses as the
                            ' launch key and for GetPrdData.
                            .Cells(rowNo, 0).Value = m_ds.Tables(j).Rows(i)("DATA_NO") 'DataNo
                            .Cells(rowNo, 1).Value = m_ds.Tables(j).Rows(i)("DEN_BNR_CD")
                            .Cells(rowNo, 2).Value = m_ds.Tables(j).Rows(i)("DENKU_CD")
                            .Cells(rowNo, 3).Value = m_ds.Tables(j).Rows(i)("KANSEI_LOT_RENBAN")
                            .Cells(rowNo, 4).Value = m_ds.Tables(j).Rows(i)("SOUKO_CD")
                            .Cells(rowNo, 6).Value = m_ds.Tables(j).Rows(i)("LOT_RENBAN")
                            .Cells(rowNo, 5).Value = m_ds.Tables(j).Rows(i)("LOT_NO")
                            ' Dates go through Com06_DayFmt on their string form; a DBNull becomes
                            ' an empty string first.
                            .Cells(rowNo, 7).Value = Com06.Com06_DayFmt(m_ds.Tables(j).Rows(i)("INOUT_YMD").ToString)
                            .Cells(rowNo, 8).Value = m_ds.Tables(j).Rows(i)("DEN_BNR_NM")

                            ' Column 9 turns light blue on rows that pass one of three checks:
                            ' forward mode with A11 and a nonzero KANSEI_LOT_RENBAN, backward mode
                            ' with A10, or backward mode with A11 and a nonzero LOT_RENBAN. And
                            ' does not short-circuit, so the Integer conversions run for every row
                            ' whatever the mode, and a failed conversion ends in the Catch.
                            If m_Joken.Tuiseki = enmTuiseki.Trace_F And CType(m_ds.Tables(j).Rows(i)("DENKU_CD"), String) = "A11" And CType(m_ds.Tables(j).Rows(i)("KANSEI_LOT_RENBAN"), Integer) <> 0 Then
                                .Cells(rowNo, 9).BackColor = Color.LightBlue
                            End If

                            If m_Joken.Tuiseki = enmTuiseki.Trace_B And CType(m_ds.Tables(j).Rows(i)("DENKU_CD"), String) = "A10" Then
                                .Cells(rowNo, 9).BackColor = Color.LightBlue
                            End If

                            If m_Joken.Tuiseki = enmTuiseki.Trace_B And CType(m_ds.Tables(j).Rows(i)("DENKU_CD"), String) = "A11" And CType(m_ds.Tables(j).Rows(i)("LOT_RENBAN"), Integer) <> 0 Then
                                .Cells(rowNo, 9).BackColor = Color.LightBlue
                            End If

                            ' The value is written after the color, so it is not affected by the
                            ' color checks.
                            .Cells(rowNo, 9).Value = m_ds.Tables(j).Rows(i)("DEN_NO")
                            .Cells(rowNo, 10).Value = m_ds.Tables(j).Rows(i)("LINE_NO")
                            .Cells(rowNo, 11).Value = m_ds.Tables(j).Rows(i)("DENKU_RM")
                            .Cells(rowNo, 12).Value = m_ds.Tables(j).Rows(i)("SOUKO_RM")
                            .Cells(rowNo, 13).Value = m_ds.Tables(j).Rows(i)("NM")
                            .Cells(rowNo, 14).Value = m_ds.Tables(j).Rows(i)("SUR")
                            .Cells(rowNo, 15).Value = m_ds.Tables(j).Rows(i)("JUR")
                            .Cells(rowNo, 16).Value = m_ds.Tables(j).Rows(i)("G_TANKA_FL")
                            .Cells(rowNo, 17).Value = m_ds.Tables(j).Rows(i)("GENTANKA")
                            .Cells(rowNo, 18).Value = m_ds.Tables(j).Rows(i)("TANKA_FL")
                            .Cells(rowNo, 19).Value = m_ds.Tables(j).Rows(i)("TANKA")
                            ' Formatted the same way as the in/out date.
                            .Cells(rowNo, 20).Value = Com06.Com06_DayFmt(m_ds.Tables(j).Rows(i)("SELL_BY_YMD").ToString)
                            .Cells(rowNo, 21).Value = m_ds.Tables(j).Rows(i)("BIKOU")
                        Next
                    End With
                End If

                ' DoEvents lets the progress form repaint and register a click on its cancel
                ' button before the check below.
                m_frmSyori.CountUp(2)
                Application.DoEvents()

                'キャンセル
                If m_frmSyori.CancelClicked = True Then
                    ' Tabs already added stay in place; the cancel message is shown and the method
                    ' returns -255.
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Index 2 is the first generated tab. The drill-down caller then moves to the last tab
            ' itself.
            spdMain.ActiveSheetIndex = 2

            nRtn = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        oSt.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf +
                        oSt.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Builds a single tab from m_dt using template sheet 0 and returns 0, or -255 on a copy
    ''' failure, a cancel or an exception.
    ''' </summary>
    Private Function ShowDataTrace_FE() As Integer

        Dim strErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try
            ' Tabs stay visible even with only one sheet showing.
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spdMain.ActiveSheetIndex = 0
            ' Hides the trace template so only FE tabs show.
            spdMain.Sheets(1).Visible = False

            ' Unlike ShowDataTrace, every generated tab is always removed, so FE results never
            ' accumulate.
            For i As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(i)
            Next

            ' The progress form is set up for one step, matching the single CountUp after the rows
            ' are filled.
            m_frmSyori.SetBarValue(1, 0, 0)

            Dim sheetNew As FarPoint.Win.Spread.SheetView = Nothing
            'sheet0のコピーを作成
            sheetNew = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView),
                                        FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheetTraceEnd"),
                                         "CopySheetTraceEnd"),
                                         FarPoint.Win.Spread.SheetView)

            ' Same XML round-trip copy and failure handling as the trace tabs.
            If sheetNew Is Nothing Then
                strErrMsg = "シートのコピーに失敗しました"
                Exit Try
            End If

            '名前、表示の設定
            sheetNew.SheetName = SpdComm.CheckSameSheetNm(spdMain, "ﾒｲﾝﾃﾞｰﾀ", False, 0)
            ' A copy of a hidden template is hidden too, so it is made visible.
            sheetNew.Visible = True

            'シートを追加
            spdMain.Sheets.Add(sheetNew)

            ' The new tab is appended last and made active, so the With block below writes into
            ' it.
            spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
            spdMain.ActiveSheet.RowCount = 0 'Copy後消えているので

            Dim rowNo As Integer = 0

            With spdMain.ActiveSheet

                ' One sheet row per m_dt row; an empty table leaves the tab with no rows.
                For i As Integer = 0 To m_dt.Rows.Count - 1

                    .AddRows(.RowCount, 1)
                    rowNo = .RowCount - 1

                    ' Text style covers column 1 through the last FE column, then the overrides
                    ' follow: the last column takes the integer style for the amount, and column 0
                    ' gets no named style.
                    .Cells(rowNo, 1, rowNo, C_DSN_COLS_FE).StyleName = C_STYLENAME_TEXT
                    .Cells(rowNo, 7, rowNo, 7).StyleName = C_STYLENAME_SUR
                    .Cells(rowNo, 8, rowNo, 8).StyleName = C_STYLENAME_JUR
                    .Cells(rowNo, 10, rowNo, 10).StyleName = C_STYLENAME_TANKA
                    .Cells(rowNo, C_DSN_COLS_FE, rowNo, C_DSN_COLS_FE).StyleName = C_STYLENAME_INTEGER
                    .Cells(rowNo, 9, rowNo, 9).StyleName = C_STYLENAME_TEXT_CENTER
                    .Cells(rowNo, 6, rowNo, 6).StyleName = C_STYLENAME_TEXT_RIGHT

                    .Cells(rowNo, 0).Value = m_dt.Rows(i)("DATA_NO")
                    ' The date is written as stored, not passed through Com06_DayFmt as on the
                    ' trace tabs.
                    .Cells(rowNo, 1).Value = m_dt.Rows(i)("DEN_YMD")
                    .Cells(rowNo, 2).Value = m_dt.Rows(i)("TOKSK_CD")
                    .Cells(rowNo, 3).Value = m_dt.Rows(i)("TOKSK_RM")
                    .Cells(rowNo, 4).Value = m_dt.Rows(i)("HIN_CD")
                    .Cells(rowNo, 5).Value = m_dt.Rows(i)("HIN_NM1")
                    .Cells(rowNo, 6).Value = m_dt.Rows(i)("DEN_NO")
                    .Cells(rowNo, 7).Value = m_dt.Rows(i)("SUR")
                    .Cells(rowNo, 8).Value = m_dt.Rows(i)("JUR")
                    .Cells(rowNo, 9).Value = m_dt.Rows(i)("TANKA_FL")
                    .Cells(rowNo, 10).Value = m_dt.Rows(i)("TANKA")
                    .Cells(rowNo, C_DSN_COLS_FE).Value = m_dt.Rows(i)("KIN")
                Next
            End With
            ' Progress advances once, after all rows are written.
            m_frmSyori.CountUp(2)
            Application.DoEvents()

            'キャンセル
            If m_frmSyori.CancelClicked = True Then
                ' Cancel is checked only after the tab is filled, so the tab remains even though
                ' -255 is returned.
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Index 2 is the tab just added, since every other generated tab was removed above.
            spdMain.ActiveSheetIndex = 2

            nRtn = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        oSt.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf +
                        oSt.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Column 9 on an A11 or A10 row drills into linked lots and adds tabs. Any other cell opens
    ''' the entry program that matches DEN_BNR_CD in column 1 (sales on FE sheets), after the
    ''' permission, duplicate-launch and launch-control checks. Column 5 first shows the lot
    ''' detail dialog.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' セル ダブルクリック時
        Dim strErrMsg As String = "" 'エラーメッセージ用
        Dim lstLotInfo As New List(Of LotInfo)
        ' Filled by the duplicate-launch check below.
        Dim pId As IntPtr

        Try
            Dim nRtn As Integer
            Dim strCmdLine As String
            Dim pgID As String
            Dim pgNm As String

            Dim exePath As String
            Dim sHan_Cd As String
            Dim sRetPgID As String
            Dim sRetPgNm As String


            ' Column 2 is the hidden DENKU_CD. Mode 0 fetches through GetTraceF with the warehouse
            ' in column 4 and KANSEI_LOT_RENBAN in column 3. Backward mode uses GetTraceB with the
            ' warehouse and LOT_RENBAN from column 6. Other modes fetch nothing.
            If e.Column = 9 AndAlso spdMain.ActiveSheet.Cells(e.Row, 2).Text = "A11" Then

                '処理中画面スタート
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)

                If m_Joken.Tuiseki = 0 Then

                    ' Converting column 3 text to Integer throws on empty or non-numeric text,
                    ' which ends in the Catch.
                    nRtn = GetTraceF(spdMain.ActiveSheet.Cells(e.Row, 4).Text.Trim(), CType(spdMain.ActiveSheet.Cells(e.Row, 3).Text, Integer))
                    ' On failure the handler returns; the Finally block still re-enables the form.
                    If nRtn < 0 Then Exit Sub

                    Dim sHInRmLotNo As String
                    ' Column 13 (NM) becomes the tab label. If it is empty, ShowDataTrace treats
                    ' the call as a fresh display and removes the existing tabs.
                    sHInRmLotNo = spdMain.ActiveSheet.Cells(e.Row, 13).Text
                    nRtn = ShowDataTrace(sHInRmLotNo)
                    If nRtn < 0 Then Exit Sub

                End If

                If m_Joken.Tuiseki = enmTuiseki.Trace_B Then
                    nRtn = GetTraceB(spdMain.ActiveSheet.Cells(e.Row, 4).Text.Trim(), CType(spdMain.ActiveSheet.Cells(e.Row, 6).Text, Integer), 1)
                    If nRtn < 0 Then Exit Sub

                    Dim sHInRmLotNo As String
                    sHInRmLotNo = spdMain.ActiveSheet.Cells(e.Row, 13).Text
                    nRtn = ShowDataTrace(sHInRmLotNo)
                    If nRtn < 0 Then Exit Sub

                End If

                '処理終了
                spdMain.ActiveSheetIndex = spdMain.Sheets.Count - 1

                ' The newest tab, appended last, has been made active. FK01_FncToTopGamen then
                ' gets the form handle before the progress form is closed and cleared.
                FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)

                m_frmSyori.Close()
                m_frmSyori = Nothing

                ' Drill-downs stop here and never launch an entry program.
                Exit Sub
            End If


            ' The A10 drill-down fetches by the DATA_NO in column 0 through GetPrdData, in any
            ' mode.
            If e.Column = 9 AndAlso spdMain.ActiveSheet.Cells(e.Row, 2).Text = "A10" Then

                '処理中画面スタート
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)

                ' Converting column 0 text to Integer throws on empty or non-numeric text, which
                ' ends in the Catch.
                nRtn = GetPrdData(CType(spdMain.ActiveSheet.Cells(e.Row, 0).Text, Integer))
                If nRtn < 0 Then Exit Sub

                Dim sHInRmLotNo As String
                sHInRmLotNo = spdMain.ActiveSheet.Cells(e.Row, 13).Text
                nRtn = ShowDataTrace(sHInRmLotNo)
                ' Column 13 again supplies the label for the new tabs.
                If nRtn < 0 Then Exit Sub

                '処理終了
                spdMain.ActiveSheetIndex = spdMain.Sheets.Count - 1

                ' The newest tab, appended last, has been made active; then comes the same FK01
                ' call and progress-form cleanup as in the A11 path.
                FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)

                m_frmSyori.Close()
                m_frmSyori = Nothing

                Exit Sub
            End If

            Dim retDetailForm As DialogResult
            ' Outside FE mode, column 5 first opens the lot detail dialog with the lot number and
            ' the column 6 sequence. Any result but OK ends the handler without launching.
            If m_Joken.Tuiseki <> enmTuiseki.Trace_FE And e.Column = 5 Then
                Dim frmLotInfo As New LotInfoForm(spdMain.ActiveSheet.Cells(e.Row, 5).Text.Trim(), CInt(spdMain.ActiveSheet.Cells(e.Row, 6).Value))
                retDetailForm = frmLotInfo.ShowDialog(CType(Me, IWin32Window))
                Select Case retDetailForm
                    Case DialogResult.OK
                        ''何もしない
                    Case Else
                        Exit Sub
                End Select
            End If

            '伝票区分により起動するプログラムを変える
            Select Case If(m_Joken.Tuiseki = enmTuiseki.Trace_FE, "5", spdMain.ActiveSheet.Cells(e.Row, 1).Text)
                ' DEN_BNR_CD "1" is purchase, "5" is sales and "7" is stock movement; any other
                ' value, even empty, is treated as production. FE rows, whose column 1 is the sale
                ' date, are all sales.
                Case "1" '仕入
                    ' Each case requires edit or view permission for its own permission code;
                    ' without either, the handler returns with no message.
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Sir) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir)) Then
                        Exit Sub
                    End If

                    pgID = C_SIR_PGID
                    pgNm = "仕入入力"
                    exePath = m_exePath_Sir

                Case "5" '売上
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Uri) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri)) Then
                        Exit Sub
                    End If

                    pgID = C_URI_PGID
                    pgNm = "売上入力"
                    exePath = m_exePath_Uri

                Case "7" '入出庫
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Nsk) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Nsk)) Then
                        Exit Sub
                    End If

                    pgID = C_NSK_PGID
                    pgNm = "入出庫入力"
                    exePath = m_exePath_Nsk

                Case Else '生産
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_Prd) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Prd)) Then
                        Exit Sub
                    End If

                    ' Production is the fallback for every DEN_BNR_CD not matched above.
                    pgID = C_PRD_PGID
                    pgNm = "生産入力"
                    exePath = m_exePath_Prd
            End Select

            '入力なし行ダブルクリック時は何もしない
            sHan_Cd = spdMain.ActiveSheet.Cells(e.Row, 0).Text
            ' Column 0 holds DATA_NO; it becomes the last argument of the command line.
            If sHan_Cd = "" Or sHan_Cd = "0" Then Exit Sub

            ' The form is disabled with a wait cursor while launching; the Finally block restores
            ' both on every exit. The command line joins the globals, "0", the immediate-edit
            ' label and DATA_NO with single spaces, so a value that contains a space would split
            ' into extra arguments.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コマンドライン生成
            strCmdLine = gstrKaiCd & " " & _
                            gstrInpMan & " " & _
                            gstrTanmatu & " " & _
                            gstrTanmatuName & " " & _
                            "0" & " " & _
                            "即時修正" & " " & _
                            sHan_Cd

            '重複起動のチェック
            nRtn = FK01.FK01_FncCheckHyojiPG(pgID, pId, strErrMsg)
            ' Any text the check leaves in strErrMsg is shown by the Finally block.
            If nRtn < 0 Then '異常
                Exit Sub
            ElseIf nRtn = 15 Then '起動中
                MessageBox.Show(pgNm + "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Cleared before the launch-control check, which fills them with the program that
            ' blocks the launch.
            sRetPgID = ""
            sRetPgNm = ""

            '起動制御管理のチェック
            nRtn = FK01.FK01_FncEntry_PGID(pgID, sRetPgID, sRetPgNm, strErrMsg, False)
            ' A positive result builds a message naming the program running on another terminal. A
            ' negative one exits with whatever message the call left.
            If nRtn <> 0 Then
                If nRtn > 0 Then
                    strErrMsg = "他の端末で 『" + sRetPgNm + "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" + pgNm + "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '起動
            If Process.Start(exePath, strCmdLine) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started; the failure text
                ' goes in front of any earlier message.
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & _
                            strErrMsg

                Exit Sub
            End If

            ' プログラムの立ち上がりを確認
            Dim iCnt As Integer = 0
            ' Polls every 100 ms. A result of 0 ends the wait, 15 adds one to the count, and
            ' anything else exits. The count passes 50 on the 51st result of 15, so the wait gives
            ' up after about 5.1 seconds and ends with no message.
            Do

                ' Sleep blocks the UI thread, which is why the form stays disabled until the
                ' Finally block runs.
                System.Threading.Thread.Sleep(100)

                nRtn = ReadPgHandle(pgID, strErrMsg)
                If nRtn = 0 Then '起動確認
                    Exit Do
                ElseIf nRtn = 15 Then '起動中
                    iCnt += 1
                    If iCnt > 50 Then '5秒間起動できなかった場合
                        Exit Do
                    End If
                Else '異常
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this handler, so the message names the class and
            ' handler that failed.
            Dim oSt As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf +
                        oSt.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf +
                        oSt.GetFrame(0).GetMethod.Name
        Finally
            ' Runs on every exit, including the early returns that happen before the form was
            ' disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
