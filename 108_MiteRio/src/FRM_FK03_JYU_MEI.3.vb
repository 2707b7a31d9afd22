' Drives the interactive side of a search form that lists parent records in the spreadsheet spd1
' and shows detail lines in child sheets beneath expanded parent rows. Function keys, buttons and
' grid events all lead to SearchData, DispJoken2, DenpyoHyouji, Spd_ExpandAllRow and SelectData.
' spd1_EnterCell, spd1_ActiveSpreadViewChanged and the arrow-key logic in spd1_KeyDown keep
' m_shtActiveChild on the child sheet under spd1_Main's active row, and they call
' Spd_SetChildSheetsOperationMode whenever that sheet changes. Child column widths are shared
' through m_nBdColumnWidth. Closing normally hides the form and keeps the selected rows, while
' disposal releases m_ds and saves the window layout to the ini file.
Option Strict On
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Public Class FRM_FK03_JYU_MEI
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------
    ' 定数定義
    '------------------------------------------------------------

    '------------------------------------------------------------
    ' 変数定義
    '------------------------------------------------------------

#Region " フォームイベント処理関数 "

    ''' <summary>
    ''' フォームキーダウンイベント
    ''' </summary>
    Private Sub FRM_FK03_JYU_MEI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut acts only while its matching button is enabled. It moves focus to that
        ' button first, as a click would, and sets e.Handled so the key goes no further.
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True
                    btnSearch.Focus()
                    SearchData(False)
                End If
            Case Keys.F8
                If btnSyousai.Enabled Then
                    e.Handled = True
                    btnSyousai.Focus()
                    DispJoken2(Not m_IsDispJoken2)
                End If
            Case Keys.F10
                If btnDenpyo.Enabled Then
                    e.Handled = True
                    btnDenpyo.Focus()
                    DenpyoHyouji()
                End If
            ' For Alt+O and Alt+C the Alt modifier is checked explicitly, so a plain O or C typed
            ' into a text field falls through untouched.
            Case Keys.O
                If e.Alt And btnAllOpen.Enabled Then
                    e.Handled = True
                    btnAllOpen.Focus()
                    Spd_ExpandAllRow(True)
                End If
            Case Keys.C
                If e.Alt And btnAllClose.Enabled Then
                    e.Handled = True
                    btnAllClose.Focus()
                    Spd_ExpandAllRow(False)
                End If
            ' F5 also needs m_shtActiveChild to be set, because SelectData works on the active
            ' child sheet; with no child sheet known, the key is left unhandled.
            Case Keys.F5
                If btnSelect.Enabled Then
                    If Not m_shtActiveChild Is Nothing Then
                        e.Handled = True
                        btnSelect.Focus()
                        SelectData()
                    End If
                End If
            ' Escape goes through Me.Close, so FormClosing decides whether the form really closes
            ' or is only hidden.
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' フォームClosingイベント
    ''' </summary>
    Private Sub FRM_FK03_JYU_MEI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes driven by the owner, the MDI parent, Windows shutdown or Task Manager are never
        ' cancelled. Every other reason may be turned into a hide below.
        Select Case e.CloseReason
            Case CloseReason.FormOwnerClosing, _
                 CloseReason.MdiFormClosing, _
                 CloseReason.WindowsShutDown, _
                 CloseReason.TaskManagerClosing
            Case Else
                ' While LetFormClose is False the form is kept alive for reuse. The selected
                ' parent row and child row are stored first so the caller can read them after the
                ' hide, with -1 meaning no selection.
                If FK03JyuMei.m_SansyoInfo.LetFormClose = False Then
                    '親スプレッドの行位置
                    With Me.spd1_Main
                        ' ActiveRowIndex is below zero when the parent grid has no active row, for
                        ' example after a search that returned nothing.
                        If .ActiveRowIndex >= 0 Then
                            m_nHdSelectRow = .ActiveRowIndex
                        Else
                            m_nHdSelectRow = -1
                        End If
                    End With

                    ' A child row is recorded only when a child sheet is active, so m_nBdSelectRow
                    ' is -1 whenever no detail sheet has been entered.
                    If Not m_shtActiveChild Is Nothing Then
                        If m_shtActiveChild.ActiveRowIndex >= 0 Then
                            '子スプレッドの行位置
                            m_nBdSelectRow = m_shtActiveChild.ActiveRowIndex
                        Else
                            m_nBdSelectRow = -1
                        End If
                    Else
                        m_nBdSelectRow = -1
                    End If

                    ' Cancelling and then hiding keeps the instance, its data set and its grid
                    ' state for the next time it is shown.
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' フォームDisposedイベント
    ''' </summary>
    Private Sub FRM_FK03_JYU_MEI_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Any exception during cleanup or while saving settings is caught and ignored, so disposal
        ' always completes.
        Try
            'データセット解放
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' An empty section name means there is nowhere to store layout settings, so column
            ' widths and window geometry are not saved.
            If m_sIniSectionNm = "" Then
                Exit Try
            End If

            ' Column widths are saved before the window state, position and size are written to
            ' the same ini section.
            SaveColWidth()

            ' CStr on the FormWindowState enum writes its numeric value, for example 2 for
            ' Maximized. Left, Top, Width and Height are written as the current pixel values, even
            ' when the window is maximized.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
        End Try
    End Sub

    '------------------------------------------------------------
    ' 条件指定エリア処理関数群
    '------------------------------------------------------------
    ''' <summary>
    ''' 日付入力コントロール Editable_GotFocusイベント
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
        Handles txtJyuYmd_Fr.GotFocus, txtJyuYmd_To.GotFocus, _
                txtNoukiYmd_To.GotFocus, txtNoukiYmd_Fr.GotFocus

        ' Only the date controls listed in Handles reach here, but the type is still checked by
        ' name before the cast.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ctl As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            ' When a date is present, the two characters at offsets 4 and 5 of the text are
            ' selected so typing replaces just that part. An empty control keeps the default
            ' caret.
            If IsNothing(ctl.Value) = False Then
                ctl.SelectionStart = 4
                ctl.SelectionLength = 2
            End If

        End If
    End Sub

    ''' <summary>
    ''' コンボボックスKeyDownイベント (事業所]
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown
        ' While the drop-down list is open, keys are left to the list itself.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If
        Select Case e.KeyCode
            ' Delete and Backspace are always marked handled, even on a disabled or read-only
            ' combo, so they never edit the text directly.
            Case Keys.Delete, Keys.Back
                e.Handled = True
                Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                If cbo.Enabled = False OrElse cbo.ReadOnly = True Then
                    Exit Sub
                End If
                ' Only a real change resets the combo to index 0 and sets Modified. Pressing
                ' Delete on an already reset combo leaves it unmodified.
                If cbo.SelectedIndex <> 0 Then
                    cbo.SelectedIndex = 0
                    cbo.Modified = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 検索ボタンクリックイベント
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    ''' <summary>
    ''' 詳細ボタンクリックイベント
    ''' </summary>
    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) _
        Handles btnSyousai.Click

        DispJoken2(Not m_IsDispJoken2)
    End Sub

    ''' <summary>
    ''' 初期化ボタンクリックイベント
    ''' </summary>
    Private Sub btnJokenInit_Click(sender As Object, e As EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

    ''' <summary>
    ''' 取引先名Midasコントロール KeyDownイベント
    ''' </summary>
    ''' <param name="sender">イベント発生部品</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>Enterキー押下時に検索ボタンへフォーカスを移動する</remarks>
    Private Sub txtInpmanCd_KeyDown(sender As Object, _
                                    e As KeyEventArgs) Handles txtInpmanCd.KeyDown
        ' Enter is ignored while the drop-down is open so that it can pick the list item.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Shift+Enter moves focus backward through tab stops, including nested controls,
                ' and wraps at the first control. A plain Enter jumps straight to the search
                ' button so the next key press can start the search.
                If e.Shift = True Then
                    Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select
    End Sub

    '------------------------------------------------------------
    ' データ表示グリッド処理関数群
    '------------------------------------------------------------
    ''' <summary>
    ''' spd1 ActiveSpreadViewChangedイベント
    ''' </summary>
    Private Sub spd1_ActiveSpreadViewChanged(sender As Object, e As EventArgs) Handles spd1.ActiveSpreadViewChanged

        Dim nRowIdx As Integer
        Dim shtAhtiveSheet As SheetView = Nothing

        ' With no data bound there are no child sheets, so the active-sheet tracking is skipped.
        If Me.spd1.DataSource Is Nothing Then
            Exit Sub
        End If

        ' When the active sheet has no parent, the parent grid is active and the line sheet is the
        ' one under its active row. Otherwise the active line sheet's parent row is used.
        If spd1.GetRootWorkbook.GetActiveWorkbook.GetSheetView.Parent Is Nothing Then
            '親アクティブ
            shtAhtiveSheet = Me.spd1_Main.GetChildView(Me.spd1_Main.ActiveRowIndex, 0)
            nRowIdx = Me.spd1_Main.ActiveRowIndex
        Else
            shtAhtiveSheet = spd1.GetRootWorkbook.GetActiveWorkbook.GetSheetView
            nRowIdx = shtAhtiveSheet.ParentRowIndex
        End If

        'アクティブシートの更新
        If m_shtActiveChild Is Nothing OrElse shtAhtiveSheet Is Nothing OrElse Not shtAhtiveSheet.Equals(m_shtActiveChild) Then
            ' Only an actual change of child sheet resets spd1_Main's active row and the operation
            ' modes. Repeated events for the same sheet leave everything unchanged. When the
            ' parent row has no child view, shtAhtiveSheet is Nothing and m_shtActiveChild becomes
            ' Nothing.
            m_shtActiveChild = shtAhtiveSheet
            spd1_Main.ActiveRowIndex = nRowIdx
            'サンプル： 子スプレッドのオペレーションモード設定
            Spd_SetChildSheetsOperationMode(nRowIdx)
        End If
    End Sub

    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellClick
        ' A click is turned into an EnterCell call with the same view, row and column. Clicking a
        ' cell that is already active, which raises no EnterCell, still updates m_shtActiveChild.
        Me.spd1_EnterCell(spd1, New EnterCellEventArgs(e.View, e.Row, e.Column))
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellDoubleClick
        ' Double-click selection follows the same enabled state as the Select button.
        If btnSelect.Enabled = False Then
            Exit Sub
        End If
        '子シートのデータセルのダブルクリックなら選択処理を実行
        If Not e.View.Parent Is Nothing AndAlso Not e.RowHeader AndAlso Not e.ColumnHeader Then
            ' A sheet with a Parent is a child detail sheet. Header clicks and double-clicks on
            ' parent rows therefore never trigger selection.
            SelectData()
        End If
    End Sub

    ''' <summary>
    ''' spd1 ChildViewCreatedイベント
    ''' </summary>
    Private Sub spd1_ChildViewCreated(sender As Object, e As ChildViewCreatedEventArgs) Handles spd1.ChildViewCreated
        Dim vMess As String = ""

        Try
            vMess = ""

            With e.SheetView
                '外観スキン適用
                m_MySkinBd.Apply(e.SheetView)

                ' Users may resize data columns but not row heights or the row header column.
                ' Widths they set are shared across sheets by spd1_ColumnWidthChanged.
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False

                .Rows.Default.Height = 20.0F
                .Rows(-1).Resizable = False

                .ColumnHeader.Rows(-1).Height = 21.0F
                .ColumnHeader.Rows(-1).BackColor = C_CHILDSHEET_COLHEADER_BACKCOLOR

                ' Only the child sheet under the active parent row allows row selection. Every
                ' other child sheet starts read-only, and Spd_SetChildSheetsOperationMode switches
                ' these modes when the active row changes.
                If .ParentRowIndex = spd1_Main.ActiveRowIndex Then
                    .OperationMode = OperationMode.RowMode
                Else
                    .OperationMode = OperationMode.ReadOnly
                End If

                ' Automatic column generation, cell typing and sizing are turned off so the 19
                ' columns defined below are the only ones bound, each with its own fixed style.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                'データフィールドの設定
                .ColumnCount = 19

                ' Each column binds to the field named after the fldIdBd member with the same
                ' index. For example, column 0 binds to the member whose value is 0.
                For i As Integer = 0 To 18
                    .Columns(i).DataField = CType(i, fldIdBd).ToString

                    ' Column 15 is the one exception: it binds to KAISYA_CD whatever fldIdBd
                    ' member 15 is named.
                    If i = 15 Then  '事業所部門コード(データ格納用)をセット
                        .Columns(i).DataField = "KAISYA_CD"
                    End If

                    .Columns(i).Locked = True
                Next i

                'データのみ参照してカラムの表示・非表示を定義
                For ci As Integer = 15 To 18
                    ' Columns 15 to 18 stay bound so their values can be read from the sheet, but
                    ' they are never shown.
                    .Columns(ci).Visible = False 'コード非表示
                Next ci

                'ヘッダ行非表示
                .RowHeader.Visible = False

                'ヘッダー（列）
                With .Columns(CInt(fldIdBd.LINE_NO))
                    ' Header captions are set by fixed positions 0 to 12, so the order of the With
                    ' blocks must match the fldIdBd values used in them.
                    .StyleName = C_STYLENAME_INTEGER
                    .BackColor = C_CHILDSHEET_COLHEADER_BACKCOLOR
                    .Width = 40.0F
                End With
                .ColumnHeader.Cells(0, 0).Text = "行No"
                With .Columns(CInt(fldIdBd.DENKU_RM))
                    .StyleName = C_STYLENAME_TEXT
                    .Width = 50.0F
                End With
                .ColumnHeader.Cells(0, 1).Text = "伝区"
                With .Columns(CInt(fldIdBd.SYUKKA_RM))
                    .StyleName = C_STYLENAME_TEXT_MID
                    .Width = 40.0F
                End With
                .ColumnHeader.Cells(0, 2).Text = "出荷"
                With .Columns(CInt(fldIdBd.HIN_CD))
                    .StyleName = C_STYLENAME_TEXT
                    .Width = 100.0F
                End With
                .ColumnHeader.Cells(0, 3).Text = "商品コード"
                With .Columns(CInt(fldIdBd.HIN_NM1))
                    .StyleName = C_STYLENAME_TEXT
                    .Width = 200.0F
                End With
                .ColumnHeader.Cells(0, 4).Text = "品名"
                With .Columns(CInt(fldIdBd.SOUKO_RM))
                    .StyleName = C_STYLENAME_TEXT
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 5).Text = "倉庫略名"
                With .Columns(CInt(fldIdBd.TANKA_FL))
                    .StyleName = C_STYLENAME_TEXT_MID
                    .Width = 20.0F
                End With
                .ColumnHeader.Cells(0, 6).Text = "単"
                With .Columns(CInt(fldIdBd.IRI_SUR))
                    .StyleName = C_STYLENAME_KIN
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 7).Text = "入数"
                With .Columns(CInt(fldIdBd.CASE_SUR))
                    .StyleName = C_STYLENAME_KIN
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 8).Text = "ケース数"
                With .Columns(CInt(fldIdBd.SUR))
                    .StyleName = C_STYLENAME_SUR
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 9).Text = "数量"
                With .Columns(CInt(fldIdBd.JUR))
                    .StyleName = C_STYLENAME_JUR
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 10).Text = "重量"
                With .Columns(CInt(fldIdBd.TANKA))
                    .StyleName = C_STYLENAME_TANKA
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 11).Text = "単価"
                With .Columns(CInt(fldIdBd.KIN))
                    .StyleName = C_STYLENAME_KIN
                    .Width = 80.0F
                End With
                .ColumnHeader.Cells(0, 12).Text = "金額"

                ' Columns 13 and 14 hold the foreign-currency unit price and amount. When
                ' Lock_TukaCd is "JPY" they get the ordinary price and amount styles and are
                ' hidden; for any other currency they use the foreign-currency styles and stay
                ' visible.
                If m_InitialCond.Lock_TukaCd = "JPY" Then
                    With .Columns(13)
                        .StyleName = C_STYLENAME_TANKA
                        .Width = 80.0F
                    End With
                    .ColumnHeader.Cells(0, 13).Text = "外貨単価"
                    .Columns(13).Visible = False
                    With .Columns(14)
                        .StyleName = C_STYLENAME_KIN
                        .Width = 80.0F
                    End With
                    .ColumnHeader.Cells(0, 14).Text = "外貨金額"
                    .Columns(14).Visible = False
                Else
                    With .Columns(13)
                        .StyleName = C_STYLENAME_GAI_TANKA
                        .Width = 80.0F
                    End With
                    .ColumnHeader.Cells(0, 13).Text = "外貨単価"
                    With .Columns(14)
                        .StyleName = C_STYLENAME_GAI_KIN
                        .Width = 80.0F
                    End With
                    .ColumnHeader.Cells(0, 14).Text = "外貨金額"
                End If

                ' The stored shared widths replace the widths set above for columns 0 to 14. A
                ' column the user resized on one sheet therefore opens at that width on every
                ' newly created child sheet.
                For ci As Integer = 0 To 14
                    .Columns(ci).Width = m_nBdColumnWidth(ci)
                Next

            End With
            'アクティブシートか保持
            If e.SheetView.ParentRowIndex = spd1_Main.ActiveRowIndex Then
                ' A child view created for the active parent row becomes the tracked active child
                ' straight away, before any EnterCell event arrives.
                Me.m_shtActiveChild = e.SheetView
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this handler itself, so the message names this
            ' class and method under the exception text.
            Dim ms As New StackTrace
            Dim sf As StackFrame = ms.GetFrame(0)
            vMess = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' The message is shown from Finally, and only when the Catch block has filled vMess,
            ' so errors are reported without being rethrown.
            If vMess <> "" Then
                MessageBox.Show(vMess, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    '''  spd1 ChildWorkbookCreatedイベント
    ''' </summary>
    Private Sub spd1_ChildWorkbookCreated(sender As Object, e As FarPoint.Win.Spread.ChildWorkbookCreatedEventArgs) Handles spd1.ChildWorkbookCreated
        Dim vMess As String = ""

        Try
            vMess = ""

            '複数選択ＯＦＦ
            e.Workbook.SelectionBlockOptions = SelectionBlockOptions.None

            'フォーカスインジケータ
            SpdComm.SetFocusIndicator(e.Workbook)

            'キーマップ変更
            SpdComm.ChangeInputmap_Child(e.Workbook, OperationMode.ReadOnly)
            ' Input maps are changed for both ReadOnly and RowMode because a child sheet can be
            ' switched between these modes after it is created.
            SpdComm.ChangeInputmap_Child(e.Workbook, OperationMode.RowMode)

            ' The first four columns stay visible while the detail sheet is scrolled horizontally.
            e.Workbook.GetSheetView.FrozenColumnCount = 4

            e.Workbook.GetSheetView.ColumnHeader.Rows(-1).BackColor = C_CHILDSHEET_COLHEADER_BACKCOLOR

        Catch ex As Exception
            Dim ms As New StackTrace
            Dim sf As StackFrame = ms.GetFrame(0)
            vMess = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If vMess <> "" Then
                MessageBox.Show(vMess, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' spd1 ColumnWidthChangedイベント
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        ' The Static flag is kept between calls. It is set while widths are copied to the other
        ' child sheets, because each copy raises this event again and would otherwise recurse.
        Static booEventCallFlg As Boolean = False

        If booEventCallFlg Then Exit Sub

        Dim objView As SpreadView = e.View

        For Each wk As ColumnWidthChangeExtents In e.ColumnList

            For nCol As Integer = wk.FirstColumn To wk.LastColumn
                Dim sv As SheetView = objView.GetActiveWorkbook.GetSheetView
                With sv.Columns(nCol)
                    '最小幅(5)に満たない場合は強制的に設定
                    If .Visible AndAlso .Width < 5.0F Then
                        ' A visible column narrowed below 5 is pushed back to 5; for example, a
                        ' drag to width 2 ends at 5. Hidden columns are left alone.
                        .Width = 5.0F
                    End If
                End With

                ' Only child-sheet widths are shared. A width change on the parent sheet affects
                ' that sheet alone.
                If Not sv.Parent Is Nothing Then
                    'すべての明細シートに同じ幅を適用する
                    m_nBdColumnWidth(nCol) = sv.Columns(nCol).Width
                    ' The width is stored in m_nBdColumnWidth so that child views created later,
                    ' in spd1_ChildViewCreated, open at the same width. It is then applied to
                    ' every existing child sheet.
                    booEventCallFlg = True
                    For Each msv As SheetView In spd1_Main.GetChildSheets
                        msv.Columns(nCol).Width = m_nBdColumnWidth(nCol)
                    Next
                    booEventCallFlg = False
                End If

            Next nCol
        Next
    End Sub

    ''' <summary>
    ''' spd1 EnterCellイベント
    ''' </summary>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell

        Dim nRowIdx As Integer
        Dim shtAhtiveSheet As SheetView = Nothing

        ' With no parent rows there is no child sheet to track.
        If Me.spd1_Main.RowCount = 0 Then
            'レコード数が0の場合
            Exit Sub
        End If

        ' This resolves the sheet the same way as spd1_ActiveSpreadViewChanged. Entering a parent
        ' row targets that row's child view, and entering a child cell targets its own sheet and
        ' parent row.
        If e.View.Parent Is Nothing Then
            '親アクティブ
            shtAhtiveSheet = Me.spd1_Main.GetChildView(e.Row, 0)
            nRowIdx = e.Row
        Else
            shtAhtiveSheet = e.View.GetSheetView
            nRowIdx = shtAhtiveSheet.ParentRowIndex
        End If

        'アクティブシートの更新
        If m_shtActiveChild Is Nothing OrElse shtAhtiveSheet Is Nothing OrElse Not shtAhtiveSheet.Equals(m_shtActiveChild) Then
            ' spd1_Main's active row is kept in step with the tracked child. Later code such as
            ' FormClosing and the arrow-key handling relies on that pairing.
            m_shtActiveChild = shtAhtiveSheet
            Me.spd1_Main.ActiveRowIndex = nRowIdx
            'サンプル： 子スプレッドのオペレーションモード設定
            Spd_SetChildSheetsOperationMode(nRowIdx)
        End If

    End Sub

    ''' <summary>
    ''' spd1 Expand（行Expand/Collapse）イベント
    ''' </summary>
    Private Sub spd1_Expand(sender As Object, e As ExpandEventArgs) Handles spd1.Expand
        ' Only collapsing the active parent row needs handling. Expanding, or collapsing some
        ' other row, leaves the active view where it is.
        If e.Row <> Me.spd1_Main.ActiveRowIndex OrElse e.Expand = True Then
            'アクティブでないor展開する場合は終了
            Exit Sub
        End If

        ' Once the active row's children are collapsed, the active view is moved back to the
        ' parent sheet and its current cell is set again so focus and the cursor stay on the
        ' parent row.
        Dim objView As SpreadView = spd1.GetRootWorkbook()

        'ジャグリング防止で親シートを先に閉じる
        objView.SetActiveWorkbook(objView.GetSpreadView(spd1_Main, 0, 0))
        'アクティブセルにフォーカスを設定
        With Me.spd1_Main
            .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
        End With

    End Sub

    ''' <summary>
    ''' spd1 KeyDownイベント
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        Dim vMess As String = ""

        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Ctrl+Enter toggles the expansion of the active parent row. When it collapses
                    ' the row, it also moves the active view back to the parent sheet, as
                    ' spd1_Expand does.
                    If e.Control Then
                        With spd1_Main
                            If .IsRowExpanded(.ActiveRowIndex) Then
                                .ExpandRow(.ActiveRowIndex, False) '(3)(B)該当行を閉じる
                                'ジャグリング防止で最終的に親シートへのスプレッドビューに選択状態を持って行く
                                Dim objView As SpreadView = spd1.GetRootWorkbook()
                                objView.SetActiveWorkbook(objView.GetSpreadView(spd1_Main, 0, 0))
                                'アクティブセルにフォーカスを設定
                                With Me.spd1_Main
                                    .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                                End With
                            Else
                                '(3)(C)該当行を広げる
                                .ExpandRow(.ActiveRowIndex, True)
                            End If
                        End With
                    Else
                        ' A plain Enter selects only when a child sheet is tracked. It mirrors the
                        ' F5 shortcut on the form.
                        If btnSelect.Enabled Then
                            If Not m_shtActiveChild Is Nothing Then
                                e.Handled = True
                                btnSelect.Focus()
                                SelectData()
                            End If
                        End If
                    End If
                Case Keys.Up
                    ' Up and Down take over all row movement so the cursor walks through parent
                    ' rows and expanded child rows as one continuous list.
                    If spd1.GetRootWorkbook.GetActiveWorkbook.GetSheetView.Parent Is Nothing Then
                        ' On parent row 0 there is no row above, so Up does nothing.
                        If spd1_Main.ActiveRowIndex > 0 Then
                            '1行前にカーソルを移動
                            With spd1_Main
                                .SetActiveCell(.ActiveRowIndex - 1, 1)
                            End With

                            ' After moving up, the previous row's child becomes tracked. If that
                            ' row is expanded, the cursor goes to the last line of its child
                            ' sheet, column 0, because that line sits just above the current
                            ' parent row on screen.
                            m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)
                            If Not m_shtActiveChild Is Nothing Then
                                If spd1_Main.IsRowExpanded(spd1_Main.ActiveRowIndex) Then
                                    Dim objView As SpreadView = spd1.GetRootWorkbook()
                                    objView.SetActiveWorkbook(objView.GetSpreadView(m_shtActiveChild, 0, 0))
                                    With m_shtActiveChild
                                        .SetActiveCell(.Rows.Count - 1, 0)
                                    End With
                                End If
                            End If
                            'サンプル： 子スプレッドのオペレーションモード設定
                            Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)
                        End If

                    Else
                        ' Inside a child sheet, Up moves one line up. From the first line it
                        ' returns to the parent row that owns the sheet.
                        If m_shtActiveChild.ActiveRowIndex > 0 Then
                            With m_shtActiveChild
                                .SetActiveCell(.ActiveRowIndex - 1, 0)
                            End With
                        Else
                            Dim objView As SpreadView = spd1.GetRootWorkbook()
                            objView.SetActiveWorkbook(objView.GetSpreadView(spd1_Main, 0, 0))
                            With spd1_Main
                                .SetActiveCell(.ActiveRowIndex, 0)
                                ' The cell is set to column 0 and then to column 1, so the cursor
                                ' ends on column 1, the same column used elsewhere for parent-row
                                ' moves.
                                .SetActiveCell(.ActiveRowIndex, 1)
                            End With
                        End If
                    End If
                Case Keys.Down
                    If spd1.GetRootWorkbook.GetActiveWorkbook.GetSheetView.Parent Is Nothing Then
                        If Me.spd1_Main.IsRowExpanded(spd1_Main.ActiveRowIndex) Then
                            m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)
                            'サンプル： 子スプレッドのオペレーションモード設定
                            Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)

                            Dim objView As SpreadView = spd1.GetRootWorkbook
                            objView.SetActiveWorkbook(objView.GetSpreadView(m_shtActiveChild, 0, 0))
                            With m_shtActiveChild
                                .SetActiveCell(0, 1)
                                .SetActiveCell(0, 0)
                            End With

                        Else
                            ' From a collapsed parent row, Down moves to the next parent row and
                            ' tracks its child. On the last parent row nothing happens.
                            If spd1_Main.ActiveRowIndex < spd1_Main.Rows.Count - 1 Then
                                '1行後ろにカーソルを移動
                                Dim objView As SpreadView = spd1.GetRootWorkbook
                                objView.SetActiveWorkbook(objView.GetSpreadView(spd1_Main, 0, 0))
                                With spd1_Main
                                    .SetActiveCell(.ActiveRowIndex + 1, 1)
                                End With
                                m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)
                                'サンプル： 子スプレッドのオペレーションモード設定
                                Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)
                            End If
                        End If
                    Else
                        ' Inside a child sheet, Down moves one line down. From the last line it
                        ' moves to the next parent row, unless the sheet belongs to the last
                        ' parent row, in which case the cursor stays put.
                        If m_shtActiveChild.ActiveRowIndex < m_shtActiveChild.Rows.Count - 1 Then
                            With m_shtActiveChild
                                .SetActiveCell(.ActiveRowIndex + 1, 0)
                            End With
                        Else
                            If spd1_Main.ActiveRowIndex < spd1_Main.Rows.Count - 1 Then
                                '1行後ろにカーソルを移動
                                Dim objView As SpreadView = spd1.GetRootWorkbook
                                objView.SetActiveWorkbook(objView.GetSpreadView(spd1_Main, 0, 0))
                                With spd1_Main
                                    .SetActiveCell(.ActiveRowIndex + 1, 1)
                                End With
                                m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)
                                'サンプル： 子スプレッドのオペレーションモード設定
                                Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception
            Dim ms As New StackTrace
            Dim sf As StackFrame = ms.GetFrame(0)
            vMess = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If vMess <> "" Then
                MessageBox.Show(vMess, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    Private Sub btnAllOpen_Click(sender As Object, e As EventArgs) Handles btnAllOpen.Click
        Spd_ExpandAllRow(True)
    End Sub

    Private Sub btnAllClose_Click(sender As Object, e As EventArgs) Handles btnAllClose.Click
        Spd_ExpandAllRow(False)
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' フォームプロセスキー処理関数
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Dialog keys reach this method before the control's normal key handling. When the grid
        ' has focus, Tab, Up and Down are taken over here.
        If Me.ActiveControl.Name = spd1.Name Then
            '一覧表出力エリア
            Select Case keyData
                ' Only the bare keys match, because keyData includes modifiers. Shift+Tab and
                ' Shift+arrows are left to the base class.
                Case Keys.Tab
                    keyData = Keys.None
                    ' Tab leaves the grid for the next control instead of moving between cells.
                    ' Returning True marks the key as handled.
                    Com09.SetFocusToNextControl(Me, spd1, True, True, True)
                    Return True
                Case Keys.Up
                    keyData = Keys.None
                    ' The arrows are passed to spd1_KeyDown with a fresh KeyEventArgs, so the
                    ' parent and child row walking runs instead of the grid's default cell
                    ' movement.
                    spd1_KeyDown(spd1, New KeyEventArgs(Keys.Up))
                    Return True
                Case Keys.Down
                    keyData = Keys.None
                    spd1_KeyDown(spd1, New KeyEventArgs(Keys.Down))
                    Return True

            End Select
        End If
        ' Every other key, and any key while another control is active, goes to the standard
        ' dialog-key processing.
        Return MyBase.ProcessDialogKey(keyData)
    End Function
#End Region


End Class
