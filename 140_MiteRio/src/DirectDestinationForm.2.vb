' Builds and drives the direct-destination master screen (titled 直送先登録), which has a grid list
' view and an individual-record view. SetSpdDefine creates the 30-column spdMaster layout and its
' named cell styles. SetSpdCellLock then sets which cells in a row range can be edited, based on
' the user's add, edit and delete permissions and on whether the row already has a registration
' timestamp in column 26. SubChangeMode maps each screen mode to F5–F11 button states and records
' it in m_mode; ShowItiranPanel and ShowKobetuPanel swap the two panels and both go through
' SubChangeMode. The grid event handlers keep an overlay editor (m_curEditor) placed and focused
' as the active cell, scroll position or sizes change, and the column indices they and the lock
' rules use depend on the layout SetSpdDefine builds.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType

Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

#Region "定数定義 --------------------------------"

    '--------------------------------------------------------------------------
    '   定数定義
    ' -------------------------------------------------------------------------

    'スプレッド内部のスタイル名

#End Region

#Region "変数宣言 --------------------------------"

    '--------------------------------------------------------------------------
    '   変数宣言
    ' -------------------------------------------------------------------------

    '現在の画面の状態

#End Region

#Region "初期化処理 --------------------------------"

    '--------------------------------------------------------------------------
    '   スプレッドタイトル定義
    ' -------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        ' Passed to every SpdComm style helper; whenever it is non-empty at the Finally block,
        ' whether a helper or the Catch filled it, it is shown in a message box.
        Dim WW_RtnSts As String = ""
        ' Stays -255 unless the Try runs to its end, so any Exit Try or exception returns -255 and
        ' only a complete setup returns 0.
        Dim WW_ErrSW As Integer = -255

        Try
            '基本設定
            spdMaster.TabStripPolicy = TabStripPolicy.Always                                       'TABシートは常に表示
            SpdComm.SetFocusIndicator(spdMaster)                    'フォーカス時のみ行選択可
            SpdComm.ChangeInputmap(spdMaster)                       '任意入力文字による検索機能制御

            ' With block selection off, Single policy and Cell unit, the user can select only one
            ' cell at a time; the sheet uses R1C1 references.
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None
            spdMaster.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            Dim selMdl = spdMaster.ActiveSheet.Models.Selection
            selMdl.SelectionPolicy = Model.SelectionPolicy.Single
            selMdl.SelectionUnit = Model.SelectionUnit.Cell
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            'スタイルの定義
            '1.削除チェック
            If SpdComm.AddNamedStyle_CheckBox(
                            spdMaster, C_STYLENAME_DELCHK, WW_RtnSts, False,
                            CellHorizontalAlignment.Center,
                            CellVerticalAlignment.Center) <> 0 Then
                ' A non-zero return from any style helper abandons the rest of the setup, so the
                ' later styles and the whole column layout are never built and the function
                ' returns -255.
                Exit Try
            End If
            '2.文字列
            If SpdComm.AddNamedStyle_Text(
                            spdMaster, C_STYLENAME_TEXT, WW_RtnSts,
                            255, True,
                            CellHorizontalAlignment.Left,
                            CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' Long-date display, centred, for the C_STYLENAME_YMD style.
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, WW_RtnSts,
                            FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True,
                            FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' Right-aligned numeric style without leading zeros; 999999999 is the largest figure
            ' passed to the helper.
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER,
                            0, 0.0, 999999999, True, WW_RtnSts,
                            True,
                            True,
                            True,
                            CellHorizontalAlignment.Right,
                            CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                Exit Try
            End If

            '列の定義
            With spdMaster.ActiveSheet
                ' Indices run from 0 to 29; SetSpdCellLock uses ColumnCount - 1, which is 29 only
                ' after this line runs. Rows start at zero and are added later, e.g. by SpdAddRow
                ' in ShowItiranPanel.
                .ColumnCount = 30
                .RowCount = 0

                ' Column 0 is hidden and is what m_chgCol points at below; column 1, the delete
                ' checkbox column (m_delCol), keeps the default label and width.
                .Columns(0).Visible = False
                With .Columns(2)
                    .Label = "ｺｰﾄﾞ"
                    .Width = 110
                End With

                With .Columns(3)
                    .Label = "名称１"
                    .Width = 290
                End With
                With .Columns(4)
                    .Label = "名称２"
                    .Width = 290
                End With
                With .Columns(5)
                    .Label = "敬称"
                    .Width = 60
                End With
                With .Columns(6)
                    .Label = "略名"
                    .Width = 150
                End With
                With .Columns(7)
                    .Label = "カナ"
                    .Width = 150
                End With
                With .Columns(8)
                    .Label = "郵便番号"
                    .Width = 70
                End With
                With .Columns(9)
                    .Label = "住所１"
                    .Width = 290
                End With
                With .Columns(10)
                    .Label = "住所２"
                    .Width = 290
                End With
                With .Columns(11)
                    .Label = "住所３"
                    .Width = 290
                End With
                With .Columns(12)
                    .Label = "住所４"
                    .Width = 290
                End With
                With .Columns(13)
                    .Label = "電話番号"
                    .Width = 170
                End With
                With .Columns(14)
                    .Label = "FAX"
                    .Width = 170
                End With
                With .Columns(15)
                    .Label = "メール"
                    .Width = 200
                End With
                With .Columns(16)
                    .Label = "URL"
                    .Width = 200
                End With
                ' Columns 11 and 12 (住所３ and 住所４) are shown only when this setting is non-zero.
                If FK01.gunyGAIKOKU_RIYO = 0 Then
                    .Columns(11).Visible = False
                    .Columns(12).Visible = False
                End If

                '■■■配送マスタ仕入先■■■
                .ColumnHeader.Cells(0, 17).ColumnSpan = 2
                ' The header cell of column 17 spans columns 17 and 18, so one label sits over the
                ' pair; column 18 gets only a width.
                With .Columns(17)
                    .Label = "仕入先"
                    .Width = 125
                End With
                .Columns(18).Width = 160

                .Columns(19).Visible = False            '組織コード

                '■■■配送マスタ事業所■■■
                With .Columns(20)
                    .Label = "事業所"
                    .Width = 100
                End With

                '■■■運送会社マスタ■■■
                .ColumnHeader.Cells(0, 21).ColumnSpan = 2
                ' Same pattern as 17–18: the header spans 21 and 22, and both columns are hidden
                ' together when m_CanUseUnsou is False.
                With .Columns(21)
                    .Label = "運送会社"
                    .Width = 125
                End With
                .Columns(22).Width = 160

                If MDL_M34_Main.m_CanUseUnsou = False Then
                    .Columns(21).Visible = False
                    .Columns(22).Visible = False
                End If

                With .Columns(23)
                    .Label = "備考"
                    .Width = 290
                End With

                ' Hidden like columns 0 and 19, but still part of the 30-column range that
                ' SetSpdCellLock sets states on.
                .Columns(24).Visible = False            '要注意先コード

                With .Columns(25)
                    .Label = "使用区分"
                    .Width = 100
                End With
                With .Columns(26)
                    .Label = "登録日時"
                    .Width = 140
                End With
                With .Columns(27)
                    .Label = "更新日時"
                    .Width = 140
                End With
                With .Columns(28)
                    .Label = "入力担当者"
                    .Width = 95
                End With

                With .Columns(29)
                    .Label = "更新回数"
                    .Width = 70
                End With
            End With

            ' These index fields must match the layout above; for example, m_trkCol = 26 is the
            ' same column SetSpdCellLock reads to tell a registered row from a new one.
            m_chgCol = 0      '変更
            m_delCol = 1      '削除
            m_cdCol = 2      'コード
            m_nmCol = 3      '名称１
            m_rmCol = 6       '略名
            m_trkCol = 26       '登録日時

            WW_ErrSW = 0


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message adds its declaring
            ' type and name under the exception text; every method here builds its error text the
            ' same way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_RtnSts = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If WW_RtnSts <> "" Then
                MessageBox.Show(WW_RtnSts, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WW_ErrSW
    End Function

    '--------------------------------------------------------------------------
    '   スプレッド行単位制御（変更・削除・使用区分）
    ' -------------------------------------------------------------------------
    Private Function SetSpdCellLock(PI_FirstRow As Integer, PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim j As Integer
        Dim k As Integer
        ' Stays -255 unless the Try completes. Errors go back through PO_ErrMsg instead of a
        ' message box, so the caller decides how to report them.
        Dim WW_RtnSts As Integer = -255

        Try
            ' Only the first row's column 26 text decides the state for the whole range, and empty
            ' text means an unregistered row. The delete column is unlocked when the user has
            ' delete permission or the row is new; e.g. m_kengenDel False with column 26 empty
            ' still unlocks it.
            PO_ErrMsg = ""

            '操作範囲行のすべてにて削除の設定
            If MDL_M34_Main.m_kengenDel Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 26).Text = "" Then
                '操作範囲行のすべてにて削除はロック解除
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1,
                                     SpdComm.genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False          '削除ロック解除
            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1,
                                 SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True           'ロック
            End If

            '操作範囲行のすべてに一般項目の設定
            If (MDL_M34_Main.m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, 26).Text = "") _
                Or (MDL_M34_Main.m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, 26).Text <> "") Then
                '一般項目はロック解除
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1,
                                     SpdComm.genmCellState.Editable_NoSkip)
                'コード項目はロック
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 26).Text <> "" Then
                    ' Registered rows keep their code fixed, while a new row with column 26 empty
                    ' leaves column 2 open so a code can be entered.
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2,
                                         SpdComm.genmCellState.UnEditable_Skip)
                End If

                '仕入先
                '■■■配送マスタ仕入先■■■
                j = 18
                ' These calls come after the broad editable range and lock columns 18 and 22 and
                ' the range 26–29 again, whatever the permissions; run before it, they would be
                ' undone. Example: for a new row with add permission, columns 2–17, 19–21 and
                ' 23–25 end up editable.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, j, PI_LastRow, j,
                                     SpdComm.genmCellState.UnEditable_Skip)

                j = 22
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, j, PI_LastRow, j,
                                     SpdComm.genmCellState.UnEditable_Skip)
                j = 26
                k = 29
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, j, PI_LastRow, k,
                                     SpdComm.genmCellState.UnEditable_Skip)

            Else
                ' This range starts at column 2, so the delete checkbox keeps the state set above.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1,
                                     SpdComm.genmCellState.UnEditable_Skip)
            End If

            WW_RtnSts = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        ' 0 on success, -255 with PO_ErrMsg filled on an exception.
        Return WW_RtnSts
    End Function


