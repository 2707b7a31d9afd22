' Sets up the detail spreadsheet and keeps the row menu items and the editor rows under the grid
' in step with the current row. It also switches the form's groups, key fields, menus and
' function-key buttons between an error state, a key-entry stage and a detail stage for new, edit
' and delete. The grid and menu functions report failure by leaving -255 as the result and filling
' a ByRef message, while SubChangeMode shows its own message box and sets m_Mode last. Grid layout
' comes from m_SpdInfo, where each record spans DanSuu grid rows and each field has a column, a
' span and a display flag. The helper subs walk a container's child controls recursively by type
' name or type, to enable them, clear their Modified flag, or allow drops on editors that show a
' reference button.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "グリッドの設定"
    '------------------------------------------------------------
    '機能：グリッドの初期設定
    '引数：I/O PO_ErrMsg () エラーメッセージ
    ' ：In  なし
    '戻値：0   ：正常
    '------------------------------------------------------------
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step below completes, so any exception leaves the caller with a
        ' non-zero result and a filled PO_ErrMsg.
        Dim rtn As Integer = -255

        Try

            '初期化
            PO_ErrMsg = ""

            'タブストリップ
            Me.spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            '画面サイズに合わせて Spreadのサイズを自動的に変更できるようにする
            spd1.Dock = System.Windows.Forms.DockStyle.Fill

            ' Spread共通書式設定
            Call SpdComm.SetFocusIndicator(spd1)                        '選択セル枠の色の設定 （背景色を変えているので白にする）
            ' Both helpers act on the whole spd1 control, so they apply to every sheet, not only
            ' spd1_Main.
            Call SpdComm.ChangeInputmap(spd1)                           'セル上でEnterキーを入力するとｶｰｿﾙが右へ移動するようにする
            ' Block selection is turned off on the control, and the sheet below also limits
            ' selection to a single cell.
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None '選択セル範囲の設定

            With spd1_Main

                'Active Sheet
                '各種ﾌﾟﾛﾊﾟﾃｨ設定

                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1         'スプレットのアドレス表示方法の設定
                ' Single policy with Cell unit means at most one cell is ever selected, which the
                ' row-based menu logic relies on.
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single     '選択範囲単位の設定
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell           '選択方法の設定
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal               '標準入力モードの設定

                '--- 行・列の設定をする ---
                .RowHeader.Columns(-1).Resizable = False
                ' Every row, header rows included, is locked to this height; a record of DanSuu
                ' rows is therefore DanSuu times 20 high.
                .Rows.Default.Height = 20               '行の高さ
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '列数
                .ColumnCount = m_SpdInfo.ColCnt_All

                '新規は非表示列なし
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
                '表示列を探して表示
                Dim ALL_Retu(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
                Dim retu As Integer
                ' Columns at or past ColCnt_Dsp are already hidden above; this array tracks which
                ' of the remaining displayable columns some displayed field actually covers.
                For retu = 0 To ALL_Retu.Length - 1
                    ALL_Retu(retu) = False
                Next
                ' Exactly the first 32 entries of Fld are scanned, so m_SpdInfo.Fld must hold at
                ' least 32 fields.
                For i As Integer = 0 To 31
                    With m_SpdInfo.Fld(i)
                        If .IsDisp = True Then
                            ' A field marks every column it spans, e.g. Retu = 2 and ColSpan = 3
                            ' mark columns 2, 3 and 4; if Retu + ColSpan exceeds ColCnt_Dsp the
                            ' index fails, the exception is caught and the function returns -255.
                            For retu = .Retu To .Retu + .ColSpan - 1
                                ALL_Retu(retu) = True
                            Next
                        End If
                    End With
                Next
                ' Any displayable column that no visible field covers is hidden, so a field turned
                ' off in m_SpdInfo disappears from the grid together with its whole span.
                For retu = 0 To ALL_Retu.Length - 1
                    If ALL_Retu(retu) = False Then
                        spd1_Main.Columns(retu).Visible = False
                    End If
                Next

            End With
            ' Reached only when the whole layout was applied without an exception.
            rtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class's type and the method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                        sf.GetMethod().Name
        End Try

        Return rtn

    End Function
    '------------------------------------------------------------
    '機能：メニュー制御
    '引数：In  ByVal PI_Row () 行数
    ' ：I/O PO_ErrMsg () エラーメッセージ
    '戻値：0   ：正常
    '------------------------------------------------------------
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Same -255 convention as SpdInitialize: only a completed run sets 0.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '現在行をグリッドの行数に丸める
            Dim WK_CurRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Both rows are rounded down to the first row of their record. With DanSuu = 2,
            ' m_curRow = 5 and PI_Row = 2 these give 4 and 2, so the editor is shown at 5 + (2 -
            ' 4) = 3, the same sub-row within the new record. HideEditor runs first so no editor
            ' from the old record stays shown.
            Dim WK_PI_Row As Integer = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)
            '--------------------------------
            '各グリッド下段
            '--------------------------------
            '●素の状態にする(ALL 表示なし)
            HideEditor(True)
            '●必要分設定
            ShowEditor(m_curRow + (WK_PI_Row - WK_CurRow), m_curCol, True, False)

            '--------------------------------
            'メニュー制御
            '--------------------------------
            Dim WK_GridRow As Integer
            ' WK_GridRow is the last row that counts as an existing record for the menu checks.
            WK_GridRow = spd1_Main.RowCount - 1
            '権限 行追加
            If m_GamenKyoka.RowAdd = True Then
                ' When adding rows is allowed, the last DanSuu rows are left out of the checks,
                ' e.g. RowCount = 10 and DanSuu = 2 give WK_GridRow = 7.
                WK_GridRow = WK_GridRow - m_SpdInfo.DanSuu
            End If

            'メニュー 行挿入
            If m_GamenKyoka.EditValue = True AndAlso _
                m_GamenKyoka.RowAdd = True AndAlso _
                PI_Row <= WK_GridRow Then
                ' Insert needs edit and row-add rights and a row within WK_GridRow.
                mnuRowIns.Enabled = True
            Else
                mnuRowIns.Enabled = False
            End If

            'メニュー 行上に移動
            If m_GamenKyoka.EditValue = True AndAlso _
                m_GamenKyoka.RowMov = True AndAlso _
                (m_SpdInfo.DanSuu - 1) < PI_Row AndAlso PI_Row <= WK_GridRow Then
                ' Moving up also requires PI_Row to be past the first record (rows 0 to DanSuu -
                ' 1), since nothing lies above it.
                mnuRowUp.Enabled = True
            Else
                mnuRowUp.Enabled = False
            End If

            'メニュー 行下に移動
            If m_GamenKyoka.EditValue = True AndAlso _
                m_GamenKyoka.RowMov = True AndAlso _
                0 <= PI_Row AndAlso PI_Row <= WK_GridRow - m_SpdInfo.DanSuu Then
                ' Moving down requires a full record below, so PI_Row must be at most WK_GridRow -
                ' DanSuu; with WK_GridRow = 7 and DanSuu = 2 that allows rows up to 5.
                mnuRowDown.Enabled = True
            Else
                mnuRowDown.Enabled = False
            End If

            ' Menu states are left as set so far if an exception occurs before this point.
            rtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                        sf.GetMethod().Name
        End Try

        Return rtn

    End Function
