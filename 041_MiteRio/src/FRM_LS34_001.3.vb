' Partial form class behind a report whose message boxes carry the caption 未払金元帳. The search
' button validates the range inputs on screen with FncErrCheck and re-applies the Spread layout to
' template sheet 0 with SetSpdDefine. GetDaityoData then copies the conditions into m_Joken and
' loads detail rows into m_ds and balance rows into m_dsZan. ShowData_T or ShowData_S turns those
' rows into sheets. ShowData_T clones sheet 0 once per supplier and fills it with detail rows,
' per-slip totals and a supplier total, using m_sirKei and m_denKei as running accumulators. A
' progress form held in m_frmSyori is created by the search handler, advanced and polled for
' cancel by the loaders, and closed on every exit path.
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Drawing.Printing
Partial Public Class FRM_LS34_001
    Inherits FRM_COM01_001

    ' Spread書式

    ' データセット

    ' 計算用構造体

    '------------------------------------------------------------------------------------
    '   機能:  初期スプレッドのデザインの設定
    '   返値:  0    : 正常終了
    '        : -255 : 異常終了
    '------------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        ' The result stays -255 unless the whole Try body completes; any GoTo Exit_Function below
        ' skips the assignment of 0.
        SetSpdDefine = -255

        With Me

            Try

                ' The tab strip placement is set from a numeric cast to the Spread enum rather
                ' than from a named member.
                spdMain.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)

                SpdComm.SetFocusIndicator(spdMain)
                SpdComm.ChangeInputmap(spdMain)

                ' 参照範囲をシート全体に該当するようにする
                spdMain.Sheets(0).ReferenceStyle = Model.ReferenceStyle.R1C1

                ' 操作モードの設定
                spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal


                ' 行番号列を消す
                spdMain.Sheets(0).RowHeader.Visible = False
                ' セルへのメモ書きの許可停止
                spdMain.Sheets(0).AllowNoteEdit = False


                'スタイルの設定--------------------------------------------------------------
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                    ' A non-zero return from a style helper aborts setup with -255; the Finally
                    ' block still runs on the way out and shows any text left in strMsg.
                    GoTo Exit_Function
                End If
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                    GoTo Exit_Function
                End If
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                    GoTo Exit_Function
                End If
                ' All three numeric styles share the range ±99999999999999; only the decimal
                ' places differ: 0 for currency, and the FK01 display digits for unit price and
                ' quantity.
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, CellType.LeadingZero)) <> 0 Then
                    GoTo Exit_Function
                End If
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -99999999999999, 99999999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, CellType.LeadingZero)) <> 0 Then
                    GoTo Exit_Function
                End If
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -99999999999999, 99999999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CType(2, CellType.LeadingZero)) <> 0 Then
                    GoTo Exit_Function
                End If

                ' 規格が表示の場合
                .spdMain.Sheets(0).ColumnHeader.Cells(0, 3).Text = FK01.gstrKIKAKU_TITLE
                ' Header cells 4 and 6 are blanked and cell 3 takes the configured title; sheets
                ' cloned later in ShowData_T inherit these headers from sheet 0.
                .spdMain.Sheets(0).ColumnHeader.Cells(0, 4).Text = ""
                .spdMain.Sheets(0).ColumnHeader.Cells(0, 6).Text = ""

                ' 単位非表示
                .spdMain.Sheets(0).Columns(14).Visible = False

                ' Column 9 is hidden when the FK01 setting is 0; it is not made visible again here
                ' when the setting changes, so it stays as the template last left it.
                If FK01.gunyUSE_SHA_KESI = 0 Then
                    .spdMain.Sheets(0).Columns(9).Visible = False
                End If

                ' This sets column 11 on the template only; ShowData_T hides column 11 again on
                ' every sheet it creates.
                If .chkSirsk_Out.Checked = True Then
                    ' 仕入先別の場合
                    ' 移送品区分名 項目を非表示
                    .spdMain.Sheets(0).Columns(11).Visible = False
                Else
                    ' 伝票形式の場合
                    ' 移送品区分名 項目を表示
                    .spdMain.Sheets(0).Columns(11).Visible = True

                End If

                ' Reached only when every style registration and layout step succeeded.
                SetSpdDefine = 0

            Catch ex As Exception

                Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & _
                stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                stFrame.GetMethod.Name

            Finally

                ' The message is non-empty only after an exception or a failing style helper, so a
                ' normal run shows nothing.
                If strMsg <> "" Then

                    MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
            End Try
        End With

