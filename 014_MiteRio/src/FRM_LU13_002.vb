' Lists customer-master rows (M32_TOKSK) that already have a last billing confirmation date,
' filtered by the criteria controls, and lets the user move a chosen row's confirmation date back
' to an earlier closing date. The constructor runs MyInitialize, which lays out the sheet,
' restores column widths, sets up shortcuts and combos, clears the criteria and switches to Joken
' mode. A search (button or F1) runs ErrCheck_Joken, then ReadData with the SQL from MakeSqlRead,
' then SpdDataSetting, and switches to Kekka mode. Double-clicking a row gathers closing-date
' candidates from GetSeqskInfo and GetUriSimeYmd, asks for confirmation, and writes the latest
' candidate inside a transaction through FRM_LU13_001's Lock_M32_TOKSK and Update_M32_TOKSK. The
' helper functions share one convention: 0 on success, a nonzero code (default -255) otherwise,
' with the message passed back through a ByRef PO_ErrMsg.
Imports MiteRio.FK01
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Public Class FRM_LU13_002

    '-----------------------------------------------------------------------
    '定数定義
    '-----------------------------------------------------------------------
    Private Const C_GAMEN_NAME As String = "請求確定処理－請求確定済み確認"

    ''' <summary>
    ''' Lower bound for a visible column's width. It is enforced when the user drags a column
    ''' narrower, and when restoring saved widths, where a stored value below 5 is skipped rather
    ''' than raised to 5.
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5
    ''' <summary>
    ''' Column positions of the result sheet. ColCnt sizes the sheet and bounds the width
    ''' save/restore loops. Each member's ToString text becomes part of an ini key (for example
    ''' "ColWidth_SEQSK_CD"), so renaming a member loses that column's saved width.
    ''' </summary>
    Private Enum colIdx
        SEQSK_CD = 0
        SEQSK_NM1 = 1
        SEQSK_NM2 = 2
        SEIQ_KAKUTEI_YMD = 3
        SEIQ_SIM_YMD = 4
        SIME_TIME = 5
        ColCnt = 6
    End Enum

    '-----------------------------------------------------------------------
    '構造体・列挙体
    '-----------------------------------------------------------------------
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides and disables every group. Joken shows only the two criteria groups. Kekka
        ''' also shows the result group holding the sheet.
        ''' </summary>
        InitErr
        Joken
        Kekka
    End Enum

    ''' <summary>
    ''' Filled from one customer-master row by GetSeqskInfo and read only by
    ''' spdMain_CellDoubleClick. A SIME_YMD value of 0 means that slot adds no candidate, and 99 is
    ''' handled as a separate case. The two MD strings are checked for "99" in their last two
    ''' characters.
    ''' </summary>
    Private Structure typTokskInfo
        Public SIME_TYPE As FKDef.genmSimeType     '締め区分0:月締 1:週締
        Public SIME_YMD1 As Integer
        Public SIME_YMD2 As Integer
        Public SIME_YMD3 As Integer
        Public CHUKET_MD As String      '中間決算月日(MMDD)
        Public HONKET_MD As String      '本決算月日(MMDD)

        '初期化
        Public Sub Initialize()
            ' After a failed read these defaults leave no closing days and empty MD strings, so
            ' only the sales-header date would feed the candidate list.
            SIME_TYPE = FKDef.genmSimeType.Tuki
            SIME_YMD1 = 0
            SIME_YMD2 = 0
            SIME_YMD3 = 0
            CHUKET_MD = ""
            HONKET_MD = ""
        End Sub
    End Structure


    '-----------------------------------------------------------------------
    '変数定義
    '-----------------------------------------------------------------------

    Private m_Mode As MyMode
    ''' <summary>
    ''' Changed only by radSimeType_Click and written as an integer into the WHERE clause by
    ''' MakeSqlRead, so every search filters on one closing type.
    ''' </summary>
    Private m_nSimeType As FKDef.genmSimeType = FKDef.genmSimeType.Tuki

    '-----------------------------------------------------------------------
    '初期処理
    '-----------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        ' MyInitialize's return code is ignored here; only a non-empty message counts as failure.
        ' Any failure shows the message and leaves DialogResult as Abort for whoever shows the
        ' form.
        Try
            '初期処理
            MyInitialize(strErrMsg)

        Catch ex As Exception
            ' A StackTrace built inside the catch reports the current method at frame 0, so the
            ' message names this class and method, not the frame where the exception was thrown.
            ' The same pattern is repeated in every catch below.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求確定処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the sheet must get its ColCnt columns before RestoreColWidth can set
    ''' their widths, and InitJoken must fill the combos before SubChangeMode focuses the first
    ''' criterion. Any early Exit Function leaves the -255 result set on entry.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "MyInitialize"
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            '*******************************
            'Spreadのレイアウトを整える
            spd1.TabStripPolicy = TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill

            ' Shared Spread helpers adjust the focus indicator and the input map; they act on spd1
            ' as a whole, before the sheet settings below.
            SpdComm.SetFocusIndicator(spd1)

            'テキストボックスの入力位置修正(仮)
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                ' In Spread an index of -1 addresses all columns or rows. Data columns stay
                ' user-resizable, so ColumnWidthChanged and SaveColWidth have widths to handle,
                ' while row heights and headers stay fixed.
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                ' Clicking a column header selects whole columns; together with SingleSelect, a
                ' double-click always lands on a single row's cells.
                spd1.SelectionBlockOptions = SelectionBlockOptions.Columns

                '' Spreadのシートの各種設定
                .OperationMode = OperationMode.SingleSelect
                ' Auto-generation, auto cell types and auto sizing are off so that the fixed
                ' ColCnt columns and their restored widths survive; SpdDataSetting writes every
                ' cell itself instead of binding.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                '列数
                .ColumnCount = CInt(colIdx.ColCnt)

                'DataSource
                .DataSource = Nothing
                ' The grid starts empty and stays so until a search succeeds.
                .RowCount = 0

            End With

            'ColWidthの復元
            RestoreColWidth()

            'Spredのレイアウトを整える
            '*******************************

            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            ' Unlike the other helpers, this one signals failure with a negative result, so the
            ' check is < 0 rather than <> 0.
            If FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Function
            End If

            ' The captions of the five customer-category labels come from global strings, so the
            ' labels always match the names used elsewhere in the program.
            lblTokskKbn1.Text = gstrTOKSK_KBN1
            lblTokskKbn2.Text = gstrTOKSK_KBN2
            lblTokskKbn3.Text = gstrTOKSK_KBN3
            lblTokskKbn4.Text = gstrTOKSK_KBN4
            lblTokskKbn5.Text = gstrTOKSK_KBN5

            ' InitJoken runs last so the cleared criteria are in place when Joken mode puts focus
            ' on txtSeqskCd_Fr.
            If InitJoken(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            'Mode変更
            SubChangeMode(MyMode.Joken)

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        End Try
    End Function

    '-----------------------------------------------------------------------
    '初期処理-共通エリア
    '-----------------------------------------------------------------------
    Private Function InitJoken(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "InitJoken"
        ' Resets every search criterion. It runs once from MyInitialize and leaves the grid
        ' untouched.
        InitJoken = -255

        '初期処理
        Try
            PO_ErrMsg = ""

            '入力変数の初期化（検索条件ー共通エリア）

            '最終請求確定日
            txtKakuteuYmd.Text = ""

            '請求先コード
            With txtSeqskCd_Fr
                ' CdCheck is called right after each code box is cleared, so whatever the box
                ' derives from its code runs on the empty value too.
                .Text = ""
                .CdCheck()
            End With

            With txtSeqskCd_To
                .Text = ""
                .CdCheck()
            End With

            '得意先分類
            With txtTokskBnr
                .Text = ""
                .CdCheck()
            End With

            '請求先事業所
            FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)

            '請求先営業担当者
            With txtTanCd
                .Text = ""
                .CdCheck()
            End With

            '入金グループ
            cboNyukinGrpKbn.Items.Clear()
            ' The return value of FK04_SetCombo_NyukinGrp is not checked here. Selecting index 0
            ' matters because MakeSqlRead later reads SelectedItem.Text without a null check.
            FK04_SetCombo_NyukinGrp(True, PO_ErrMsg, cboNyukinGrpKbn)
            cboNyukinGrpKbn.SelectedIndex = 0

            '得意先区分1～5
            txtTokskKbn1.Text = ""
            ' These five boxes match the five category labels set in MyInitialize and feed the
            ' TOKSK_KBN1 to TOKSK_KBN5 filters.
            txtTokskKbn2.Text = ""
            txtTokskKbn3.Text = ""
            txtTokskKbn4.Text = ""
            txtTokskKbn5.Text = ""

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    '-----------------------------------------------------------------------
    ' ファンクション区分の制御
    '-----------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Switches which groups are visible and enabled, then records the mode in m_Mode. An
        ' unknown value only produces a message, and m_Mode is still overwritten with it.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                ' InitErr hides every group.
                Case MyMode.InitErr
                    grpJoken1.Enabled = False
                    grpJoken1.Visible = False
                    grpJoken2.Enabled = False
                    grpJoken2.Visible = False
                    grpKekka.Enabled = False
                    grpKekka.Visible = False

                ' Joken re-enables both criteria panels through SetChildCtrlEnabled and hides the
                ' results, so a stale grid is never visible after an update.
                Case MyMode.Joken
                    grpJoken1.Enabled = True
                    grpJoken1.Visible = True
                    SetChildCtrlEnabled(pnlJoken1, True)

                    grpJoken2.Enabled = True
                    grpJoken2.Visible = True
                    SetChildCtrlEnabled(pnlJoken2, True)

                    grpKekka.Enabled = False
                    grpKekka.Visible = False

                    ' Focus goes to the first criterion only in Joken mode. In Kekka mode
                    ' SubSearchData puts focus on the sheet instead.
                    Me.ActiveControl = txtSeqskCd_Fr

                ' Kekka keeps the criteria editable, so the user can refine the search while
                ' results are shown.
                Case MyMode.Kekka
                    grpJoken1.Enabled = True
                    grpJoken1.Visible = True
                    SetChildCtrlEnabled(pnlJoken1, True)

                    grpJoken2.Enabled = True
                    grpJoken2.Visible = True

                    SetChildCtrlEnabled(pnlJoken2, True)

                    grpKekka.Enabled = True
                    grpKekka.Visible = True

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            'Modeの記憶
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            ' Errors are reported here and not returned, so callers cannot tell whether the mode
            ' switch succeeded.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Walks a container's Controls recursively. Only the listed input-control types and Buttons
    ''' get Enabled set, while Panels and GroupBoxes are only descended into and keep their own
    ''' Enabled value. Any other type, such as labels, is left alone.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' ***************************************************************
        ' * 機能      : コントロールの子コントロールのEnabled値をセットする関数
        ' * 機能説明  : 子コントロールのEnabled値を設定する。
        ' *             子コントロールがPanel,GroupBoxの場合は、子の子のコントロールも処理を行う。
        ' * 
        ' * 返り値    : なし
        ' * ***************************************************************

        Dim FOR_str As String

        ' Recursion goes only through Panel and GroupBox children; an input control nested in any
        ' other container type is not reached.
        For Each ChildCtrl As Control In PI_Container.Controls
            Select Case True
                Case TypeOf ChildCtrl Is Ctl_GcColorText _
                    , TypeOf ChildCtrl Is Ctl_GcColorNum _
                    , TypeOf ChildCtrl Is Ctl_GcColorDate _
                    , TypeOf ChildCtrl Is Ctl_GcColorCombo _
                    , TypeOf ChildCtrl Is Ctl_GcCdBox _
                    , TypeOf ChildCtrl Is Ctl_ColorCheck _
                    , TypeOf ChildCtrl Is Ctl_ColorRadio _
                    , TypeOf ChildCtrl Is Button

                    ChildCtrl.Enabled = PI_ChildEnabled

                Case TypeOf ChildCtrl Is Panel, TypeOf ChildCtrl Is GroupBox
                    '---------------------------------------------------------------------------
                    '子コントロールがPanelかGroupBox場合は中のコントールをチェック
                    '---------------------------------------------------------------------------

                    FOR_str = ChildCtrl.Name

                    ' The HasChildren check skips empty containers; the recursion depth is bounded
                    ' by the nesting of the form's designer layout.
                    If ChildCtrl.HasChildren = True Then
                        SetChildCtrlEnabled(ChildCtrl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Enables or locks a whole panel and changes its look to match: transparent when enabled,
    ''' CtlDef.lockedBackColor when locked. Unlike SetChildCtrlEnabled, it sets the panel itself and
    ''' does not touch its children.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)

        Dim tmpPanel As Panel = PI_Panel

        If PI_Enabled Then
            tmpPanel.Enabled = True
            tmpPanel.BackColor = Color.Transparent
        Else
            tmpPanel.Enabled = False
            tmpPanel.BackColor = CtlDef.lockedBackColor
        End If
        tmpPanel = Nothing

    End Sub

    ''' <summary>
    ''' Escape closes the form, and F1 runs the same search as the search button. Both are gated on
    ''' btnClose.Enabled and mark the key handled so the focused control does not also process it.
    ''' </summary>
    Private Sub FRM_F21_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape    '' ESCキー：閉じる
                If btnClose.Enabled Then
                    e.Handled = True

                    ' Moving focus to btnClose first lets the control being left raise its leave
                    ' and validation events before Close runs. This path calls Me.Close directly,
                    ' so SaveColWidth, which only btnClose_Click calls, does not run on Escape.
                    btnClose.Focus()

                    Me.Close()
                End If

            Case Keys.F1    ''F1キー：検索
                If btnClose.Enabled Then

                    e.Handled = True

                    btnSearch.Focus()
                    ' The click handler is called directly with Nothing arguments; btnSearch_Click
                    ' ignores both and only calls SubSearchData.
                    btnSearch_Click(Nothing, Nothing)

                End If
        End Select
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Widths are saved before closing so RestoreColWidth can reapply them the next time the
        ' form opens.
        SaveColWidth()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared GotFocus handler. Only Ctl_GcColorDate senders are acted on; for the other controls
    ''' listed it does nothing.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnClose.GotFocus _
        , btnSearch.GotFocus _
        , txtSeqskCd_Fr.GotFocus _
        , txtSeqskCd_To.GotFocus _
        , txtKakuteuYmd.GotFocus _
        , txtTanCd.GotFocus _
        , cboJigyou.GotFocus _
        , txtTokskBnr.GotFocus _
        , txtTokskKbn5.GotFocus _
        , txtTokskKbn4.GotFocus _
        , txtTokskKbn3.GotFocus _
        , txtTokskKbn2.GotFocus _
        , txtTokskKbn1.GotFocus _
        , radSimeType_Tuki.GotFocus _
        , radSimeType_Syuu.GotFocus _
        , spd1.GotFocus

        If TypeOf sender Is Ctl_GcColorDate Then
            Dim NrmDateCtl As Ctl_GcColorDate

            NrmDateCtl = CType(sender, Ctl_GcColorDate)

            ' The preset selection applies only when the date control holds a value: it selects
            ' the two characters starting at offset 4 of its text.
            If Not IsNothing(NrmDateCtl.Value) Then
                NrmDateCtl.SelectionStart = 4
                NrmDateCtl.SelectionLength = 2
            End If

            NrmDateCtl = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The closing type is chosen by control name: only a sender named "radSimeType_Syuu" gives
    ''' Syu, and any other sender gives Tuki, so renaming that radio button silently changes the
    ''' mapping.
    ''' </summary>
    Private Sub radSimeType_Click(ByVal sender As Object, e As EventArgs) Handles radSimeType_Syuu.Click, radSimeType_Tuki.Click
        Dim strSender As String = ""

        strSender = CType(sender, Control).Name

        Select Case strSender
            Case "radSimeType_Syuu"
                m_nSimeType = FKDef.genmSimeType.Syu
            Case Else
                m_nSimeType = FKDef.genmSimeType.Tuki
        End Select

    End Sub

    Private Sub txtSeqskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCd_Fr.Validated
        If txtSeqskCd_Fr.Modified Then
            ' Trimmed codes are compared as strings. If From is now greater than To, To is made
            ' equal to From; for example From "A200" and To "A100" gives To "A200". An empty To is
            ' always smaller than a non-empty From, so it gets filled in too.
            If Trim(txtSeqskCd_Fr.Text) > Trim(txtSeqskCd_To.Text) Then
                txtSeqskCd_To.Text = txtSeqskCd_Fr.Text

                '前コードクリア時は後コードが空になる為、後コードはValidatedしない
                txtSeqskCd_To.Modified = False
                ' Setting Modified to False before copying the name label keeps the To box from
                ' treating this programmatic change as user input.
                lblSeqskRm_To.Text = lblSeqskRm_Fr.Text
            End If
            ' Resetting Modified means the next Validated reacts only to a new edit.
            txtSeqskCd_Fr.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Last criterion in the tab order. Enter jumps straight to btnSearch, and Shift+Enter moves
    ''' backwards. SetShortcutsAll keeps it out of the form-wide auto-shift so this handler owns the
    ''' Enter key.
    ''' </summary>
    Private Sub txtTokskKbn5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskKbn5.KeyDown
        ' While the control's dropdown is open the keys belong to the dropdown, so nothing is
        ' intercepted.
        If GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True

                If e.Shift Then
                    Me.SelectNextControl(CType(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Raises any visible column the user makes narrower than C_DISPCOL_WIDTH_MIN back up to it;
    ''' for example a column dragged to 2 becomes 5. Hidden columns keep whatever width they were
    ''' given.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, ByVal e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        With spd1_Main

            For Each C_WidthList As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList

                ' e.ColumnList holds ranges, so a multi-column resize is checked column by column
                ' from FirstColumn to LastColumn.
                For intColIdx As Integer = C_WidthList.FirstColumn To C_WidthList.LastColumn

                    With .Columns(intColIdx)

                        If .Visible Then
                            If .Width < C_DISPCOL_WIDTH_MIN Then
                                .Width = C_DISPCOL_WIDTH_MIN
                            End If
                        End If
                    End With
                Next

            Next

        End With

    End Sub

    ''' <summary>
    ''' Reads each visible column's width from the ini file (section = the form's name, key
    ''' "ColWidth_" plus the colIdx member name). A width is applied only when the read returns 0,
    ''' the text is numeric and the value is at least 5; otherwise the designer width stays.
    ''' </summary>
    Private Sub RestoreColWidth()

        Dim strErrMsg As String = ""
        Dim strBuf As String = ""

        Try
            For i As Integer = 0 To CInt(colIdx.ColCnt) - 1
                With spd1_Main.Columns(i)

                    If .Visible Then
                        ' Hidden columns are skipped, so a saved width for a column that is
                        ' currently hidden is neither read nor applied.
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(i, colIdx).ToString, strBuf) = 0 Then
                            If IsNumeric(strBuf) Then
                                ' CInt rounds a fractional stored value such as "12.7" to 13
                                ' before the comparison with the minimum.
                                If CInt(strBuf) >= C_DISPCOL_WIDTH_MIN Then
                                    .Width = CInt(strBuf)
                                End If
                            End If
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes every column's current width, hidden ones included, under the same keys
    ''' RestoreColWidth reads. There is no error handling here, so an exception from Com05_IniSet
    ''' propagates to btnClose_Click before Close runs.
    ''' </summary>
    Private Sub SaveColWidth()
        For i As Integer = 0 To CInt(colIdx.ColCnt) - 1
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(i, colIdx).ToString, CStr(spd1_Main.Columns(i).Width))
        Next
    End Sub

    ''' <summary>
    ''' Back and Delete on cboJigyou reset it to its first item and mark it Modified, which is the
    ''' only way to return to that first entry by keyboard. The key is consumed even when nothing
    ''' changes.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles cboJigyou.KeyDown

        If GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete

                e.Handled = True

                With CType(sender, Ctl_GcColorCombo)
                    ' A disabled or read-only combo, or one already on index 0, is left unchanged,
                    ' so Modified is not raised without an actual change.
                    If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With

        End Select

    End Sub

    ''' <summary>
    ''' Sets the earliest and latest dates txtKakuteuYmd accepts, as yyyy/MM/dd strings.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtKakuteuYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
    End Sub

    ''' <summary>
    ''' Registers keyboard shortcuts. txtTokskKbn5 is registered on its own first and then put on
    ''' the exclusion list, so the form-wide call skips it and its Enter handling stays with
    ''' txtTokskKbn5_KeyDown.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "SetShortcutsAll"

        Dim lstExcept = New List(Of String)
        SetShortcutsAll = -255

        Try
            PO_ErrMsg = ""

            'ＫＥＹ別にフォーカス設定以外に、クリア等他の処理を行う
            'コントロールは
            'JoinFieldCopy、JoinFieldKoumoku、JoinFieldMemo
            'の除外リストを作成する（ここに記述）。
            lstExcept.Clear()

            'TOB-オープン対応
            lstExcept.Add(Me.txtTokskKbn5.Name)

            ' The specific registration must come before the form-wide one; the exclusion list
            ' only prevents SetShortcuts from registering the same control again.
            CtlDef.SetShortcuts_Control(txtTokskKbn5, GcShortcut1, Nothing, False)

            'オートシフト制御
            CtlDef.SetShortcuts(Me, GcShortcut1, lstExcept.ToArray, True)

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    '-----------------------------------------------------------------------
    ' 検索処理
    '-----------------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        SubSearchData()
    End Sub

    ''' <summary>
    ''' Runs a search: disables the form, empties the grid, validates, logs, reads, fills the sheet
    ''' and switches to Kekka mode. On any failure the grid stays empty, the mode stays as it was,
    ''' and one message is shown from Finally.
    ''' </summary>
    Private Sub SubSearchData()

        Dim strErrMsg As String = ""
        Dim objErrCtl As Control = Nothing

        '------------------------------
        '読込予定用
        '------------------------------
        Dim dsYotei As New Data.DataSet       '読込予定

        Try

            ' Disabling the whole form blocks further clicks and keys while the query runs;
            ' Finally always re-enables it.
            Me.Enabled = False

            'スプレッドの行数を初期化
            spd1_Main.RowCount = 0

            '入力チェック
            If ErrCheck_Joken(objErrCtl, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' The operation log is written after validation but before the read, so searches that
            ' find nothing are logged as well.
            FK01_WriteOpeLog("確定済検索", _
                             "確定済み請求先の検索" & _
                             ", 請求先: " & txtSeqskCd_Fr.Text & " ～ " & txtSeqskCd_To.Text & _
                             ", 最終請求確定日: " & txtKakuteuYmd.Text & _
                             ", 請求先事業所: " & cboJigyou.Text)

            '読込み
            Dim intRet As Integer = ReadData(dsYotei, strErrMsg)
            ' 15 is ReadData's "no rows" code, turned here into a user message. Any other nonzero
            ' code already carries its message in strErrMsg.
            If intRet <> 0 Then
                If intRet = 15 Then
                    strErrMsg = "この条件に合う請求先がありません。"
                End If
                Exit Sub
            End If

            'Spreadへデータの設定
            If SpdDataSetting(dsYotei, strErrMsg) <> 0 Then
                Exit Sub
            End If

            'Mode変更
            SubChangeMode(MyMode.Kekka)

            ' On success the sheet becomes the focus target, so the user can move straight to the
            ' rows and double-click one.
            objErrCtl = spd1

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            ' The form must be enabled again before any Focus call, because controls on a disabled
            ' form cannot take focus.
            Me.Enabled = True
            Try
                ' With a target control (the invalid criterion or the sheet) focus goes there.
                ' With none, focus moves to the next control after pnlJoken1. Focus errors are
                ' swallowed so they cannot hide the real message.
                If Not objErrCtl Is Nothing Then
                    If objErrCtl.Enabled Then
                        objErrCtl.Focus()
                    End If
                    objErrCtl.Focus()
                Else
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                objErrCtl = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Validates the criteria before a query; the only rule is the order of the code range. The
    ''' offending control is returned so SubSearchData can focus it.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ErrCheck_Joken"

        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '請求先コードが指定されている場合の前後関係チェック
            If Trim(txtSeqskCd_Fr.Text) <> "" AndAlso Trim(txtSeqskCd_To.Text) <> "" Then
                ' Checked only when both ends are filled. The comparison uses the raw text, for
                ' example From "B01" and To "A99" is rejected, and focus goes to the To box.
                If txtSeqskCd_Fr.Text > txtSeqskCd_To.Text Then
                    '請求先コードの指定不正
                    PO_FocusCtl = txtSeqskCd_To
                    PO_ErrMsg = "請求先の範囲指定が不正です。"
                    Exit Function
                End If
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Builds the SQL, runs it on gcnnMain and hands the DataSet back. Com01Err.Inv becomes 15 with
    ''' no message, which SubSearchData shows as "no matching billing destination"; other errors get
    ''' a read-failure message.
    ''' </summary>
    Private Function ReadData(ByRef PO_ds As Data.DataSet, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ReadData"
        ReadData = -255

        Dim Ret As Com01Def.Com01Err

        Dim strSql As String = ""          'SQL文
        Dim ds As Data.DataSet = Nothing            'データセット

        Try
            PO_ErrMsg = ""

            '-----------------------------------
            'SQL文作成
            If MakeSqlRead(strSql, PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            'データセットのインスタンス
            ds = New Data.DataSet

            '必要なデータを抽出
            Ret = gcnnMain.ExecuteAdapter(strSql, ds, "")

            ' Any nonzero result from ExecuteAdapter is a failure, and Inv is singled out first so
            ' "no data" is not reported as a read error.
            If Ret <> 0 Then
                If Ret = Com01Def.Com01Err.Inv Then
                    ReadData = 15
                    Exit Function
                End If
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                Exit Function
            End If

            'データをコピー
            PO_ds = ds

            ' 0 is returned only after PO_ds has been assigned; every earlier exit leaves it as
            ' the caller passed it.
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            Try
                'データセットの開放
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Builds the search query from the criteria. Each optional condition ends in " AND " and the
    ''' company-code condition is always last and has no AND, so the WHERE clause always ends
    ''' validly. A new condition must be added before the company line and end with " AND ".
    ''' </summary>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) _
        As Integer

        Const THIS_METHOD_NAME As String = "MakeSqlRead"
        MakeSqlRead = -255

        Dim stbSQL As New Text.StringBuilder()

        Try
            'RtnMessageの初期化
            PO_Sql = ""
            PO_ErrMsg = ""

            ' sqlの初期化
            stbSQL.Length = 0

            '-----------------------------------
            'SELECT区設定
            '-----------------------------------
            stbSQL.AppendLine("SELECT  ")
            stbSQL.AppendLine("M32.SEQSK_CD, ")
            stbSQL.AppendLine("M32.TOKSK_NM1, ")
            stbSQL.AppendLine("M32.TOKSK_NM2, ")
            stbSQL.AppendLine("M32.SEIQ_KAKUTEI_YMD, ")
            stbSQL.AppendLine("M32.SEIQ_SIM_YMD, ")
            stbSQL.AppendLine("M32.SIME_TIME  ")

            '-----------------------------------
            'FROM区設定
            '-----------------------------------
            stbSQL.AppendLine("FROM M32_TOKSK AS M32 ")

            '-----------------------------------
            'WHERE区設定
            '-----------------------------------
            stbSQL.AppendLine("WHERE   ")

            ' Only rows whose SEQSK_CD equals their own TOKSK_CD qualify. That is why the range
            ' filters below can test TOKSK_CD while the grid shows SEQSK_CD.
            stbSQL.AppendLine(" M32.SEQSK_CD = M32.TOKSK_CD AND ")

            '最終請求確定日が入っているもの
            stbSQL.AppendLine("SEIQ_KAKUTEI_YMD <> '' AND ")

            '削除（利用区分が０）は読込まない。
            stbSQL.AppendLine(" M32.SIYO_KBN <> " & CStr(0) & " AND ")

            '請求先コード_FROM
            If Trim(txtSeqskCd_Fr.Text) <> "" Then
                ' Text values go through Com06_ForSql before being placed between quotes; an empty
                ' or blank box adds no condition.
                stbSQL.AppendLine(" M32.TOKSK_CD >= '" & Com06_ForSql(txtSeqskCd_Fr.Text, False) & "' AND ")
            End If

            '請求先コード_TO
            If Trim(txtSeqskCd_To.Text) <> "" Then
                stbSQL.AppendLine(" M32.TOKSK_CD <= '" & Com06_ForSql(txtSeqskCd_To.Text, False) & "' AND ")
            End If

            '請求確定日
            If Trim(txtKakuteuYmd.Text) <> "" Then
                ' The date box text goes through Com06_DDto99 so it is compared in the same string
                ' form that SEIQ_KAKUTEI_YMD holds.
                stbSQL.AppendLine(" M32.SEIQ_KAKUTEI_YMD = '" & Com06_DDto99(txtKakuteuYmd.Text) & "' AND ")
            End If

            '締区分
            stbSQL.AppendLine(" M32.SIME_TYPE = " & CInt(m_nSimeType) & " AND ")

            '得意先分類
            If Trim(txtTokskBnr.Text) <> "" Then
                stbSQL.AppendLine(" M32.TOKSK_BNR_CD1 = '" & Com06_ForSql(txtTokskBnr.Text, False) & "' AND ")
            End If

            '請求先事業所
            If Trim(CStr(cboJigyou.SelectedItem.Tag)) <> "" Then
                ' The jigyou filter uses the selected item's Tag, trimmed, and the filter is left
                ' out when the Tag is blank.
                stbSQL.AppendLine(" M32.JIGYOU_CD = '" & Trim(CStr(cboJigyou.SelectedItem.Tag)) & "' AND ")
            End If

            '請求先営業担当者
            If Trim(txtTanCd.Text) <> "" Then
                stbSQL.AppendLine(" M32.EIG_TNT_CD = '" & Com06_ForSql(txtTanCd.Text, False) & "' AND ")
            End If

            '入金グループ
            If Trim(cboNyukinGrpKbn.SelectedItem.Text) <> "" Then
                ' The payment-group filter uses the selected item's display Text, not its Tag,
                ' unlike the jigyou combo.
                stbSQL.AppendLine(" M32.NYUKIN_GRP_KBN = '" & Com06_ForSql(cboNyukinGrpKbn.SelectedItem.Text.Trim, False) & "' AND ")
            End If

            '得意先区分1～5
            If Trim(txtTokskKbn1.Text) <> "" Then
                stbSQL.AppendLine(" M32.TOKSK_KBN1 = '" & Com06_ForSql(txtTokskKbn1.Text, False) & "' AND ")
            End If

            If Trim(txtTokskKbn2.Text) <> "" Then
                stbSQL.AppendLine(" M32.TOKSK_KBN2 = '" & Com06_ForSql(txtTokskKbn2.Text, False) & "' AND ")
            End If

            If Trim(txtTokskKbn3.Text) <> "" Then
                stbSQL.AppendLine(" M32.TOKSK_KBN3 = '" & Com06_ForSql(txtTokskKbn3.Text, False) & "' AND ")
            End If

            If Trim(txtTokskKbn4.Text) <> "" Then
                stbSQL.AppendLine(" M32.TOKSK_KBN4 = '" & Com06_ForSql(txtTokskKbn4.Text, False) & "' AND ")
            End If

            If Trim(txtTokskKbn5.Text) <> "" Then
                ' Empty category boxes add no condition, so with every optional box empty the
                ' query is limited only by the fixed conditions, the closing type and the company
                ' code.
                stbSQL.AppendLine(" M32.TOKSK_KBN5 = '" & Com06_ForSql(txtTokskKbn5.Text, False) & "' AND ")
            End If

            '会社ｺｰﾄﾞ
            stbSQL.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")

            '-----------------------------------
            'ORDER BY設定
            '-----------------------------------
            stbSQL.AppendLine("ORDER BY M32.TOKSK_CD  ")

            'SQL文のセット
            PO_Sql = stbSQL.ToString


            ' ORDER BY TOKSK_CD gives rows in code order, which is the order SpdDataSetting writes
            ' them to the sheet.
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Copies the first table of the result into the sheet as strings, one sheet row per data row,
    ''' in the column order set by colIdx.
    ''' </summary>
    Private Function SpdDataSetting(ByVal PI_ds As Data.DataSet, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "SpdDataSetting"
        SpdDataSetting = -255

        Try
            PO_ErrMsg = ""

            ' Only Tables(0) is read; the query in MakeSqlRead produces a single result set.
            Dim dtTmp As Data.DataTable = PI_ds.Tables(0)


            ' The row count is set before the cells are written, so each SetCellValue_String call
            ' targets a row that already exists.
            spd1_Main.RowCount = dtTmp.Rows.Count

            For intRow As Integer = 0 To dtTmp.Rows.Count - 1

                'データの設定
                SpdComm.SetCellValue_String(spd1_Main,
                                            intRow,
                                            CInt(colIdx.SEQSK_CD),
                                            dtTmp.Rows(intRow)("SEQSK_CD").ToString, False)

                SpdComm.SetCellValue_String(spd1_Main,
                                            intRow,
                                            CInt(colIdx.SEQSK_NM1),
                                            dtTmp.Rows(intRow)("TOKSK_NM1").ToString, False)

                SpdComm.SetCellValue_String(spd1_Main,
                                            intRow,
                                            CInt(colIdx.SEQSK_NM2),
                                            dtTmp.Rows(intRow)("TOKSK_NM2").ToString, False)

                ' Both date columns are stored in the database form. Com06_99toDD converts them
                ' and Com06_DayFmt formats them for display, and spdMain_CellDoubleClick later
                ' reverses this for SEIQ_KAKUTEI_YMD.
                SpdComm.SetCellValue_String(spd1_Main,
                                            intRow,
                                            CInt(colIdx.SEIQ_KAKUTEI_YMD),
                                            Com06_DayFmt(
                                                Com06_99toDD(
                                                    dtTmp.Rows(intRow)("SEIQ_KAKUTEI_YMD").ToString)), False)

                SpdComm.SetCellValue_String(spd1_Main,
                                            intRow,
                                            CInt(colIdx.SEIQ_SIM_YMD),
                                            Com06_DayFmt(Com06_99toDD(dtTmp.Rows(intRow)("SEIQ_SIM_YMD").ToString)), False)

                SpdComm.SetCellValue_String(spd1_Main,
                                            intRow,
                                            CInt(colIdx.SIME_TIME),
                                            dtTmp.Rows(intRow)("SIME_TIME").ToString, False)

            Next

            dtTmp = Nothing

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' Offers to move the double-clicked customer's confirmation date back to the latest earlier
    ''' closing date. It collects candidate closing dates, sorts them, picks the newest, asks the
    ''' user, and on Yes locks and updates the master row in one transaction. A successful update
    ''' returns to Joken mode.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick

        Dim intRet As Integer
        Dim strErrMsg As String = ""
        Dim strSeqskCd As String = ""
        Dim strSeqskNm As String = ""
        Dim strTaisyouKakuteiYmd As String = ""

        Dim stTokskInfo As New typTokskInfo
        Dim strUriSimeYmd As String = ""
        Dim lstAllSimeYmd As New List(Of String)
        Dim strCandidateYmd As String = ""

        Dim blnTransStart As Boolean = False

        Try
            '請求先コード
            strSeqskCd = Trim(spd1.ActiveSheet.Cells(e.Row, CInt(colIdx.SEQSK_CD)).Text)
            strSeqskNm = Trim(spd1.ActiveSheet.Cells(e.Row, CInt(colIdx.SEQSK_NM1)).Text) & "  " &
                            Trim(spd1.ActiveSheet.Cells(e.Row, CInt(colIdx.SEQSK_NM2)).Text)
            strTaisyouKakuteiYmd = Trim(spd1.ActiveSheet.Cells(e.Row, CInt(colIdx.SEIQ_KAKUTEI_YMD)).Text)
            ' Removing "/" and applying Com06_DDto99 reverses the display formatting, giving an
            ' 8-character yyyyMMdd string that can be compared lexically with the other
            ' candidates.
            strTaisyouKakuteiYmd = strTaisyouKakuteiYmd.Replace("/", "")
            strTaisyouKakuteiYmd = Com06_DDto99(strTaisyouKakuteiYmd)

            'マスタ情報を取得
            intRet = GetSeqskInfo(strSeqskCd, stTokskInfo, strErrMsg)
            ' A nonzero result ends the handler. GetSeqskInfo's code 15 carries no message, so a
            ' customer missing from the master ends it silently.
            If intRet <> 0 Then
                Exit Sub
            End If

            '次回締め処理予定日の取得
            intRet = GetUriSimeYmd(strSeqskCd, strTaisyouKakuteiYmd, strUriSimeYmd, strErrMsg)
            ' The result is the latest sales-header closing date strictly before the confirmation
            ' date; when none exists the call still returns 0 with an empty date.
            If intRet <> 0 Then
                Exit Sub
            End If

            'すべての締め日の候補をリスト化
            lstAllSimeYmd.Clear()
            ' Every candidate is an 8-character yyyyMMdd string, so plain string order is date
            ' order. The day code 99 sorts after every real day of the same month.
            Select Case stTokskInfo.SIME_TYPE
                Case FKDef.genmSimeType.Tuki
                    '月締めの場合

                    If stTokskInfo.SIME_YMD1 <> 0 Then
                        ' Same-month candidate: the confirmation date's yyyyMM plus the closing
                        ' day padded to 2 digits. With day 10 and a confirmation on day 15,
                        ' YYYYMM10 is earlier and is used as is.
                        strCandidateYmd = CStr(strTaisyouKakuteiYmd.Substring(0, 6) & CStr(stTokskInfo.SIME_YMD1).PadLeft(2, "0"c))
                        '指定された締め日が未来なら、締め日候補ではない。
                        If strCandidateYmd < strTaisyouKakuteiYmd Then
                            ' Only a same-month date strictly before the confirmation date is
                            ' taken; a date equal to it counts as not earlier.
                            lstAllSimeYmd.Add(strCandidateYmd)
                        Else
                            ' Otherwise the previous month is used. AddMonths(-1) clamps day 31 to
                            ' the previous month's last day, but only its yyyyMM part is kept, so
                            ' the clamping has no effect. With day 20 and a confirmation on day
                            ' 15, this gives the previous month's day 20.
                            If stTokskInfo.SIME_YMD1 = 99 Then
                                '末日締めの場合は、１か月前の末日
                                lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & "99")
                            Else
                                ' Because YYYYMM99 is never less than a real date of the same
                                ' month, closing day 99 always ends up in the branch above, as the
                                ' previous month's YYYYMM99.
                                lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & CStr(stTokskInfo.SIME_YMD1).PadLeft(2, "0"c))
                            End If
                        End If

                    End If
                    ' Second closing day, handled exactly like the first: same month if strictly
                    ' earlier, otherwise previous month.
                    If stTokskInfo.SIME_YMD2 <> 0 Then
                        strCandidateYmd = CStr(strTaisyouKakuteiYmd.Substring(0, 6) & CStr(stTokskInfo.SIME_YMD2).PadLeft(2, "0"c))
                        '指定された締め日が未来なら、締め日候補ではない。
                        If strCandidateYmd < strTaisyouKakuteiYmd Then
                            lstAllSimeYmd.Add(strCandidateYmd)
                        Else
                            If stTokskInfo.SIME_YMD2 = 99 Then
                                '末日締めの場合は、１か月前の末日
                                lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & "99")
                            Else
                                lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & CStr(stTokskInfo.SIME_YMD2).PadLeft(2, "0"c))
                            End If
                        End If
                    End If
                    ' Third closing day, handled the same way. Slots that hold 0 add nothing, so
                    ' the monthly branch adds between zero and three candidates.
                    If stTokskInfo.SIME_YMD3 <> 0 Then
                        strCandidateYmd = CStr(strTaisyouKakuteiYmd.Substring(0, 6) & CStr(stTokskInfo.SIME_YMD3).PadLeft(2, "0"c))
                        '指定された締め日が未来なら、締め日候補ではない。
                        If strCandidateYmd < strTaisyouKakuteiYmd Then
                            lstAllSimeYmd.Add(strCandidateYmd)
                        Else
                            If stTokskInfo.SIME_YMD3 = 99 Then
                                '末日締めの場合は、１か月前の末日
                                lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & "99")
                            Else
                                lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & CStr(stTokskInfo.SIME_YMD3).PadLeft(2, "0"c))
                            End If
                        End If
                    End If

                ' A Syu customer gets a single candidate, seven days before the confirmation date;
                ' for example day 15 gives day 8 of the same month. AddDays crosses month and year
                ' boundaries correctly.
                Case FKDef.genmSimeType.Syu
                    '週締めの場合
                    ' 週間隔
                    lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddDays(-7).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)))
            End Select

            ' 中間決算月日
            '月締め/週締めに限らず、「指定された締め日が未来なら、締め日候補ではない。」
            If Trim(stTokskInfo.CHUKET_MD) <> "" Then
                ' The interim settlement candidate is the confirmation year plus the stored MMDD.
                ' It is kept only if strictly earlier; otherwise the branch below adds a date
                ' derived from the confirmation date moved back one year.
                strCandidateYmd = CStr(strTaisyouKakuteiYmd.Substring(0, 4) & stTokskInfo.CHUKET_MD)
                '指定された締め日が未来なら、締め日候補ではない。
                If strCandidateYmd < strTaisyouKakuteiYmd Then
                    lstAllSimeYmd.Add(strCandidateYmd)
                Else
                    ' Substring(2, 2) needs a trimmed value of at least 4 characters; a shorter
                    ' one throws, and the catch turns that into a message with no update.
                    If Trim(stTokskInfo.CHUKET_MD).Substring(2, 2) = "99" Then
                        '中間末日締めの場合は、１年前の末日
                        lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddYears(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & "99")
                    Else
                        lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddYears(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)))
                    End If

                End If
            End If
            ' 本決算月日
            If Trim(stTokskInfo.HONKET_MD) <> "" Then
                strCandidateYmd = CStr(strTaisyouKakuteiYmd.Substring(0, 4) & stTokskInfo.HONKET_MD)
                '指定された締め日が未来なら、締め日候補ではない。
                If strCandidateYmd < strTaisyouKakuteiYmd Then
                    lstAllSimeYmd.Add(strCandidateYmd)
                Else
                    If Trim(stTokskInfo.HONKET_MD).Substring(2, 2) = "99" Then
                        '本決算末日締めの場合は、１年前の末日
                        lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddYears(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)).Substring(0, 6) & "99")
                    Else
                        lstAllSimeYmd.Add(Com06_DDto99(Com06_ToDate(Com06_99toDD(strTaisyouKakuteiYmd), Com06.DATESTR_TYPE.YMD).AddYears(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)))
                    End If

                End If
            End If

            ' The sales-header date is added last. Sort then Reverse puts the candidates in
            ' descending order, so index 0 is the newest: for example 20, 08 and 15 of one month
            ' give the 20th.
            lstAllSimeYmd.Add(Com06_DDto99(strUriSimeYmd))

            'リストを新しい順に並べる
            lstAllSimeYmd.Sort()
            '最新が先頭に来る
            lstAllSimeYmd.Reverse()

            '締切日候補のうち最新の物を設定するべき値としてセットする。
            strUriSimeYmd = lstAllSimeYmd(0)

            ' The default button is No (Button2), so pressing Enter does not change the master.
            ' Nothing is written unless Yes is chosen.
            If MessageBox.Show(
                "請求先 " & strSeqskNm & " (ｺｰﾄﾞ：" & strSeqskCd & ")は " & vbCrLf &
                Com06_DayFmt(Com06_99toDD(strTaisyouKakuteiYmd)) & " で請求確定済みです" & vbCrLf &
                "請求確定日を 前回締日 " & Com06_DayFmt(Com06_99toDD(strUriSimeYmd)) & " に戻しますか？",
                C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' The log records the target code and the new date in display form before the
                ' transaction starts, so declined prompts are not logged but failed updates are.
                FK01_WriteOpeLog("確定済実行", "請求確定日を戻す, 対象請求先コード: " & strSeqskCd & ", 変更後確定日: " & Com06_99toDD(strUriSimeYmd))

                Dim strKoushinbi As String
                ' Server time, not the client clock, is read once and passed to Update_M32_TOKSK.
                strKoushinbi = gcnnMain.GetSvrTime(False)

                'トランザクション開始
                If gcnnMain.BeginTrans <> 0 Then
                    strErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Sub
                End If
                ' From here on blnTransStart makes Finally roll back on every exit that does not
                ' reach Commit.
                blnTransStart = True

                'TOK_MST-Lock
                intRet = FRM_LU13_001.Lock_M32_TOKSK(strSeqskCd, False, strErrMsg)
                ' Result 100 means the row could not be locked. A skip notice is shown and
                ' strErrMsg is cleared so Finally does not show a second message; the open
                ' transaction is still rolled back in Finally.
                If intRet = 100 Then
                    strErrMsg = strErrMsg & vbCrLf & strSeqskNm & "の確定処理をスキップします"
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK)
                    strErrMsg = ""
                    Exit Sub
                ElseIf intRet <> 0 Then
                    ' Any other nonzero lock result keeps its message, which Finally shows after
                    ' the rollback.
                    Exit Sub
                End If

                '最終請求確定日更新
                intRet = FRM_LU13_001.Update_M32_TOKSK(strSeqskCd, strUriSimeYmd, strKoushinbi, strErrMsg)
                If intRet <> 0 Then
                    Exit Sub
                End If

                ' Commit comes only after both the lock and the update returned 0.
                gcnnMain.Commit()
                ' Clearing the flag right after Commit stops Finally from rolling back committed
                ' work.
                blnTransStart = False

                ' Joken mode hides the result grid, whose row now shows the old confirmation date,
                ' until the next search.
                SubChangeMode(MyMode.Joken)

            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            ' Rollback runs before the error message, so the master row is never left locked while
            ' the dialog is waiting.
            If blnTransStart Then
                gcnnMain.RollBack()
                blnTransStart = False
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "請求確定処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads the closing settings of one customer (by TOKSK_CD and company code) into PO_TokskInfo.
    ''' No matching row returns 15 with no message; other read errors return -255 with a message.
    ''' </summary>
    Private Function GetSeqskInfo(ByVal PI_TokskCd As String, ByRef PO_TokskInfo As typTokskInfo, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetSeqskInfo"

        Dim Ret As Com01Def.Com01Err

        Dim stbSql As New Text.StringBuilder            'SQL文
        Dim dsTokskInfo As Data.DataSet = Nothing       'データセット
        GetSeqskInfo = -255

        Try
            PO_ErrMsg = ""
            ' The structure is reset first, so every failure path leaves the defaults from
            ' Initialize rather than values from an earlier call.
            PO_TokskInfo.Initialize()

            ' sqlの初期化
            stbSql.Length = 0

            stbSql.AppendLine("SELECT ")
            stbSql.AppendLine("SIME_TYPE, ")
            stbSql.AppendLine("SIME_YMD1, ")
            stbSql.AppendLine("SIME_YMD2, ")
            stbSql.AppendLine("SIME_YMD3, ")
            stbSql.AppendLine("CHUKET_MD, ")
            stbSql.AppendLine("HONKET_MD ")
            stbSql.AppendLine("FROM M32_TOKSK ")
            stbSql.AppendLine("WHERE  ")

            ' The code goes through Com06_ForSql before being placed between quotes, as in
            ' MakeSqlRead.
            stbSql.AppendLine("TOKSK_CD ='" & Com06_ForSql(PI_TokskCd, False) & "' AND  ")

            '会社ｺｰﾄﾞ
            stbSql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")

            'データセットのインスタンス
            dsTokskInfo = New Data.DataSet

            Ret = gcnnMain.ExecuteAdapter(stbSql.ToString, dsTokskInfo, "")

            If Ret <> 0 Then
                ' Inv means no matching row; 15 without a message makes the caller stop quietly.
                If Ret = Com01Def.Com01Err.Inv Then
                    GetSeqskInfo = 15
                    Exit Function
                End If
                PO_ErrMsg = "得意先マスタの締め切情報の読み込みに失敗しました。"
                Exit Function
            End If

            ' Only the first row is used. A NULL in any column makes CType, CInt or CStr throw,
            ' which the catch turns into a message.
            PO_TokskInfo.SIME_TYPE = CType(dsTokskInfo.Tables(0).Rows(0)("SIME_TYPE"), FKDef.genmSimeType)
            PO_TokskInfo.SIME_YMD1 = CInt(dsTokskInfo.Tables(0).Rows(0)("SIME_YMD1"))
            PO_TokskInfo.SIME_YMD2 = CInt(dsTokskInfo.Tables(0).Rows(0)("SIME_YMD2"))
            PO_TokskInfo.SIME_YMD3 = CInt(dsTokskInfo.Tables(0).Rows(0)("SIME_YMD3"))
            PO_TokskInfo.CHUKET_MD = CStr(dsTokskInfo.Tables(0).Rows(0)("CHUKET_MD"))
            PO_TokskInfo.HONKET_MD = CStr(dsTokskInfo.Tables(0).Rows(0)("HONKET_MD"))

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            Try
                'データセットの開放
                If Not dsTokskInfo Is Nothing Then
                    dsTokskInfo.Dispose()
                    dsTokskInfo = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Finds the most recent SIME_YMD in the sales headers for this billing code and company that
    ''' is strictly earlier than PI_KaikuteiYmd. Finding no row counts as success and leaves
    ''' PO_UriSimeYmd empty.
    ''' </summary>
    Private Function GetUriSimeYmd(ByVal PI_SeqskCd As String, ByVal PI_KaikuteiYmd As String, ByRef PO_UriSimeYmd As String, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "GetUriSimeYmd"

        Dim Ret As Com01Def.Com01Err

        Dim stbSql As New Text.StringBuilder            'SQL文
        Dim dsUriSimeYmd As Data.DataSet = Nothing       'データセット
        GetUriSimeYmd = -255

        Try
            PO_ErrMsg = ""

            ' sqlの初期化
            stbSql.Length = 0

            ' TOP 1 combined with ORDER BY SIME_YMD DESC returns exactly the latest qualifying
            ' date.
            stbSql.AppendLine("SELECT TOP 1 ")
            stbSql.AppendLine("SIME_YMD ")
            stbSql.AppendLine("FROM D11_URI_HD ")
            stbSql.AppendLine("WHERE  ")
            ' The comparison is "<", so a closing date equal to the confirmation date is never
            ' returned. PI_KaikuteiYmd must already be in the stored string form, which the caller
            ' produces with Com06_DDto99.
            stbSql.AppendLine("SIME_YMD <'" & Com06_ForSql(PI_KaikuteiYmd, False) & "' AND  ")
            stbSql.AppendLine("SEQSK_CD ='" & Com06_ForSql(PI_SeqskCd, False) & "' AND  ")
            '会社ｺｰﾄﾞ
            stbSql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            stbSql.AppendLine("ORDER BY SIME_YMD DESC  ")

            'データセットのインスタンス
            dsUriSimeYmd = New Data.DataSet

            Ret = gcnnMain.ExecuteAdapter(stbSql.ToString, dsUriSimeYmd, "")

            If Ret <> 0 Then
                ' Unlike GetSeqskInfo, Inv here is not an error: the output is cleared and 0 is
                ' returned, so the candidate list relies on the master settings.
                If Ret = Com01Def.Com01Err.Inv Then
                    GetUriSimeYmd = 0
                    PO_UriSimeYmd = ""
                    Exit Function
                End If
                PO_ErrMsg = "売上データの読み込みに失敗しました。"
                Exit Function
            End If

            ' The value is read with CStr from the first row; a NULL SIME_YMD throws and is
            ' reported through the catch.
            PO_UriSimeYmd = CStr(dsUriSimeYmd.Tables(0).Rows(0)("SIME_YMD"))

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString() & vbNewLine & st.GetMethod.Name
        Finally
            Try
                'データセットの開放
                If Not dsUriSimeYmd Is Nothing Then
                    dsUriSimeYmd.Dispose()
                    dsUriSimeYmd = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

End Class