#End Region

#Region "モード別コントロール制御"
    '------------------------------------------------------------
    '機能：モード別コントロール制御
    '引数：In  ByVal PI_Mode () モード
    '戻値：なし
    '------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Collects any error text; the Finally block shows it, whether it came from an exception,
        ' an unknown mode or the foreign-flag helper.
        Dim msg As String = ""

        Try

            Select Case PI_Mode
                ' The error state hides and disables all three input groups and puts F5 to F11 out
                ' of use, leaving nothing to enter.
                Case MyMode.InitErr

                    '--- メニュー制御 --------------------------------------------
                    FK01.FK01_SetMenuItemEnable(titleMenu, "税処理区分変更(&Z)", False)
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

                    '--- 入力項目エリア制御 --------------------------------------------
                    '明細部
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    'ヘッダー部
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    'キー部
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    '--- 処理ボタン制御 --------------------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The key-entry stage for a new record: only the key group is shown and its child
                ' controls are re-enabled.
                Case MyMode.Add_1

                    '--- メニュー制御 --------------------------------------------
                    FK01.FK01_SetMenuItemEnable(titleMenu, "税処理区分変更(&Z)", False)
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

                    '--- 入力項目エリア制御 --------------------------------------------
                    '明細部
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    'ヘッダー部
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    'キー部
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)

                    'キーのいろいろ制御
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        '手動採番
                        lblDenNo_Title.Text = "受注No"
                        ' Under manual numbering the number is typed in; otherwise the field is
                        ' read-only and its label marks it as provisional.
                        txtJyuNo.ReadOnly = False
                    Else
                        '自動採番
                        lblDenNo_Title.Text = "仮受注No"
                        txtJyuNo.ReadOnly = True
                    End If
                    ' The reference button is hidden for a new record, since there is no existing
                    ' number to look up.
                    txtJyuNo.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown        '参照ボタンを非表示に
                    'キー以外のいろいろ初期化
                    txtMitNo.ReadOnly = False
                    ' A customer code can be typed only while the quote number is blank; once a
                    ' quote number is present, the code is locked.
                    If Trim(txtMitNo.Text) = "" Then
                        txtTokskCd.ReadOnly = False
                    Else
                        '見積コードあり
                        txtTokskCd.ReadOnly = True
                    End If
                    '得意先名を入力可に
                    txtTokskNm1.ReadOnly = False
                    txtTokskNm2.ReadOnly = False
                    '現計区分を入力可に
                    cboTaxProcFl.ReadOnly = False
                    'ヘッダー部のサイズを元に戻す
                    If m_grpHdHeight <> 0 Then  '第1時のheightは未取得
                        ' Zero means the header height has not been captured yet, so the first
                        ' pass leaves the designer height as it is.
                        grpHd.Height = m_grpHdHeight
                    End If


                    '--- 処理ボタン制御 --------------------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' CInt(True) is -1 in VB, so multiplying by -1 turns a permission flag into 1
                    ' for True and 0 for False.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(m_Kengen.Delete) * -1)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The key-entry stage for edit and delete shares one layout; the only difference
                ' is which of F8 or F9 is marked in use.
                Case MyMode.Edit_1, MyMode.Delete_1

                    '--- メニュー制御 --------------------------------------------
                    FK01.FK01_SetMenuItemEnable(titleMenu, "税処理区分変更(&Z)", False)
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)

                    '--- 入力項目エリア制御 --------------------------------------------
                    '明細部
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    'ヘッダー部
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    'キー部
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)

                    'キーのいろいろ制御
                    lblDenNo_Title.Text = "受注No"
                    txtJyuNo.ReadOnly = False
                    ' Unlike a new record, an existing number can be looked up, so the reference
                    ' button is always shown.
                    txtJyuNo.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways        '参照ボタンを表示
                    'キー以外のいろいろ初期化
                    txtMitNo.ReadOnly = True
                    ' The quote number, customer code, customer names and tax-processing combo are
                    ' all locked while an existing record's key is being chosen.
                    txtTokskCd.ReadOnly = True
                    '得意先名を入力不可に
                    txtTokskNm1.ReadOnly = True
                    txtTokskNm2.ReadOnly = True
                    '現計区分を入力不可に
                    cboTaxProcFl.ReadOnly = True

                    'ヘッダー部のサイズを元に戻す
                    If m_grpHdHeight <> 0 Then  '第1時のheightは未取得
                        grpHd.Height = m_grpHdHeight
                    End If

                    '--- 処理ボタン制御 --------------------------------------------
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    ' F7 follows the add permission so the user can switch from edit or delete to
                    ' a new record.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(m_Kengen.Add) * -1)
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(m_Kengen.Delete) * -1)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The detail stage: the key panel is locked, and the header and grid groups become
                ' visible.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2

                    '--- メニュー制御 --------------------------------------------
                    If PI_Mode <> MyMode.Add_2 AndAlso m_GamenKyoka.EditValue = True Then
                        ' The tax-processing change menu is enabled only for an existing record
                        ' and only with edit rights; in every other case it keeps its earlier
                        ' state.
                        FK01.FK01_SetMenuItemEnable(titleMenu, "税処理区分変更(&Z)", True)
                    End If
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", True)

                    '--- 入力項目エリア制御 --------------------------------------------
                    'キー部
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' All key controls are disabled first, so the re-enabling just below must come
                    ' after this call to take effect.
                    SetChildCtrlEnabled(pnlKey, False)
                    '新規は受注Noを入力させる
                    If PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        ' Only a new record under manual numbering keeps the number editable in
                        ' this stage.
                        With Me.txtJyuNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    '得意先
                    With Me.txtTokskCd
                        .Enabled = True
                        ' The customer code stays enabled but read-only, so it can be seen and
                        ' focused but not changed.
                        .ReadOnly = True
                    End With
                    ' In delete mode the customer names keep whatever state the calls above left
                    ' them in.
                    If PI_Mode <> MyMode.Delete_2 Then
                        With Me.txtTokskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With Me.txtTokskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    'ヘッダー部
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    'ヘッダー部 ラベル読み込み前に縮小しておく(ﾗﾍﾞﾙ読み込みで解除)
                    ShrinkHeaderPanel("")

                    ' The file path label is taken out of the tab order.
                    lblFilePath.TabStop = False
                    ' If the helper reports an error, the sub leaves here. Finally still shows the
                    ' message, but the grid group, buttons, mode label and m_Mode are not updated.
                    If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, msg) <> 0 Then Exit Sub

                    ' A TAX_PROC_FL of 0 hides and disables the cash radio button; any other value
                    ' shows it.
                    If CInt(m_Target.TAX_PROC_FL) = 0 Then
                        With Me.radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        With Me.radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If
                    'グリッド部
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The column header over the amount field (Fld(25)) is relabelled for this
                    ' screen, at that field's own row (Dan) and column.
                    With m_SpdInfo.Fld(25)        '金額
                        spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = "受注金額"
                    End With

                    ' Without edit rights the header, the cash-or-credit panel, the tax total, the
                    ' discount and the customer names are disabled after the steps above enabled
                    ' them.
                    If m_GamenKyoka.EditValue = False Then
                        'ﾍｯﾀﾞｰとｸﾞﾘｯﾄﾞ明細の入力ﾌｨｰﾙﾄﾞを制御
                        '読取専用に変更
                        SetChildCtrlEnabled(pnlHd, False)
                        ChangeEnabled_Panel(pnlGenkakeFl, False)
                        txtZeiSum.Enabled = False
                        txtNebiki.Enabled = False
                        txtTokskNm1.Enabled = False
                        txtTokskNm2.Enabled = False
                    End If

                    '--- 処理ボタン制御 --------------------------------------------
                    If PI_Mode = MyMode.Edit_2 Then
                        ' F5 is out of use while editing; in add and delete it follows the
                        ' DB-update permission, giving 1 or 0.
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CInt(m_GamenKyoka.DbKousin) * -1)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' CInt of the comparison gives -1 when the mode matches and 0 otherwise; the
                    ' matching mode's key gets -1.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(PI_Mode = MyMode.Add_2))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(PI_Mode = MyMode.Edit_2))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(PI_Mode = MyMode.Delete_2))
                    ' F10 is offered only when editing an existing record and the user may also
                    ' add.
                    If PI_Mode = MyMode.Edit_2 AndAlso
                       m_Kengen.Add = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' An unknown mode fills msg, but execution goes on, so the labels below are
                    ' cleared and m_Mode still takes PI_Mode.
                    msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            '速傳チェックON(新規･修正･削除画面時は速傳チェックオフ、参照時はオン)
            SetSokudenCheck(PI_Mode)
            'モード状態
            With lblMode
                ' Both stages of a mode share one label text and colour; any other mode clears the
                ' text and makes the background transparent.
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select

            End With
            '伝票種別
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The import marker is shown only for an existing record, based on the
                    ' previously loaded record's IMPORT_FL.
                    If m_JyuOld.IMPORT_FL <> 0 Then
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    lblDenpyoSyu.Text = ""
            End Select
            '伝票情報
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The update date-time and input person come from m_JyuOld, so that record
                    ' must be loaded before switching to Edit_2 or Delete_2.
                    lblDenpyoInfo.Text = "更新日時：" & m_JyuOld.CHG_YMD & ControlChars.CrLf &
                        "入力担当者：" & m_JyuOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            ' Every mode change discards any pending file selection and file-clear request.
            m_WRFileChangeFl = False            '読込ファイル選択済み 解除
            m_WRFileClearFl = False             '読込ファイル選択済みクリア 解除

            ' Set last, so an exception or the early exit above leaves m_Mode at the previous
            ' mode.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            msg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf &
                  sf.GetMethod().Name
        Finally
            ' One place shows the collected error, using the screen name as the caption.
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "子コントロール初期化"

    '------------------------------------------------------------
    '機能：子コントロール初期化
    '引数：
    '　　：
    '戻値：
    '------------------------------------------------------------
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control,
                                    ByVal PI_ChildEnabled As Boolean)

        ' Only direct children are listed here; nested ones are reached through the recursion
        ' below.
        For Each c As System.Windows.Forms.Control In PI_Container.Controls

            ' TypeName gives the runtime class name, so only these exact classes match; a subclass
            ' with another name, or a Label, is left unchanged.
            Select Case TypeName(c)

                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck", "Ctl_ColorRadio",
                     "Button"

                    ' Each matched input control and button is set directly to the requested
                    ' state.
                    c.Enabled = PI_ChildEnabled

                ' Containers themselves stay as they are; only their contents are changed.
                Case "Panel", "GroupBox"

                    '現計区分のパネル　内部が特殊
                    If c.Name = pnlGenkakeFl.Name Then
                        ' The cash-or-credit panel is switched as a whole with a locked
                        ' background, and its children are not visited, so they keep their own
                        ' Enabled values.
                        ChangeEnabled_Panel(CType(c, System.Windows.Forms.Panel), PI_ChildEnabled)
                        Continue For
                    End If

                    ' Recursion passes the same state down, so nested panels and group boxes get
                    ' the same treatment at any depth.
                    If c.HasChildren = True Then
                        SetChildCtrlEnabled(c, PI_ChildEnabled)
                    End If

            End Select

        Next

    End Sub

    '------------------------------------------------------------
    '機能：現計区分　パネル制御
    '引数：
    '　　：
    '戻値：
    '------------------------------------------------------------
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As System.Windows.Forms.Panel,
                                    ByVal PI_Enabled As Boolean)

        With PI_Panel

            ' Enabling clears the background to transparent, and disabling paints it with the
            ' shared locked colour, so the panel looks the same as other locked fields.
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub

    '------------------------------------------------------------
    '機能：子コントロール属性（Modified）の変更
    '引数：PI_Container () 対象のコンテナー
    '　　：
    '戻値：
    '------------------------------------------------------------
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)

        ' Any number of containers can be passed; each is cleared in turn.
        For i As Integer = 0 To PI_Container.Length - 1

            For Each c As System.Windows.Forms.Control In PI_Container(i).Controls

                ' Only these five editor types have Modified cleared; check boxes, radio buttons
                ' and other controls are not touched.
                Select Case TypeName(c)

                    Case "Ctl_GcColorText"
                        CType(c, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(c, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(c, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(c, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(c, Ctl_GcCdBox).Modified = False

                    Case "Panel", "GroupBox"
                        If c.HasChildren = True Then
                            ' The nested container is passed alone as a one-element ParamArray.
                            InitChildCtrlModified(c)
                        End If


                End Select
            Next

        Next

    End Sub
    '------------------------------------------------------------
    '機能：子コントロール属性（AllowDrop）の変更
    '引数：PI_Container () 対象のコンテナー
    '戻値：
    '------------------------------------------------------------
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)

        For i As Integer = 0 To PI_Container.Length - 1
            For Each c As System.Windows.Forms.Control In PI_Container(i).Controls

                ' The flag is always True, so each Case below is tested as a condition and the
                ' first one that holds is used.
                Dim WK_bAllowDrop = True

                Select Case WK_bAllowDrop

                    ' TypeOf also matches subclasses, unlike the TypeName checks in the other
                    ' helpers.
                    Case TypeOf c Is Ctl_GcColorText
                        '参照ボタン有り
                        If CType(c, Ctl_GcColorText).SideButtons.Count > 0 Then
                            ' Drop is enabled only when a first side button exists and is not
                            ' hidden. Nothing here ever sets AllowDrop back to False, so earlier
                            ' settings stay in place.
                            If CType(c, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                '参照ボタン有り
                                CType(c, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    ' Panels and group boxes are searched recursively for editors at any depth.
                    Case TypeOf c Is Panel, TypeOf c Is GroupBox

                        If c.HasChildren = True Then
                            InitChildCtrlAllowDrop(c)
                        End If


                End Select
            Next
        Next

    End Sub
#End Region

End Class