Exit_Function:

        Exit Function

    End Function

    '------------------------------------------------------------------------------------
    '   機能:　詳細ボタンクリック処理
    '------------------------------------------------------------------------------------
    Private Sub btnSyosai_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles btnSyosai.Click

        Dim strMsg As String = ""
        ' Held outside the Try so the Finally block can dispose the dialog on every path,
        ' including the early Exit Sub.
        Dim frmKensaku As FRM_LS34_002 = Nothing

        Try

            '検索画面表示
            frmKensaku = New FRM_LS34_002

            ' Any result other than OK, such as closing the dialog, leaves the current sheets
            ' untouched.
            If frmKensaku.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            ' The full search is rerun with Nothing for sender and e; btnSearch_Click does not
            ' read either argument, so the call behaves like a button press.
            btnSearch_Click(Nothing, Nothing)

            Exit Sub

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            stFrame.GetMethod.Name

            ' Restores the form in case the search left it disabled or busy before the exception
            ' escaped.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Disposing here releases the modal dialog, which ShowDialog does not do on close.
            If frmKensaku IsNot Nothing Then
                frmKensaku.Dispose()
                frmKensaku = Nothing
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------------------
    '   機能:   Spreadに明細の表示
    '------------------------------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim strMsg As String = ""
        Dim intCnt As Integer

        Try
            ' The form stays disabled with a wait cursor until the Finally block re-enables it,
            ' whichever exit is taken.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '=== エラーチェック ===
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message and moved focus, so the handler
                ' only stops.
                Exit Sub
            End If

            '-----------------------------------------------------
            ' スプレッドのデザインを設定
            '-----------------------------------------------------
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '表示時に画面のちらつきを解消
            spdMain.Visible = False

            ' Clearing the rows of sheet 0 keeps it as an empty template for ShowData_T to clone.
            spdMain.Sheets(0).RowCount = 0

            ' シートを１つ残して削除
            For intCnt = 1 To spdMain.Sheets.Count - 1
                ' Index 1 is removed on every pass because the remaining sheets shift down after
                ' each removal; the loop runs Count-1 times and leaves only sheet 0.
                spdMain.Sheets.RemoveAt(1)
            Next

            '-----------------------------------------------------
            ' バーを表示
            '-----------------------------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
            ' The progress form is created before loading so GetDaityoData and ShowData_T can
            ' advance it and poll its cancel flag; on an early exit the Finally block closes it.
            m_frmSyori.SetBarValue(1, 0, 0)
            '-----------------------------------------------------
            ' 大条件（WHERE条件）でDBから読み込む
            '-----------------------------------------------------
            If GetDaityoData() < 0 Then
                ' A failed load has already reported its message, so the handler stops without
                ' drawing; the unchecked box selects ShowData_S and the checked box selects
                ' ShowData_T.
                Exit Sub
            End If

            '-----------------------------------------------------
            ' Spreadに表示
            '-----------------------------------------------------
            If chkSirsk_Out.Checked = False Then
                '表示を未払金元帳用メソッドに変更
                If ShowData_S() < 0 Then
                    Exit Sub
                End If
            Else
                '表示を未払金元帳用メソッドに変更
                If ShowData_T() < 0 Then
                    Exit Sub
                End If
            End If

            ' ShowData_T activates sheet 1 only when it added sheets, so an index above 0 with
            ' rows means at least one result sheet was produced.
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                ' 先頭行にフォーカスセット
                With spdMain
                    ' The active cell is set twice, first to (0,1) then to (0,0), each followed by
                    ' ShowActiveCell with different numeric positions, to scroll the grid before
                    ' settling on the first cell.
                    .ActiveSheet.SetActiveCell(0, 1)
                    .ShowActiveCell(CType(0, FarPoint.Win.Spread.VerticalPosition), CType(0, FarPoint.Win.Spread.HorizontalPosition))
                    .ActiveSheet.SetActiveCell(0, 0)
                    .ShowActiveCell(CType(3, FarPoint.Win.Spread.VerticalPosition), CType(3, FarPoint.Win.Spread.HorizontalPosition))
                End With
            Else
                ' Only the template is left, so it is shown and made active.
                spdMain.Sheets(0).Visible = True
                ' This also covers a run where sheets were added but the active one has no rows.
                spdMain.ActiveSheetIndex = 0
            End If

            FK01.FK01_FncToTopGamen(Me.Handle, strMsg)

            ' Closing here and setting the field to Nothing stops the Finally block from closing
            ' the progress form a second time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '副画面の初期化
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            stFrame.GetMethod.Name

        Finally
            Try
                ' A non-Nothing progress form means an early exit or an exception happened; errors
                ' while closing it are swallowed so that the form is still restored below.
                If m_frmSyori IsNot Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Undoes the hide done before loading, even when loading or drawing failed.
            spdMain.Visible = True
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------------------
    '   機能:   エラーチェック(画面上）
    '   引数:   なし
    '   返値:   0    :正常
    '        :   -255 :異常
    '------------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""

        ' Returns 0 only from the Else branch, when every check passes; every failed check falls
        ' through to show its message and leaves -255.
        FncErrCheck = -255

        Try
            ' Checks run in order and only the first failure is reported; both period fields are
            ' required, while the supplier and payee ranges may be left blank.
            If Trim(txtKikanFr.Text) = "" Then

                Me.ActiveControl = txtKikanFr
                strMsg = "期間を指定してください"

            ElseIf Trim(txtKikanTo.Text) = "" Then

                Me.ActiveControl = txtKikanTo
                strMsg = "期間を指定してください"

            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                ' The comparison is between the raw texts, not numbers, so a From value such as
                ' "0300" against a To value of "0200" is rejected; focus moves to the field that
                ' should be corrected.
                Me.ActiveControl = txtKikanTo
                strMsg = "期間の範囲指定が不正です"

            ElseIf Trim(txtSirskCdFr.Text) <> "" And Trim(txtSirskCdTo.Text) <> "" AndAlso txtSirskCdFr.Text > txtSirskCdTo.Text Then
                Me.ActiveControl = txtSirskCdFr
                strMsg = "仕入先の範囲指定が不正です"
            ElseIf Trim(txtSihskCdFr.Text) <> "" And Trim(txtSihskCdTo.Text) <> "" AndAlso txtSihskCdFr.Text > txtSihskCdTo.Text Then
                Me.ActiveControl = txtSihskCdFr
                strMsg = "支払先の範囲指定が不正です"
            Else
                ' Return leaves the function at once; the Finally block still runs, but strMsg is
                ' empty so nothing is shown.
                Return 0
            End If

            ' The form is re-enabled before the message box because btnSearch_Click disabled it
            ' before calling this check.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so the Finally block does not show the same validation message a second
            ' time.
            strMsg = ""


        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            stFrame.GetMethod.Name


        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '------------------------------------------------------------------------------------
    '   機能:   大条件（WHERE条件）でDBから読み込む
    '   引数:   なし
    '   返値:   0    : 正常終了
    '     	 :  -255 : 異常終了
    '------------------------------------------------------------------------------------
    Private Function GetDaityoData() As Integer

        Dim strMsg As String = ""

        GetDaityoData = -255

        Try

            With m_Joken
                ' m_Joken holds the search conditions that the later display methods read in place
                ' of the screen controls.
                .KikanFr = Trim(txtKikanFr.Text)
                .KikanTo = Trim(txtKikanTo.Text)
                .SihskCdFr = Trim(txtSihskCdFr.Text)
                .SihskCdTo = Trim(txtSihskCdTo.Text)

                ' The supplier code range is copied only in the supplier-grouped mode; otherwise
                ' these two fields keep whatever they held before.
                If chkSirsk_Out.Checked Then
                    .SirskCdFr = Trim(txtSirskCdFr.Text)
                    .SirskCdTo = Trim(txtSirskCdTo.Text)
                End If

                .chkSirsk_Out = chkSirsk_Out.Checked
                ' The selected item must carry a Tag; an empty selection makes SelectedItem
                ' Nothing and raises an exception, which the Catch reports.
                .SirJigyouCd = CStr(cboSirJigyou.SelectedItem.Tag)
                .ZeiSyutuHou = cboZeiSyutuHou.SelectedIndex
            End With

            '-----------------------------------------------------
            ' バーの表示
            '-----------------------------------------------------
            m_frmSyori.SetBarValue(2, 0, 0)

            '-----------------------------------------------------
            '移動データの取得
            '-----------------------------------------------------
            If m_ds IsNot Nothing Then
                ' The previous search's data set is released before a new one is filled, so m_ds
                ' only ever holds the latest result.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Either branch leaves one table in m_ds, on which a primary key of DATA_TYPE, DATA_NO
            ' and LINE_NO is then set; duplicate key rows raise an exception that the Catch
            ' reports.
            If m_Joken.chkSirsk_Out Then
                '仕入先データ取出し
                m_ds = New DataSet
                If GetData_T(m_ds, strMsg) < 0 Then
                    GoTo Exit_Function
                End If
            Else
                '支払先データ取出し
                m_ds = New DataSet
                If GetData_S(m_ds, strMsg) < 0 Then
                    GoTo Exit_Function
                End If
            End If

            '------------------------------------------------------------------
            ' 主キーの設定
            '------------------------------------------------------------------
            m_ds.Tables(0).PrimaryKey = New DataColumn() {m_ds.Tables(0).Columns("DATA_TYPE"), m_ds.Tables(0).Columns("DATA_NO"), m_ds.Tables(0).Columns("LINE_NO")}

            'バーを操作
            m_frmSyori.CountUp(0)
            ' The bar was sized to 2 steps above; this is the first of them, and DoEvents lets the
            ' progress form repaint and register a cancel click.
            Application.DoEvents()

            '中止チェック
            If m_frmSyori.CancelClicked Then
                ' A cancel returns -255 with this message, which the Finally block shows.
                strMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '-----------------------------------------------------
            ' 支払先、仕入先の残高データを取得
            '-----------------------------------------------------
            If m_dsZan IsNot Nothing Then
                m_dsZan.Dispose()
                m_dsZan = Nothing
            End If

            If m_Joken.chkSirsk_Out Then

                m_dsZan = New DataSet
                If GetSirsk(m_dsZan, strMsg) < 0 Then
                    GoTo Exit_Function
                End If
                ' In supplier mode an empty balance table stops the run, because ShowData_T builds
                ' one sheet per row of this table.
                If m_dsZan.Tables(0).Rows.Count = 0 Then
                    strMsg = "選択した支払先は仕入先ﾏｽﾀで支払先として登録されていない為," & vbCrLf & "仕入先別に出力できません。"

                    GoTo Exit_Function
                End If

            Else

                m_dsZan = New DataSet
                If GetZandaka_S(m_dsZan, strMsg) < 0 Then
                    GoTo Exit_Function
                End If

                ' In payee mode an empty balance result also ends the search with -255 and the
                ' message below.
                If m_dsZan.Tables(0).Rows.Count = 0 Then
                    strMsg = "選択した支払先の残高ﾃﾞｰﾀがありません。"

                    GoTo Exit_Function
                End If

            End If

            'バーを操作
            m_frmSyori.CountUp(0)
            Application.DoEvents()

            '中止チェック
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            ' LAST_LINE is added only for the Meisai layout; other layouts never get the column.
            If m_Joken.DenKei = DenpyoKei.Meisai Then

                Dim dt As DataTable = m_ds.Tables(0)

                ' LAST_LINE marks the last row of each run of consecutive rows sharing SIRSK_CD,
                ' DATA_TYPE and DATA_NO, so the rows must already be ordered with each slip's
                ' lines adjacent.
                dt.Columns.Add(New DataColumn("LAST_LINE", Type.GetType("System.String")))

                If dt.Rows.Count <> 0 Then
                    ' Each row is compared with the one after it; for rows A/1/5, A/1/5, A/1/6 the
                    ' first gets "" and the second gets "1", and the final row is set after the
                    ' loop.
                    For iRow As Integer = 1 To dt.Rows.Count - 1
                        If CStr(dt.Rows(iRow - 1).Item("SIRSK_CD")) = CStr(dt.Rows(iRow).Item("SIRSK_CD")) And _
                                    CInt(dt.Rows(iRow - 1).Item("DATA_TYPE")) = CInt(dt.Rows(iRow).Item("DATA_TYPE")) And _
                                    CInt(dt.Rows(iRow - 1).Item("DATA_NO")) = CInt(dt.Rows(iRow).Item("DATA_NO")) Then
                            ' The next row continues the same slip, so this row is not its last
                            ' line.
                            dt.Rows(iRow - 1).Item("LAST_LINE") = ""
                        Else
                            dt.Rows(iRow - 1).Item("LAST_LINE") = "1"
                        End If
                    Next
                    ' The final row always ends its group; the Count check above keeps this from
                    ' indexing -1 on an empty table.
                    dt.Rows(dt.Rows.Count - 1).Item("LAST_LINE") = "1"
                End If

            End If

            '-----------------------------------------------------
            ' 正常終了
            '-----------------------------------------------------
            GetDaityoData = 0

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            stFrame.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Reached only through GoTo, with the result still -255; the Finally block has already shown the
' message.
Exit_Function:

        Exit Function


    End Function

    '------------------------------------------------------------------------------------
    '   機能:   Spreadに仕入先別表示
    '   引数:   なし
    '   返値:   0    : 正常終了
    '	     :  -255 : 異常終了
    '------------------------------------------------------------------------------------
    Private Function ShowData_T() As Integer

        Dim strMsg As String = ""
        ' CurrSheet is assigned but not read later in this method.
        Dim CurrSheet As SheetView
        Dim ObjSheet As SheetView
        Dim dtData As DataTable
        Dim dtSirsk As DataTable

        Dim drSirsk As DataRow

        ' Any GoTo Exit_Function below, including a cancel, leaves -255 and skips hiding the
        ' template sheet.
        ShowData_T = -255

        Try

            '旧設計　AND　処理内容（未払金）が仕入の場合のみ以下の処理を実行する旨

            '-----------------------------------------------------
            ' 仕入先別に表示
            ' 仕入先先でグルーピング
            '-----------------------------------------------------
            ' テーブル取得
            dtData = m_ds.Tables(0)
            ' 仕入先のテーブル取得
            dtSirsk = m_dsZan.Tables(0)
            ' シート取得
            CurrSheet = spdMain.ActiveSheet

            'キー値のインスタンス化
            m_sirKei.SirskCd = "12345678901234567890"

            'バーの表示
            m_frmSyori.SetBarValue(dtSirsk.Rows.Count, 0, 0)


            ' ２．各行のデータをスプレッドに挿入する。
            '   （仕入先、日付、支払い方法単位でループ）
            For intSirRow As Integer = 0 To dtSirsk.Rows.Count - 1

                '仕入先部品行取り出し片付
                drSirsk = Nothing
                For intDatRow As Integer = 0 To dtData.Rows.Count - 1
                    ' A linear scan for the first detail row of this supplier, comparing trimmed
                    ' codes; if none matches, drSirsk stays Nothing.
                    If Trim(dtSirsk.Rows(intSirRow)("SIRSK_CD")) = Trim(dtData.Rows(intDatRow)("SIRSK_CD")) Then
                        'Sub① 行単位で取得した仕入先部品コードが、明細ﾃｰﾌﾞﾙの仕入先ｺｰﾄﾞと等しい場合、１行目仕入先名と残高を印字	        
                        drSirsk = dtData.Rows(intDatRow)
                        Exit For
                    End If
                Next

                ' A supplier with no detail rows is skipped only when Jogai_Hassei0 is set;
                ' otherwise it still gets a sheet holding just its totals.
                If Not (m_Joken.Jogai_Hassei0 = True And drSirsk Is Nothing) Then

                    ' 仕入現在高 ｏｒ 支払現在高 の取り込み
                    Call m_sirKei.Initialize(False, dtSirsk.Rows(intSirRow), 0)

                    ' １．原簿のテーブルの「仕入名」で「ソート」を行う。 

                    ' 原簿の行を検索して行を特定する
                    ObjSheet = Nothing

                    '汎用ｼｽﾞSheetView全ての情報を持ってきている
                    ObjSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                    ' The template is cloned by round-tripping sheet 0 through Spread's XML
                    ' serializer, so each supplier sheet starts with the styles, headers and
                    ' column settings that SetSpdDefine applied.
                    If ObjSheet Is Nothing Then
                        strMsg = "シートのコピーに失敗しました"
                        GoTo Exit_Function
                    End If

                    'シートにデータを追加
                    ObjSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_sirKei.KeiNm, False, 0)
                    ObjSheet.Visible = True
                    spdMain.Sheets.Add(ObjSheet)
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)		'スプレッドのシートを追加するたびに新しく作成されるシートにアクティﾌﾞを合わせる

                    'グリッドをクリア
                    spdMain.ActiveSheet.RowCount = 0
                    ' Column 12 is relabelled on each new sheet according to Bikou_Up: 0 gives one
                    ' header text and any other value gives the other.
                    If m_Joken.Bikou_Up = 0 Then
                        spdMain.ActiveSheet.ColumnHeader.Cells(0, 12).Text = "直送先名1"
                    Else
                        spdMain.ActiveSheet.ColumnHeader.Cells(0, 12).Text = "仕入先コード + 仕入先略名"
                    End If
                    '移送品区分表示をクリア
                    spdMain.ActiveSheet.Columns(11).Visible = False

                    ' Without detail rows the slip accumulator starts empty with a zero balance;
                    ' with them it starts from the first row and the opening balance MihaStartZan.
                    If drSirsk Is Nothing Then
                        'データがない場合
                        '過去一度も取引がない仕入先ｺｰﾄﾞの場合
                        Call m_denKei.Initialize(True, Nothing, 0D)
                    Else
                        Call m_denKei.Initialize(True, drSirsk, m_sirKei.MihaStartZan)

                        '２．「ソート」後、同一仕入コードとなっている各行の内容を取得する。
                        '　　（処理が旧仕入先元帳と同様であるため、４重となるループの作成となっているが、
                        '      ２～３番目までのループで仕入コードグループの先頭行を取得するものとする）

                        Dim intSelect As Integer
                        ' intDataType and intDataNo hold the slip key of the previous row;
                        ' starting both at 0 makes the first row count as a new slip unless its
                        ' key is also 0/0.
                        Dim intDataType As Integer : intDataType = 0
                        Dim intDataNo As Integer : intDataNo = 0
                        ' The walk starts at the first matching row and continues while the
                        ' trimmed SIRSK_CD equals m_sirKei.SirskCd, so this supplier's rows must
                        ' be contiguous in dtData.
                        intSelect = dtData.Rows.IndexOf(drSirsk)			'抽出したデータの index(すなわち 行番号)をintSelectに格納
                        Dim i As Integer = intSelect

                        'JOIN条件に一致するintSelect行目以降を取り出す
                        '該当仕入先ｺｰﾄﾞでなくなるまでﾙｰﾌﾟ
                        Do While dtData.Rows.Count > i AndAlso m_sirKei.SirskCd = Trim(dtData.Rows(i)("SIRSK_CD"))

                            ' Same DATA_TYPE and DATA_NO as the previous row means another line of
                            ' the current slip, so only a detail row is added, and none in the
                            ' Denpyo layout.
                            If intDataType = CInt(dtData.Rows(i)("DATA_TYPE")) And intDataNo = CInt(dtData.Rows(i)("DATA_NO")) Then
                                '出力形式が伝票以外の場合
                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    If AddRowMeisai(dtData.Rows(i), strMsg) < 0 Then
                                        GoTo Exit_Function
                                    End If
                                End If
                            Else
                                ' On a new slip key the finished slip is closed, except at the
                                ' first row where no slip is open yet; for slips 10,10,11 the
                                ' close happens once, at the row of slip 11.
                                If i <> intSelect Then
                                    '出力形式が明細以外の場合
                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                        If AddRowKei(False, strMsg) < 0 Then
                                            GoTo Exit_Function
                                        End If
                                    End If
                                    '前回のデータと仕入先コード、日付、支払い方法が異なる場合合計額加算処理
                                    Call CalcAddSirKei()
                                    ' The next slip's accumulator starts from the row that opened
                                    ' it and the supplier's current balance MihaCurrentZan.
                                    Call m_denKei.Initialize(True, dtData.Rows(i), m_sirKei.MihaCurrentZan)
                                End If

                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    '出力形式が伝票以外の場合
                                    If AddRowMeisai(dtData.Rows(i), strMsg) < 0 Then
                                        GoTo Exit_Function
                                    End If
                                End If
                            End If

                            ' Every row, whether it opens a slip or continues one, is added to the
                            ' slip totals before the previous-key trackers move on.
                            CalcAddDenKei(dtData.Rows(i))
                            intDataType = dtData.Rows(i)("DATA_TYPE")
                            intDataNo = dtData.Rows(i)("DATA_NO")
                            i += 1
                        Loop

                        '出力形式が明細以外の場合
                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                            ' The last slip is never closed inside the loop, so its total row is
                            ' written here unless the layout is Meisai.
                            If AddRowKei(False, strMsg) < 0 Then
                                GoTo Exit_Function
                            End If
                        End If
                    End If

                    ' This final CalcAddSirKei folds the last open slip into the supplier totals,
                    ' or an empty one when there was no data; AddRowKei(True) then writes the
                    ' supplier total row.
                    Call CalcAddSirKei()
                    If AddRowKei(True, strMsg) < 0 Then
                        GoTo Exit_Function
                    End If

                End If

                'バーの表示
                m_frmSyori.CountUp(1)
                ' The bar was sized to the supplier count, and each supplier advances it by one
                ' whether it produced a sheet or was skipped.
                Application.DoEvents()

                '中止チェック
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            Next

            'シート内の全シートに対しループを行う
            For intCnt As Integer = 0 To spdMain.Sheets.Count - 1
                ' Every sheet, including the hidden template, keeps its last two rows frozen at
                ' the bottom so the total rows stay visible while scrolling.
                spdMain.Sheets(intCnt).FrozenTrailingRowCount = 2   ' 合計行をフロート設定
            Next

            ' 原簿シートの非表示
            If spdMain.Sheets.Count > 1 Then
                ' The template is hidden and sheet 1 activated only when at least one supplier
                ' sheet was added; otherwise btnSearch_Click shows sheet 0 instead.
                spdMain.Sheets(0).Visible = False
                spdMain.ActiveSheetIndex = 1
            End If

            ' 正常終了
            ShowData_T = 0

        Catch ex As Exception

            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
            stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
            stFrame.GetMethod.Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未払金元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

' Reached only through GoTo, with the result still -255 and any message already shown by the
' Finally block.
Exit_Function:

    End Function
End Class