#End Region

#Region "画面モード制御処理 ---------------------------"

    '--------------------------------------------------------------------------
    '   画面モード変更時表示
    ' -------------------------------------------------------------------------
    Private Sub SubChangeMode(PI_Mode As MyMode)
        ' Filled only for an unknown mode or an exception; the Finally block shows it.
        Dim WW_ErrMsg As String = ""
        Try
            Select Case PI_Mode
                ' Hides both panels and disables F5 to F11; ShowItiranPanel calls this first as a
                ' reset before rebuilding the list view.
                Case MyMode.InitErr
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' List view: F6 and F8 are always usable, while F5, F7 and F9 are off. btnHyoji
                ' and F10 follow m_kengenHyj, and F11 follows m_kengenAdd.
                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"                              'ボタン名称を個別表示に
                    If MDL_M34_Main.m_kengenHyj Then                     '個別ボタン
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If MDL_M34_Main.m_kengenHyj Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If MDL_M34_Main.m_kengenAdd Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Raised after a grid change, e.g. from spdMaster_ButtonClicked. F5 is
                ' re-evaluated only while it is still disabled, so repeated changes leave it
                ' alone; it becomes usable if the user holds any of the add, edit or delete
                ' permissions.
                Case MyMode.ItiranChanged
                    If btnF5.Enabled = False Then
                        If MDL_M34_Main.m_kengenAdd Or MDL_M34_Main.m_kengenEdt Or MDL_M34_Main.m_kengenDel Then
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                ' Entry state of the individual view: only F8 (now labelled back to the list) and,
                ' with view permission, F10 are usable.
                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"                                     'ボタン名称を一覧表示に
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If MDL_M34_Main.m_kengenHyj Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Adding a record: F5 depends on add permission, F6 and F8 stay usable, and F11 is
                ' off so no second add can start.
                Case MyMode.KobetuAdd
                    If MDL_M34_Main.m_kengenAdd Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If MDL_M34_Main.m_kengenHyj Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Editing an existing record: F5 is off until a change arrives as
                ' KobetuEditChanged, and F9 follows delete permission.
                Case MyMode.KobetuEdit
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    If MDL_M34_Main.m_kengenDel Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If MDL_M34_Main.m_kengenHyj Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If MDL_M34_Main.m_kengenAdd Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Unlike ItiranChanged, there is no Else branch, so without edit permission F5
                ' keeps whatever state it had.
                Case MyMode.KobetuEditChanged
                    If btnF5.Enabled = False Then
                        If MDL_M34_Main.m_kengenEdt Then
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If


                ' An unlisted mode produces an error text that includes the mode's numeric value.
                Case Else
                    WW_ErrMsg = "入力パラメータが不正です。" & vbCrLf
                    WW_ErrMsg = WW_ErrMsg & "PI_Mode = " & PI_Mode & "  "
                    WW_ErrMsg = WW_ErrMsg & "SubChangeModeプロシージャ"

            End Select
            ' Assigned after the Select, so an exception inside a Case leaves m_mode at the
            ' previous mode.
            m_mode = PI_Mode
            ' Exit Sub inside a Try still runs the Finally block, so a message built in Case Else
            ' is still shown.
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '--------------------------------------------------------------------------
    '   画面モードごとに変更
    ' -------------------------------------------------------------------------
    Private Function ShowItiranPanel() As Integer
        ' Filled only by the Catch; an early Exit Try from SpdAddRow leaves it empty, so no
        ' message is shown.
        Dim WW_ErrMsg As String = ""
        Dim WW_RtnSts As Integer = -255
        Try
            '明細画面表示切り替え

            m_curTaisyo = enmTaisyo.Itiran

            ' Starts from the InitErr state (both panels hidden, F5–F11 off) so the rebuild begins
            ' from a known button state.
            SubChangeMode(MyMode.InitErr)

            spdMaster.ActiveSheetIndex = 0                                'スプレッド初期表示

            radSearchNm.Checked = True                                    '名称で検索を初期表示
            txtJoken.Text = ""

            lblCurrentName.Text = ""
            'RADIOボタン時、使用不能。上記タイプ別に制御する。
            txtItiranMstCd.Visible() = False
            txtItiranCd.Visible() = False
            txtItiranStr.Visible() = False
            cboItiranCombo.Visible() = False
            txtItiranKm.Visible() = False

            ' The rows are cleared and SpdAddRow rebuilds them; a negative return aborts with -255
            ' and no message from this method.
            spdMaster.ActiveSheet.RowCount = 0
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            ' First scrolls the grid to its top-left edge through column 4, then moves the active
            ' cell to the delete column at row 0; Nearest scrolls only as far as needed to show
            ' that cell.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            ' -1 matches no row, so the next spdMaster_EnterCell always sees a row change and
            ' calls SetCurrentName.
            m_curRow = -1

            ' Only one panel is docked Fill and visible at a time; ShowKobetuPanel does the
            ' reverse swap.
            pnl1.Dock = Windows.Forms.DockStyle.Fill
            pnl1.Visible = True
            pnlKobetu.Visible = False
            pnlKobetu.Dock = Windows.Forms.DockStyle.None

            '初期フォーカス
            Me.ActiveControl = txtJoken

            ' The list-mode button states are applied last, after the grid, panels and focus are
            ' ready.
            SubChangeMode(MyMode.ItiranInit)

            WW_RtnSts = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            ' After an exception the screen stays in InitErr, with both panels hidden and F5–F11
            ' disabled.
            SubChangeMode(MyMode.InitErr)

        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WW_RtnSts
    End Function

    '--------------------------------------------------------------------------
    '   個別画面へ遷移
    ' --------------------------------------------------------------------------
    Private Function ShowKobetuPanel(PI_Cd As String) As Integer

        Dim WW_ErrMsg As String = ""
        Dim WW_RtnSts As Integer = -255

        Try
            ' Trimmed first, so a code made only of spaces counts as empty below.
            PI_Cd = Trim(PI_Cd)
            m_curTaisyo = enmTaisyo.Individual
            ' The controls are reset before the IME reading link is set, so kana typed into txtNm1
            ' is copied to txtKm in katakana.
            KobetuInitContorl()

            '名称からカナ取得
            ImeComp.SetReadingStringOutput(Me.txtNm1, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))

            ' Mirror image of the swap in ShowItiranPanel: the list panel is undocked and hidden,
            ' and the individual panel fills the form.
            pnl1.Visible = False
            pnl1.Dock = Windows.Forms.DockStyle.None
            pnlKobetu.Dock = Windows.Forms.DockStyle.Fill
            pnlKobetu.Visible = True

            '初期フォーカス
            Me.ActiveControl = txtCd

            '初期制御
            SubChangeMode(MyMode.KobetuInit)

            ' With a code passed in, it is put into txtCd and focus moves on as if the user had
            ' tabbed out, so txtCd's leave handling runs for that code; with no code, the panel
            ' waits for input in txtCd.
            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If

            WW_RtnSts = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            ' On an exception the screen drops to InitErr, and the function returns -255.
            SubChangeMode(MyMode.InitErr)

        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WW_RtnSts
    End Function

