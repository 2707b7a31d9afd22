' Drives the order detail search screen (発注明細検索): its keyboard shortcuts, its close and dispose
' behavior, and navigation in a two-level Spread grid of parent rows and child sheets. Function
' keys and Alt combinations focus a button and then call the same routine that button's Click
' handler calls. Closing is turned into hiding unless FK03HtuMei.m_SansyoInfo.LetFormClose is
' True, and the active rows are remembered when that happens. Disposal writes column widths and
' window placement to the program ini file. The grid handlers keep m_shtActiveChild and
' spd1_Main.ActiveRowIndex pointing at the same parent row, and they call
' Spd_SetChildSheetsOperationMode whenever that row changes.
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Partial Public Class FRM_FK03_HTU_MEI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them; Alt+O and Alt+C in the
    ''' form KeyDown reach the same Spd_ExpandAllRow calls as these buttons.
    ''' </summary>
    Friend WithEvents btnAllOpen As System.Windows.Forms.Button
    Friend WithEvents btnAllClose As System.Windows.Forms.Button

    '画面タイトル
    Private Const C_GAMEN_NAME As String = "発注明細検索"

    'セル書式（明細用）

    'シートスキン
    Private m_MySkinBd As SheetSkin         'シートスキン

    ''' <summary>
    ''' Child sheet of the parent row that is currently active, or Nothing. ChildViewCreated,
    ''' ActiveSpreadViewChanged, EnterCell and the Up/Down navigation set it. F5 and plain Enter
    ''' call SelectData only when it is not Nothing.
    ''' </summary>
    Private m_shtActiveChild As SheetView   'スプレッドアクティブシート

    'スプレッドの項目幅保持

    'FK03HtuMei.vb　構造体の定義
    Private m_InitialCond As FK03HtuMei.gtypFK03HtuMeiInitialCond

    'DBテーブル格納
    Private m_ds As DataSet

    ''' <summary>
    ''' Each shortcut acts only while its button is enabled. It focuses the button first, then calls
    ''' the routine behind that button, and sets e.Handled so the key goes no further. O and C act
    ''' only with Alt held; plain O or C falls through untouched.
    ''' </summary>
    Private Sub FRM_FK03_HTU_MEI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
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
            Case Keys.F5
                ' Unlike the other keys, F5 also needs an active child sheet, which is the same
                ' guard spd1_KeyDown uses for Enter.
                If btnSelect.Enabled AndAlso m_shtActiveChild IsNot Nothing Then
                    e.Handled = True
                    btnSelect.Focus()
                    SelectData()
                End If
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Closes caused by Windows shutdown, the Task Manager, an MDI parent or an owner form go ahead
    ''' normally. Any other close, such as the title-bar X, Esc, the Cancel button or Me.Close, is
    ''' cancelled and the form is hidden unless LetFormClose is True. The instance and its loaded
    ''' data therefore stay alive to be shown again.
    ''' </summary>
    Private Sub FRM_FK03_HTU_MEI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown,
                 CloseReason.MdiFormClosing,
                 CloseReason.TaskManagerClosing,
                 CloseReason.FormOwnerClosing
                'Nop
            Case Else
                If FK03HtuMei.m_SansyoInfo.LetFormClose = False Then
                    With spd1_Main
                        ' The parent row index is saved in m_nHdSelectRow and the child row index
                        ' in m_nBdSelectRow, where -1 means no row was active.
                        If .ActiveRowIndex >= 0 Then
                            m_nHdSelectRow = .ActiveRowIndex                        '前回のアクティブ行を保持　B_278
                        Else
                            m_nHdSelectRow = -1
                        End If
                    End With
                    If m_shtActiveChild IsNot Nothing AndAlso m_shtActiveChild.ActiveRowIndex >= 0 Then
                        m_nBdSelectRow = m_shtActiveChild.ActiveRowIndex        '前回のアクティブ行を保持　B_278
                    Else
                        m_nBdSelectRow = -1
                    End If
                    ' Cancel and Hide work together so the form is not disposed. The Disposed
                    ' handler therefore does not run on an ordinary user close.
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Releases the DataSet first. When an ini section name is set, it then saves column widths and
    ''' window state and bounds. Every exception is caught and ignored, so a failed ini write never
    ''' escapes from disposal.
    ''' </summary>
    Private Sub FRM_FK03_HTU_MEI_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            'iniファイルを書く
            If m_sIniSectionNm <> "" Then

                '項目幅の変更を保持
                SaveColWidth()

                ' CStr on the FormWindowState enum writes its numeric value; for example,
                ' Maximized is written as "2".
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))    'B_353
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If
        Catch ex As Exception
            'Nop
        End Try

    End Sub

    ''' <summary>
    ''' When one of the date boxes gets focus and holds a value, the two characters at positions 4
    ''' and 5 of its text are selected, so typing replaces just that part. An empty box keeps its
    ''' caret as it is. The sender is checked by type name, so any other control type is ignored.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
            txtHtuYmd_Fr.GotFocus, _
            txtNoukiYmd_Fr.GotFocus, _
            txtNoukiYmd_To.GotFocus, _
            txtHtuYmd_To.GotFocus

        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' While the list is closed, Delete or Backspace resets the combo to index 0 and flags it
    ''' Modified. Nothing changes if the combo is disabled, read-only or already at index 0, but the
    ''' key is still marked handled. While the list is dropped down, the keys are left to the list.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboHinSyu.KeyDown, cboJigyou.KeyDown
        If Not GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    e.Handled = True
                    With CType(sender, Ctl_GcColorCombo)
                        If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End With
            End Select
        End If
    End Sub

#Region "            出力条件"

    '============================================================
    '処 理 名：	btnSearch_Click
    '機    能：	検索ボタンClick
    '引    数：	なし
    '戻 り 値：	なし
    '============================================================
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    '============================================================
    '処 理 名：	btnSyousai_Click
    '機    能：	詳細表示ボタンClick
    '引    数：	なし
    '戻 り 値：	なし
    '============================================================
    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click
        ' Each press toggles the extra condition area, exactly as F8 does.
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    '============================================================
    '処 理 名：	btnJokenInit_Click
    '機    能：	条件初期化ボタンClick
    '引    数：	なし
    '戻 り 値：	なし
    '============================================================
    Private Sub btnJokenInit_Click(sender As Object, e As EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

    ''' <summary>
    ''' Enter in this box moves focus to the Search button instead of starting a search. Shift+Enter
    ''' moves backward through tab-stop controls, nested ones included, wrapping at the start.
    ''' </summary>
    Private Sub txtInpmanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInpmanCd.KeyDown
        If Not GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    If e.Shift Then
                        Me.SelectNextControl(sender, False, True, True, True)
                    Else
                        btnSearch.Focus()
                    End If
            End Select
        End If
    End Sub

#End Region

#Region "            明細"

    ''' <summary>
    ''' Works out which child sheet and parent row the newly active view belongs to. If the parent
    ''' sheet is active, it takes the child view of the parent's active row. If a child sheet is
    ''' active, it takes that sheet and its ParentRowIndex. For example, activating the child under
    ''' parent row 3 gives vw equal to that sheet and nRow equal to 3.
    ''' </summary>
    Private Sub spd1_ActiveSpreadViewChanged(sender As Object, e As EventArgs) Handles spd1.ActiveSpreadViewChanged
        Dim vw As SheetView = Nothing
        Dim nRow As Integer
        If spd1.DataSource IsNot Nothing Then
            If spd1.GetRootWorkbook().GetActiveWorkbook().GetSheetView().Parent Is Nothing Then
                vw = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)
                nRow = spd1_Main.ActiveRowIndex
            Else
                vw = spd1.GetRootWorkbook().GetActiveWorkbook().GetSheetView()
                nRow = vw.ParentRowIndex
            End If
            ' Work is done only when the child actually changes. If GetChildView returned Nothing,
            ' m_shtActiveChild becomes Nothing, and that blocks F5 and Enter selection.
            If m_shtActiveChild Is Nothing OrElse vw Is Nothing _
                    OrElse vw.Equals(m_shtActiveChild) = False Then
                m_shtActiveChild = vw
                spd1_Main.ActiveRowIndex = nRow

                'シートのロック
                Spd_SetChildSheetsOperationMode(nRow)
            End If
        End If
    End Sub


    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellClick
        ' Clicks go through the same sync logic as EnterCell, so clicking a cell also updates the
        ' active child and the sheet locks.
        spd1_EnterCell(spd1, New EnterCellEventArgs(e.View, e.Row, e.Column))
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellDoubleClick
        If btnSelect.Enabled Then
            ' Double-click selects only on a data cell of a child sheet; parent rows and header
            ' cells are ignored.
            If e.View.Parent IsNot Nothing AndAlso Not e.RowHeader AndAlso Not e.ColumnHeader Then
                SelectData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lays out each child sheet as Spread creates it: skin, resize rules, operation mode, 17 bound
    ''' columns, styles, headers and shared widths. Any exception is turned into a warning dialog
    ''' instead of being raised.
    ''' </summary>
    Private Sub spd1_ChildViewCreated(sender As Object, e As ChildViewCreatedEventArgs) Handles spd1.ChildViewCreated
        Dim strErr As String = ""
        Dim vw As SheetView
        With e
            Try
                strErr = ""
                vw = e.SheetView

                'スプレッドシートのスキン変更
                m_MySkinBd.Apply(.SheetView)
                '列/行移動可
                vw.Columns(-1).Resizable = True             '列幅変更可能
                vw.RowHeader.Columns(-1).Resizable = False        '列幅変更不可能
                vw.Rows.Default.Height = 20                      '行の高さの設定
                vw.Rows(-1).Resizable = False                '行高さ変更不可能
                vw.ColumnHeader.Rows(-1).Height = 21
                vw.ColumnHeader.Rows(-1).BackColor = C_CHILDSHEET_COLHEADER_BACKCOLOR

                ' Only the child sheet under the active parent row is row-selectable; every other
                ' child sheet is read-only. The navigation handlers reapply this rule through
                ' Spd_SetChildSheetsOperationMode whenever the parent row changes.
                If vw.ParentRowIndex = spd1_Main.ActiveRowIndex Then
                    vw.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                Else
                    vw.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
                End If

                '固定設定
                vw.AutoGenerateColumns = False              '自動生成列はしない。
                ' Per the existing note, automatic cell types would turn date fields into calendar
                ' pickers, so cell types come only from the style names set below.
                vw.DataAutoCellTypes = False                '自動タイプ設定はしない（自動設定されると、日付がカレンダー選択になるため)
                vw.DataAutoSizeColumns = False              '項目幅はユーザーが設定した値にする
                ' Columns 0 to 16 are each bound to the fldIdBd member with the same numeric
                ' value, through its name. For example, column 3's DataField is the name of
                ' fldIdBd value 3. All of them are locked, and 13 to 16 are hidden so they are
                ' carried as data only.
                vw.ColumnCount = 17     '列数設定

                '項目設定（列は参考用なのでロックも設定）
                For intI As Integer = 0 To 16
                    vw.Columns(intI).DataField = CType(intI, fldIdBd).ToString       'データフィールド
                    vw.Columns(intI).Locked = True           '参考用
                Next
                For intI As Integer = 13 To 16
                    vw.Columns(intI).Visible = False
                Next

                vw.RowHeader.Visible = False

                '「行No」列
                With vw.Columns(0)             ' 行No
                    .StyleName = C_STYLENAME_INTEGER  'セル書式
                    .BackColor = C_CHILDSHEET_COLHEADER_BACKCOLOR
                    .Width = 40                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 0).Text = "行No"

                '「伝区」列
                With vw.Columns(1)       ' 伝区
                    .StyleName = C_STYLENAME_TEXT      'セル書式
                    .Width = 50                      '項目幅
                End With
                vw.ColumnHeader.Cells(0, 1).Text = "伝区"

                '「入荷」列
                With vw.Columns(2)          ' 入荷
                    .StyleName = C_STYLENAME_TEXT_MID  'セル書式
                    .Width = 40                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 2).Text = "入荷"

                '「商品コード」列
                With vw.Columns(3)          ' 商品コード
                    .StyleName = C_STYLENAME_TEXT      'セル書式
                    .Width = 100                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 3).Text = "商品コード"

                '「品名」列
                With vw.Columns(4)       ' 品名
                    .StyleName = C_STYLENAME_TEXT      'セル書式
                    .Width = 200                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 4).Text = "品名"


                '「倉庫略名」列
                With vw.Columns(5)            ' 倉庫
                    .StyleName = C_STYLENAME_TEXT      'セル書式
                    .Width = 80                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 5).Text = "倉庫略名"

                '「原」列
                With vw.Columns(6)   ' 原
                    .StyleName = C_STYLENAME_TEXT_MID  'セル書式
                    .Width = 20                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 6).Text = "原"


                '「数量」列
                With vw.Columns(7)            ' 数量
                    .StyleName = C_STYLENAME_SUR
                    .Width = 80                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 7).Text = "数量"

                '「重量」列
                With vw.Columns(8)            ' 重量
                    .StyleName = C_STYLENAME_JUR
                    .Width = 80                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 8).Text = "重量"

                '「単価」列
                With vw.Columns(9)            ' 単価
                    .StyleName = C_STYLENAME_TANKA
                    .Width = 80                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 9).Text = "単価"

                '「金額」列
                With vw.Columns(10)            ' 金額
                    .StyleName = C_STYLENAME_KIN
                    .Width = 80                     '項目幅
                End With
                vw.ColumnHeader.Cells(0, 10).Text = "金額"


                ' When Lock_TukaCd is "JPY", columns 11 and 12 get the yen price and amount styles
                ' and are hidden. For any other currency they stay visible and use the
                ' foreign-currency styles.
                If m_InitialCond.Lock_TukaCd = "JPY" Then     '基本通貨が日本円の場合
                    '「外貨単価」列
                    With vw.Columns(11)            ' 外貨単価
                        .StyleName = C_STYLENAME_TANKA
                        .Width = 80                     '項目幅
                    End With
                    vw.ColumnHeader.Cells(0, 11).Text = "外貨単価"
                    vw.Columns(11).Visible = False

                    '「外貨金額」列
                    With vw.Columns(12)            ' 外貨金額
                        .StyleName = C_STYLENAME_KIN
                        .Width = 80                     '項目幅
                    End With
                    vw.ColumnHeader.Cells(0, 12).Text = "外貨金額"
                    vw.Columns(12).Visible = False

                Else

                    '「外貨単価」列
                    With vw.Columns(11)        ' 外貨単価
                        .StyleName = C_STYLENAME_GAI_TANKA
                        .Width = 80                     '項目幅
                    End With
                    vw.ColumnHeader.Cells(0, 11).Text = "外貨単価"

                    '「外貨金額」列
                    With vw.Columns(12)            ' 外貨金額
                        .StyleName = C_STYLENAME_GAI_KIN
                        .Width = 80                     '項目幅
                    End With
                    vw.ColumnHeader.Cells(0, 12).Text = "外貨金額"

                End If

                ' The literal widths set above for columns 0 to 12 are replaced here by
                ' m_nBdColumnWidth, which ColumnWidthChanged keeps in sync across all child
                ' sheets. Width changes therefore belong in that array.
                For intI As Integer = 0 To 12 '表示項目数分ループ
                    vw.Columns(intI).Width = m_nBdColumnWidth(intI)
                Next

                '初回に１件目の子シートをセット
                If e.SheetView.ParentRowIndex = spd1_Main.ActiveRowIndex Then
                    m_shtActiveChild = e.SheetView
                End If

            Catch ex As Exception
                strErr = ex.Message & vbCrLf & vbCrLf
                ' Frame 0 of a new StackTrace is the current method, so the message ends with this
                ' class name and handler name.
                strErr = strErr & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf
                strErr = strErr & New StackTrace().GetFrame(0).GetMethod().Name

            Finally
                If strErr <> "" Then
                    MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Try

        End With
    End Sub


    Private Sub spd1_ChildWorkbookCreated(sender As Object, e As ChildWorkbookCreatedEventArgs) Handles spd1.ChildWorkbookCreated
        Dim strErr As String = ""
        Try
            strErr = ""
            ' Turning off block selection keeps each child sheet to single-row picks. The two
            ' ChangeInputmap_Child calls set key maps for both modes because a sheet switches
            ' between ReadOnly and RowMode as the active parent row moves.
            e.Workbook.SelectionBlockOptions = SelectionBlockOptions.None  '選択範囲Disable

            'フォーカスインジケータ設定
            SpdComm.SetFocusIndicator(e.Workbook)

            '参照モード時にEnterキーを無効にする
            SpdComm.ChangeInputmap_Child(e.Workbook, FarPoint.Win.Spread.OperationMode.ReadOnly)

            '行選択モード時にEnterキーを無効にする
            SpdComm.ChangeInputmap_Child(e.Workbook, FarPoint.Win.Spread.OperationMode.RowMode)

            ' The first four columns (行No, 伝区, 入荷, 商品コード) stay fixed while the rest scroll.
            e.Workbook.GetSheetView().FrozenColumnCount = 4
            e.Workbook.GetSheetView().ColumnHeader.Rows(-1).BackColor = C_CHILDSHEET_COLHEADER_BACKCOLOR

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf
            strErr = strErr & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf
            strErr = strErr & New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Visible columns narrower than 5 are widened to 5. A width changed on a child sheet is stored
    ''' in m_nBdColumnWidth and copied to every child sheet. The Static oneCall flag makes any
    ''' nested call raised by that copying exit at once. For example, dragging child column 4 to 3
    ''' px sets it to 5, stores 5, and then every child sheet's column 4 becomes 5. Changes on the
    ''' parent sheet are clamped but not stored.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        Static oneCall As Boolean = False
        If oneCall = True Then Exit Sub

        Dim vw As SpreadView = e.View
        With vw
            For Each c As ColumnWidthChangeExtents In e.ColumnList

                For co As Integer = c.FirstColumn To c.LastColumn

                    ' The width is read from the sheet of the active workbook, not from a sheet
                    ' carried in the event arguments.
                    With .GetActiveWorkbook().GetSheetView()
                        '項目幅が5未満の場合、5にする
                        If .Columns(co).Visible = True AndAlso .Columns(co).Width < 5 Then
                            .Columns(co).Width = 5
                        End If
                        If .Parent IsNot Nothing Then  'Nothingの場合は、ヘッダー
                            m_nBdColumnWidth(co) = .Columns(co).Width
                            'スプレッドの全子シートの列幅を揃える。
                            oneCall = True
                            For Each sht As SheetView In spd1_Main.GetChildSheets()
                                sht.Columns(co).Width = m_nBdColumnWidth(co)
                            Next
                            oneCall = False

                        End If
                    End With
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Runs the same sync as ActiveSpreadViewChanged, taking the sheet and row from the event
    ''' arguments. Nothing happens while the parent sheet has no rows.
    ''' </summary>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell
        Dim vw As SheetView = Nothing
        Dim nRow As Integer
        If spd1_Main.RowCount <> 0 Then

            If e.View.Parent Is Nothing Then
                vw = spd1_Main.GetChildView(e.Row, 0)
                nRow = e.Row
            Else
                vw = e.View.GetSheetView()
                nRow = vw.ParentRowIndex
            End If
            If m_shtActiveChild Is Nothing OrElse vw Is Nothing _
                    OrElse vw.Equals(m_shtActiveChild) = False Then
                m_shtActiveChild = vw
                spd1_Main.ActiveRowIndex = nRow

                'シートのロック
                Spd_SetChildSheetsOperationMode(nRow)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collapsing the active parent row moves the active workbook back to the parent sheet and its
    ''' current cell, so the cursor is not left in a hidden child sheet. Expanding it, or collapsing
    ''' any other row, changes nothing.
    ''' </summary>
    Private Sub spd1_Expand(sender As Object, e As ExpandEventArgs) Handles spd1.Expand
        'アクティブ行の展開を閉じる場合は、カーソルを親シートへ移動する。
        If e.Row = spd1_Main.ActiveRowIndex Then    'アクティブ行を閉じる場合
            If e.Expand = False Then
                With spd1.GetRootWorkbook
                    .SetActiveWorkbook(.GetSpreadView(spd1_Main, 0, 0))
                    With spd1_Main
                        .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                    End With
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Enter toggles expansion of the active parent row and returns the cursor to the parent
    ''' when collapsing. Plain Enter selects through SelectData. Up and Down walk parent rows and
    ''' the visible child rows as one continuous list. ProcessDialogKey also calls this for arrow
    ''' keys, because Spread would otherwise handle them itself.
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        Dim strErr As String = ""
        Try
            'シート操作
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = True Then     'Ctrl押下？
                        With spd1_Main
                            'カーソル行がExpand状態？
                            If .IsRowExpanded(.ActiveRowIndex) = True Then
                                .ExpandRow(.ActiveRowIndex, False)
                                With spd1.GetRootWorkbook
                                    .SetActiveWorkbook(.GetSpreadView(spd1_Main, 0, 0))
                                    With spd1_Main
                                        .SetActiveCell(.ActiveRowIndex, .ActiveColumnIndex)
                                    End With
                                End With
                            Else
                                .ExpandRow(.ActiveRowIndex, True)
                            End If
                        End With
                    Else
                        If btnSelect.Enabled = True AndAlso m_shtActiveChild IsNot Nothing Then
                            e.Handled = True
                            btnSelect.Focus()
                            SelectData()
                        End If
                    End If
                Case Keys.Up
                    'Parent？
                    If spd1.GetRootWorkbook.GetActiveWorkbook.GetSheetView.Parent Is Nothing Then
                        'Parent
                        If spd1_Main.ActiveRowIndex > 0 Then       'まだ上に行く
                            With spd1_Main
                                .SetActiveCell(.ActiveRowIndex - 1, 0)
                            End With
                            m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)

                            'まだExpandのままなら、明示的にChildへFocusを移す
                            If m_shtActiveChild IsNot Nothing AndAlso spd1_Main.IsRowExpanded(spd1_Main.ActiveRowIndex) Then
                                With spd1.GetRootWorkbook
                                    .SetActiveWorkbook(.GetSpreadView(m_shtActiveChild, 0, 0))
                                    With m_shtActiveChild
                                        .SetActiveCell(.Rows.Count - 1, 0)
                                    End With
                                End With
                            End If

                            'シートのロック
                            Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)

                        End If
                    Else
                        '子行

                        If m_shtActiveChild.ActiveRowIndex > 0 Then        'まだ上の行に行く
                            With m_shtActiveChild
                                .SetActiveCell(.ActiveRowIndex - 1, 0)
                            End With
                        Else
                            '先頭行にいる場合、親行に戻る。
                            With spd1.GetRootWorkbook
                                .SetActiveWorkbook(.GetSpreadView(spd1_Main, 0, 0))
                                With spd1_Main
                                    .SetActiveCell(.ActiveRowIndex, 11)   '一旦別のアクティブセルを設定する。（そうしないとfocus移動した時に間違ったアクティブセルが設定されている）
                                    .SetActiveCell(.ActiveRowIndex, 0)
                                End With
                            End With
                        End If

                    End If
                Case Keys.Down
                    'Parent？
                    If spd1.GetRootWorkbook.GetActiveWorkbook.GetSheetView.Parent Is Nothing Then
                        'Parent
                        If spd1_Main.IsRowExpanded(spd1_Main.ActiveRowIndex) Then            '親行がExpand状態？
                            m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)

                            'シートのロック
                            Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)

                            With spd1.GetRootWorkbook
                                .SetActiveWorkbook(.GetSpreadView(m_shtActiveChild, 0, 0))
                                With m_shtActiveChild
                                    ' Column 1 is set active before column 0, the same two-step
                                    ' used when returning to a parent row, so the target cell is
                                    ' registered correctly.
                                    .SetActiveCell(0, 1)
                                    .SetActiveCell(0, 0)
                                End With
                            End With
                        ElseIf spd1_Main.ActiveRowIndex < (spd1_Main.Rows.Count - 1) Then
                            With spd1.GetRootWorkbook
                                .SetActiveWorkbook(.GetSpreadView(spd1_Main, 0, 0))
                                With spd1_Main
                                    .SetActiveCell(.ActiveRowIndex + 1, 0)
                                End With
                            End With
                            m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)

                            'シートのロック
                            Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)

                        End If
                    Else
                        '子行
                        If m_shtActiveChild.ActiveRowIndex < (m_shtActiveChild.Rows.Count - 1) Then        'まだ下の行に行く
                            With m_shtActiveChild
                                .SetActiveCell(.ActiveRowIndex + 1, 0)
                            End With
                        ElseIf spd1_Main.ActiveRowIndex < (spd1_Main.Rows.Count - 1) Then
                            With spd1.GetRootWorkbook
                                .SetActiveWorkbook(.GetSpreadView(spd1_Main, 0, 0))
                                With spd1_Main
                                    .SetActiveCell(.ActiveRowIndex + 1, 0)
                                End With
                            End With
                            m_shtActiveChild = spd1_Main.GetChildView(spd1_Main.ActiveRowIndex, 0)

                            'シートのロック
                            Spd_SetChildSheetsOperationMode(spd1_Main.ActiveRowIndex)

                        End If
                    End If

            End Select
        Catch ex As Exception
            ' Any exception in the navigation is reported in a warning dialog naming this class
            ' and method, and it is not raised again.
            strErr = ex.Message & vbCrLf & vbCrLf
            strErr = strErr & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf
            strErr = strErr & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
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
    ''' Only when the grid has focus: Tab leaves the grid for the next control through Com09. Up and
    ''' Down are passed to spd1_KeyDown and consumed by returning True, so Spread's own arrow
    ''' handling never runs. Shift+Tab carries the Shift modifier, so it does not equal Keys.Tab and
    ''' goes to default processing.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Me.ActiveControl.Name = spd1.Name Then       'ActiveControlがシートの場合のみ
            Select Case keyData
                Case Keys.Tab       'Tab
                    keyData = Keys.None
                    Com09.SetFocusToNextControl(Me, spd1, True, True, True)
                Case Keys.Up
                    keyData = Keys.None
                    spd1_KeyDown(spd1, New KeyEventArgs(Keys.Up))
                Case Keys.Down
                    keyData = Keys.None
                    spd1_KeyDown(spd1, New KeyEventArgs(Keys.Down))
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

#End Region

End Class