#End Region

#Region "コントロールのイベント ------------------------"

    '--------------------------------------------------------------------------
    '   一覧モードでのコントロールのイベントデフォルト動作を変更させないための記述
    ' -------------------------------------------------------------------------
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        ' The 表示 button goes through FncShowItiran instead of the control's default behaviour.
        FncShowItiran()
    End Sub

    ''' <summary>
    ''' Double-clicking the list code box runs the same processing as the F8 key.
    ''' </summary>
    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        SubF8Syori()
    End Sub

    'ボタン押下時イベント
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        ' A button-type cell, such as the delete checkbox, marks its row's colour and moves to
        ' ItiranChanged so F5 can become usable.
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    'セルダブルクリック時イベント
    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        ' Only a double-click on the code column (2) opens the F8 processing; other columns do
        ' nothing.
        If e.Column = 2 Then
            SubF8Syori()
        End If
    End Sub

    'スプレッドエンターイベント
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        ' m_SpdMouseDownFlg is set in spdMaster_MouseDown. When the grid is entered without a
        ' mouse press, e.g. by Tab, focus goes straight to a visible, enabled overlay editor; the
        ' flag is then cleared so it affects only this one entry.
        If Not m_SpdMouseDownFlg AndAlso m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    'スプレッドセル選択イベント
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ' ShowEditor runs for every cell entry, but SetCurrentName only when the row differs from
        ' m_curRow; after ShowItiranPanel sets m_curRow to -1, the first entry always counts as a
        ' row change.
        ShowEditor(e.Row, e.Column)
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        ' Key handling for the grid is delegated entirely to FncItiranKeyDown.
        FncItiranKeyDown(sender, e)
    End Sub

    'スプレッドセル離脱イベント
    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' The overlay editor is hidden on every cell exit, before spdMaster_EnterCell shows the
        ' one for the new cell.
        HideEditor(True)
    End Sub

    'スプレッドスクロールイベント
    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not move with horizontal scrolling, so the editor is repositioned only
        ' when the current column is at or past FrozenColumnCount.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    'カラム幅変更イベント
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' Any width change can shift the current cell's bounds, so the editor is resized without
        ' further checks.
        ResizeEditor()
    End Sub

    '行の高さ変更イベント
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    'スプレッドスクロールイベント
    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        ' Vertical counterpart of spdMaster_LeftChange: the editor is moved only when the current
        ' row is not one of the frozen rows.
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        ' Read and cleared by spdMaster_Enter and cleared again on each cell entry.
        m_SpdMouseDownFlg = True
    End Sub

#End Region

End Class
