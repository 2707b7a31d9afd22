' Runs a budget registration screen. The user picks a master type, sales or gross profit, a
' settlement date, a code range and business sites, then presses display or previous-year copy.
' SubModeKakutei checks the keys, writes an operation log, disables the form and starts
' bgWorkerHyoji. DoWork reads the controls on the UI thread and fetches budget rows into
' m_ysnData. RunWorkerCompleted fills spdMaster, re-enables the form and switches modes through
' SubChangeMode. A floating numeric editor is laid over editable amount cells; ShowEditor,
' SetEditor, ResizeEditor and HideEditor share m_curRow, m_curCol and m_curEditor, and HideEditor
' writes the edited value back before the editor is hidden.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class BudgetRegistrationForm
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>
    ''' Text style applied by RunWorkerCompleted to every column from 1 onward, before the numeric
    ''' columns are overridden with the integer style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"        'CellStyle設定の名前
    ''' <summary>
    ''' Integer style later applied to the year total column (6) and the twelve monthly columns (7
    ''' to 18).
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"        'CellStyle設定の名前
#End Region

#Region "変数定義"

#End Region

#Region "コントロール定義"
#End Region

#Region "モード定義"
    ''' <summary>
    ''' Sets which controls and function keys are usable for the given mode; only InitErr, Init,
    ''' Kakutei and KakuteiChangeed are handled.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim L_sErrMsg As String = ""

        Try

            Select Case PI_Mode
                ' Initialization failed: the whole input panel is hidden and F5 to F11 are
                ' disabled.
                Case MyMode.InitErr
                    pnl1.Visible = False

                    'ファンクションボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Key entry state: the list is hidden and every key input is editable again; the
                ' display and copy buttons are enabled only with update or display authority.
                Case MyMode.Init
                    pnl1.Visible = True
                    pnlItiran.Visible = False

                    pnlTaisyo.BackColor = Me.BackColor
                    radYosanToksk.Enabled = True
                    radYosanHin.Enabled = True
                    radYosanTanto.Enabled = True

                    pnlUriAra.BackColor = Me.BackColor
                    radUri.Enabled = True
                    radAra.Enabled = True

                    cboSetlYmd.ReadOnly = False
                    txtTaisyoCdFr.ReadOnly = False
                    txtTaisyoCdTo.ReadOnly = False
                    cboJigyo.ReadOnly = False

                    chkJogaiAllZero.Enabled = True
                    chkJogaiAllZero.BackColor = Me.BackColor
                    chkSiyoOn.Enabled = True
                    chkSiyoOn.BackColor = Me.BackColor
                    cboJigyo_Yosan.ReadOnly = False

                    If m_kengenUpd Or m_kengenHyj Then
                        btnKakutei.Enabled = True
                        btnZenCopy.Enabled = True
                    End If

                    'ファンクションボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Displayed state: key inputs are locked and greyed so the list stays tied to the
                ' keys it was fetched with; F6 and F9 are usable, F10 needs display authority, and
                ' F5 stays off until a change is made.
                Case MyMode.Kakutei
                    pnlTaisyo.BackColor = CtlDef.lockedBackColor
                    radYosanToksk.Enabled = False
                    radYosanHin.Enabled = False
                    radYosanTanto.Enabled = False

                    pnlUriAra.BackColor = CtlDef.lockedBackColor
                    radUri.Enabled = False
                    radAra.Enabled = False

                    cboSetlYmd.ReadOnly = True

                    txtTaisyoCdFr.ReadOnly = True
                    txtTaisyoCdTo.ReadOnly = True
                    cboJigyo.ReadOnly = True

                    chkJogaiAllZero.Enabled = False
                    chkJogaiAllZero.BackColor = CtlDef.lockedBackColor
                    chkSiyoOn.Enabled = False
                    chkSiyoOn.BackColor = CtlDef.lockedBackColor

                    cboJigyo_Yosan.ReadOnly = True

                    btnKakutei.Enabled = False
                    btnZenCopy.Enabled = False

                    'ファンクションボタン設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    pnlItiran.Visible = True

                    Me.ActiveControl = spdMaster

                ' Changes only F5 (enabled with update authority); every other control keeps the
                ' state Kakutei left it in.
                Case MyMode.KakuteiChangeed
                    If m_kengenUpd Then
                        'ファンクションボタン設定
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        'ファンクションボタン設定
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                Case Else
                    ' Case Else only builds a message; m_mode is still assigned below and the
                    ' message is shown by the Finally block.
                    L_sErrMsg = "入力パラメータが不正です。PI_Mode = " + CStr(PI_Mode)

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name; the same pattern is used in every handler below.
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            L_sErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      + sFrame.GetMethod.Name
        Finally
            ' Errors are reported here instead of being rethrown, so callers continue after a
            ' failure.
            If L_sErrMsg <> "" Then
                MessageBox.Show(L_sErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "各種ボタン押下処理"
    Private Sub btnKakutei_Click(sender As Object, e As EventArgs) Handles btnKakutei.Click
        ' Clears copy mode so the worker queries the selected settlement date itself.
        m_OnCopyMode = False
        SubModeKakutei()
    End Sub

    Private Sub SubModeKakutei()

        ' L_MsgTaisyoUriAra records that the worker was started; while it is True the Finally
        ' block leaves the form disabled, and RunWorkerCompleted re-enables it.
        Dim L_sErrMsg As String = ""
        Dim L_MsgTaisyoUriAra As Boolean = False

        Try
            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '***********************
            'キーのエラーチェック
            '***********************
            If FncErrCheck_Key() <> 0 Then
                ' Exit Sub still runs Finally; the flag is still False there, so the form is
                ' re-enabled and the animation stopped.
                Exit Sub
            End If

            'ログ記録
            If True Then

                Dim L_OpeLog As String = ""
                Dim L_Wark As Boolean

                ' Select Case True picks the first Case whose Checked value is True, so the label
                ' of the checked radio button is appended; nothing is appended if none is checked.
                L_Wark = True
                Select Case L_Wark
                    Case radYosanToksk.Checked
                        L_OpeLog += "対象マスタ: 得意先予算, "
                    Case radYosanTanto.Checked
                        L_OpeLog += "対象マスタ: 担当者予算, "
                    Case radYosanHin.Checked
                        L_OpeLog += "対象マスタ: 商品予算, "
                End Select

                L_Wark = True
                Select Case L_Wark
                    Case radUri.Checked
                        L_OpeLog += "売上, "
                    Case radAra.Checked
                        L_OpeLog += "粗利, "
                End Select

                ' Example log text: "対象マスタ: 得意先予算, 売上, 決算年月日: " followed by the combo text, then
                ' ", 事業所名: " and the site name.
                L_OpeLog += "決算年月日: " + cboSetlYmd.Text
                L_OpeLog += ", 事業所名: " + cboJigyo.Text

                FK01_WriteOpeLog("表示", L_OpeLog)

            End If

            ' Relies on the combo items being in the same order as the rows of Tables(0); this row
            ' later supplies MON_SIMYMD_1 to MON_SIMYMD_12 for the month headings.
            m_drHanbNdo = m_dsHanbNdo.Tables(0).Rows(Me.cboSetlYmd.SelectedIndex)

            '*********************
            'マスタ一覧へデータ設定
            '*********************
            'bgWorkerHyojiを開始する
            L_MsgTaisyoUriAra = True
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            L_sErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      + sFrame.GetMethod.Name
        Finally
            If L_sErrMsg <> "" Then
                MessageBox.Show(L_sErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If L_MsgTaisyoUriAra = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    Private Sub btnZenCopy_Click(sender As Object, e As EventArgs) Handles btnZenCopy.Click
        ' Copy mode fetches the previous year's budgets, and RunWorkerCompleted marks every row as
        ' changed.
        m_OnCopyMode = True
        SubModeKakutei()
    End Sub
#End Region

#Region "バックグラウンド処理"
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        ' Runs on the worker thread; e.Result stays -255 on any failure and becomes 0 only on
        ' success, which RunWorkerCompleted tests with < 0.
        Dim L_sErrMsg As String = ""

        Try
            '  e.Result に既定値を設定
            e.Result = -255

            Dim L_iRtn As Integer = -255
            Dim L_bToksk As Boolean = False
            Dim L_bTanto As Boolean = False

            ' Invoke runs the lambda on the UI thread and waits for it, so the conditions and
            ' L_bToksk/L_bTanto are set before the branch below reads them.
            Me.Invoke(New MethodInvoker(Sub()
            With m_clsYsn.m_Joken
                .Initialize()

                ' Example: "2024/03/31" gives year 2024, which becomes 2023, and month part
                ' "0331", so SetlYmd is "20230331".
                If m_OnCopyMode Then
                    '全行複写の場合は決算年月を１年前とする
                    Dim iWorkYear As Integer = CInt(Microsoft.VisualBasic.Left(cboSetlYmd.SelectedItem.Text, 4))
                    Dim sWorkMonth As String = Mid(Replace(cboSetlYmd.SelectedItem.Text, "/", ""), 5)
                    iWorkYear = iWorkYear - 1
                    .SetlYmd = CStr(iWorkYear) & sWorkMonth
                Else
                    ' Only the slashes are removed: "2024/03/31" becomes "20240331".
                    .SetlYmd = Replace(cboSetlYmd.SelectedItem.Text, "/", "")
                End If


                .CodeFrom = txtTaisyoCdFr.Text
                .CodeTo = txtTaisyoCdTo.Text
                .BusinessCode = CStr(cboJigyo.SelectedItem.Tag).Trim()
                .IsNeedUriYsn = radUri.Checked
                .IsNeedAraYsn = radAra.Checked
                .IsJogaiAll0 = chkJogaiAllZero.Checked
                .OnlySiyoOn = chkSiyoOn.Checked
                .yosanJigyouCd = CStr(cboJigyo_Yosan.SelectedItem.Tag).Trim()

            End With
                                            L_bToksk = radYosanToksk.Checked
                                            L_bTanto = radYosanTanto.Checked
                                        End Sub))

            ' Customer and staff budgets are chosen explicitly; any other state falls back to
            ' product budgets. Each branch fills m_ysnData through GetYsn.
            If L_bToksk Then
                m_clsYsn.m_Joken.Taisyo = BudgetMaster.enmYsnType.toksk
                L_iRtn = m_clsYsn.GetYsn(m_ysnData, L_sErrMsg)
            ElseIf L_bTanto Then
                m_clsYsn.m_Joken.Taisyo = BudgetMaster.enmYsnType.tanto
                L_iRtn = m_clsYsn.GetYsn(m_ysnData, L_sErrMsg)
            Else
                m_clsYsn.m_Joken.Taisyo = BudgetMaster.enmYsnType.Product
                L_iRtn = m_clsYsn.GetYsn(m_ysnData, L_sErrMsg)
            End If

            ' On a negative return e.Result stays -255; any text GetYsn put in L_sErrMsg is shown
            ' by the Finally block.
            If L_iRtn < 0 Then

                Exit Sub
            End If

            '  e.Result に成功を表す値を設定
            e.Result = 0

        Catch ex As Exception
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            L_sErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      + sFrame.GetMethod.Name
        Finally

            If L_sErrMsg <> "" Then
                MessageBox.Show(L_sErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, _
                                    ByVal e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. A failure returns to the top screen, no rows returns to
    ''' key entry, and otherwise the grid is filled and the mode becomes Kakutei.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, _
                                       ByVal e As RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim L_sErrMsg As String = ""

        Try
            Dim L_iRow As Integer
            Dim L_Sheet As FarPoint.Win.Spread.SheetView

            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                Call FK01_FncToTopGamenEx(Me.Handle, L_sErrMsg)
                Exit Sub
            End If

            ' Reverting to Init keeps the key inputs editable so the user can change the
            ' conditions and retry.
            If m_ysnData.Count = 0 Then
                'メッセージを表示
                MessageBox.Show("表示するデータはありません", "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.Init)
                Exit Sub
            End If

            '*********************
            'マスタ一覧へデータ設定
            '*********************
            L_Sheet = spdMaster.ActiveSheet
            ' One grid row per fetched budget record, in the order GetYsn returned them.
            L_Sheet.RowCount = m_ysnData.Count

            '列見出し設定
            For L_iRow = 1 To 12 ' カラム数 = 月数
                ' Columns 7 to 18 are months 1 to 12 of the fiscal year; the label uses characters
                ' 5 and 6 of the period date, so "20240430" gives "04", then 4, then "4月度". A
                ' blank date gives the label " ", which later marks the column as unused.
                If Trim(m_drHanbNdo("MON_SIMYMD_" + CStr(L_iRow))) <> "" Then
                    Dim L_Month As String
                    Dim L_Month_Int As Integer
                    L_Month = Mid(m_drHanbNdo("MON_SIMYMD_" + CStr(L_iRow)), 5, 2)
                    L_Month_Int = CInt(L_Month)
                    L_Sheet.Columns(7 + L_iRow - 1).Label = CStr(L_Month_Int) + "月度"
                Else
                    L_Sheet.Columns(7 + L_iRow - 1).Label = " "
                End If
            Next

            ' Order matters: the whole range gets the text style first, then the amount columns
            ' are overwritten with the integer style.
            L_Sheet.Cells(0, 1, L_Sheet.RowCount - 1, L_Sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            L_Sheet.Cells(0, 6, L_Sheet.RowCount - 1, 6).StyleName = C_STYLENAME_INTEGER
            L_Sheet.Cells(0, 7, L_Sheet.RowCount - 1, 18).StyleName = C_STYLENAME_INTEGER

            ' Column layout: 0 change flag, 1 code, 2 name, 3 specification, 4 parent name, 5
            ' sales/profit flag, 6 year total, 7 to 18 months, 19 CNTER.
            For L_iRow = 0 To m_ysnData.Count - 1

                L_Sheet.Cells(L_iRow, 1).Text = Trim(m_ysnData(L_iRow).Code)
                L_Sheet.Cells(L_iRow, 2).Text = Trim(m_ysnData(L_iRow).Remark)
                L_Sheet.Cells(L_iRow, 3).Text = Trim(m_ysnData(L_iRow).Specification)

                ' Customer mode: a row whose parent code differs shows the parent name. A row that
                ' is its own parent shows " " when it is the first row or the row above is not "
                ' ", and shows a full-width space when the row above is " ".
                If radYosanToksk.Checked Then
                    'スプレッド項目4(得意先マスタ略称)の設定
                    If Trim(m_ysnData(L_iRow).Code) <> Trim(m_ysnData(L_iRow).ParentCode) Then
                        L_Sheet.Cells(L_iRow, 4).Text = Trim(m_ysnData(L_iRow).ParentRemark)
                    Else
                        '前行の項目4(得意先マスタ略称)の状態に基づいて設定する
                        If L_iRow = 0 Then
                            L_Sheet.Cells(L_iRow, 4).Text = " "
                        ElseIf L_Sheet.Cells(L_iRow - 1, 4).Text = " " Then
                            L_Sheet.Cells(L_iRow, 4).Text = ChrW(&H3000)
                        Else
                            L_Sheet.Cells(L_iRow, 4).Text = " "
                        End If
                    End If

                ElseIf radYosanHin.Checked Then
                    'スプレッド項目3(商品規格)の設定
                    If Trim(m_ysnData(L_iRow).Specification) <> "" Then
                        L_Sheet.Cells(L_iRow, 3).Text = Trim(m_ysnData(L_iRow).Specification)
                    Else
                        '同一の商品コードについては前行の商品規格を設定
                        '但し、前行がnullの場合は前行の状態(項目3(商品規格)がnull:商品名を全角スペース前提、nullなし:商品名を全角2文字前提)に基づいた項目3(商品規格)の設定を行う
                        If L_iRow = 0 Then
                            L_Sheet.Cells(L_iRow, 3).Text = " "
                        ElseIf L_Sheet.Cells(L_iRow, 1).Text = L_Sheet.Cells(L_iRow - 1, 1).Text Then
                            L_Sheet.Cells(L_iRow, 3).Text = L_Sheet.Cells(L_iRow - 1, 3).Text
                        ElseIf L_Sheet.Cells(L_iRow - 1, 3).Text = " " Then
                            L_Sheet.Cells(L_iRow, 3).Text = ChrW(&H3000)
                        Else
                            L_Sheet.Cells(L_iRow, 3).Text = " "
                        End If
                    End If
                End If

                L_Sheet.Cells(L_iRow, 5).Value = m_ysnData(L_iRow).URI_ARA_FL
                L_Sheet.Cells(L_iRow, 6).Value = m_ysnData(L_iRow).YearBudget
                For L_iCol As Integer = 0 To 11
                    ' Months whose heading is " " are left empty.
                    If L_Sheet.Columns(7 + L_iCol).Label = " " Then
                        Continue For
                    End If
                    L_Sheet.Cells(L_iRow, 7 + L_iCol).Value = m_ysnData(L_iRow).MonthlyBudgets(L_iCol)
                Next
                L_Sheet.Cells(L_iRow, 19).Value = m_ysnData(L_iRow).CNTER
            Next

            ' Locking failures leave the grid filled but the mode unchanged; the Finally block
            ' still re-enables the form.
            If SetSpdCellLock(0, L_Sheet.RowCount - 1, L_sErrMsg) < 0 Then
                Exit Sub
            End If

            SetCurrentName(0)

            ' Scrolling to the top-left cell first and then selecting (0, 1) makes the grid open
            ' at its origin; ShowEditor then places the editor on the year total of the first row.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            ShowEditor(0, 6)

            ShowSetumei(0, 6)

            L_Sheet = Nothing

            SubChangeMode(MyMode.Kakutei)

            '全行複写モードの場合、表示された取得結果の内容を全て複写する
            If m_OnCopyMode Then
                For iRow As Integer = 0 To spdMaster.ActiveSheet.RowCount - 1
                    spdMaster.ActiveSheet.Cells(iRow, 0).Value = "1"
                    spdMaster.ActiveSheet.RowHeader.Rows(iRow).BackColor = gcolorChangeRow
                Next
                SubChangeMode(MyMode.KakuteiChangeed)
            End If

        Catch ex As Exception
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            L_sErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      + sFrame.GetMethod.Name
        Finally

            ' Pairs with SubModeKakutei leaving the form disabled; this runs on every path,
            ' including the early exits above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If L_sErrMsg <> "" Then
                MessageBox.Show(L_sErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "スプレッド関連処理"
    ''スプレッドのリサイズEvent
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' Keeps the floating editor aligned with its cell after a width change.
        ResizeEditor()
    End Sub

    ''スプレッドのリサイズEvent
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ' Keeps the floating editor aligned with its cell after a height change.
        ResizeEditor()
    End Sub

    ''スプレッドにフォーカスがあった時
    Private Sub spdMaster_Enter(sender As Object, e As System.EventArgs) Handles spdMaster.Enter
        ' Focus arriving without a mouse press, for example by Tab, is passed to the visible
        ' editor; after a click the spread keeps focus so it can handle the clicked cell.
        If m_SpdMouseDownFlg = False _
            AndAlso m_curEditor IsNot Nothing _
            AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then

            Me.ActiveControl = m_curEditor

        End If
        m_SpdMouseDownFlg = False

        '操作説明を表示
        ShowSetumei(m_curRow, m_curCol)

    End Sub

    ''セルにフォーカスがあった時
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' ShowEditor updates m_curRow itself, so the check below only calls SetCurrentName when
        ' ShowEditor exited before changing it.
        m_SpdMouseDownFlg = False

        ShowEditor(e.Row, e.Column)
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub

    ''スプレッド上のキーイベント
    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''スプレッドのﾌｫｰｶｽが外れた時
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' HideEditor writes the editor value back into the cell being left before the next cell is
        ' entered.
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    ''スプレッドの表示範囲変更
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not move on horizontal scrolling, so the editor is repositioned only
        ' for a scrollable column.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''スプレッドのクリックイベント
    Private Sub spdMaster_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Read by spdMaster_Enter to tell a click apart from keyboard focus; the cell events reset
        ' it.
        m_SpdMouseDownFlg = True

    End Sub

    '' スプレッドの表示範囲変更
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' Frozen rows do not move on vertical scrolling, so the editor is repositioned only for a
        ' scrollable row.
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub
#End Region

#Region "エディタ関連処理"
    ''エディタの表示
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)

        Dim L_sErrMsg As String = ""

        ' Shows the editor for a cell. An out-of-range cell exits at once, leaving the current
        ' cell and editor as they were, and Finally refocuses that editor.
        Try

            '行・列指定が範囲外の場合何もしない
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' Called before m_curRow is updated, so the comparison still sees the previous row.
            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            '同じセルにフォーカスがある場合操作説明は変更しない
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                ' m_curCol and m_curRow must be set before SetEditor, which chooses the editor
                ' from them.
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            'エディタを選択する
            m_curEditor = Nothing


            'スプレッドのアクティブセルを変更する
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Leaves m_curEditor Nothing for locked cells or columns without an editor; the method
            ' then exits and focus goes to the spread.
            SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタに値を設定
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' CDec of an empty cell value gives 0, so a blank amount cell opens with 0 in the
                ' editor.
                CType(m_curEditor, GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' The date editor receives the text with slashes removed, e.g. "2024/03/31"
                ' becomes "20240331".
                CType(m_curEditor, GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            '対象セルの黒枠範囲を取得して、エディタを表示
            Dim rect As Rectangle

            rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' A button covers the cell border (one pixel higher and taller); other editors sit 2
            ' pixels inside it, so an 80x20 cell gives a 76x16 editor.
            If TypeOf m_curEditor Is Button Then
                m_curEditor.Top = rect.Top - 1
                m_curEditor.Left = rect.Left
                m_curEditor.Width = rect.Width
                m_curEditor.Height = rect.Height + 1
            Else
                m_curEditor.Top = rect.Top + 2
                m_curEditor.Left = rect.Left + 2
                m_curEditor.Width = rect.Width - 4
                m_curEditor.Height = rect.Height - 4
            End If

            ' BringToFront keeps the editor drawn above the spread it overlaps.
            m_curEditor.Show()
            m_curEditor.BringToFront()

            'フォーカス設定
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            L_sErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      + sFrame.GetMethod.Name
        Finally
            If L_sErrMsg <> "" Then
                MessageBox.Show(L_sErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs after errors and early exits as well, so focus always ends on the editor if one
            ' is set, otherwise on the spread.
            If m_curEditor IsNot Nothing Then
                'フォーカス設定
                Me.ActiveControl = m_curEditor
            Else
                'フォーカス設定
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub

    'エディタのリサイズ
    Private Sub ResizeEditor()
        ' Uses the same 2-pixel inset as ShowEditor for non-button editors.
        Dim rect As Rectangle

        'カレントセルの黒枠範囲を取得
        rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' A non-positive left or top is treated as the cell being out of view, so the editor is
        ' hidden and its value written back.
        If rect.Left <= 0 Or rect.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If

        If m_curEditor Is Nothing Then
            ' The editor was hidden earlier, for example by scrolling, so it is rebuilt once the
            ' cell is visible again.
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = rect.Top + 2
            m_curEditor.Left = rect.Left + 2
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4
        End If
    End Sub

    'エディタのセット
    Private Sub SetEditor()

        Dim L_bEditable As Boolean

        ' Locked cells never get an editor; among editable cells only columns 6 to 18 (year total
        ' and months) use txtItiranNum, so an editable cell in column 19 still gets none.
        L_bEditable = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)

        If L_bEditable = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case 6 To 18     '金額関連各項目
                m_curEditor = txtItiranNum
            Case Else
                m_curEditor = Nothing   '入力不可

        End Select

    End Sub

    ''エディタの非表示
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' Writes back and hides the editor; it does nothing when no editor is shown, so repeated
        ' calls are harmless.
        Dim L_sErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            CellUpdateFromEditor()

            ''Spreadにフォーカスを設定してから、エディタを非表示にする
            'テキストBoxにフォーカスが有ると Cell.Updateがエラーになる為
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()

            'Spreadにフォーカスを移動する
            If PI_SpdFocus Then
                Me.ActiveControl = spdMaster
            End If

            ' Cleared last so ResizeEditor and spdMaster_Enter see that no editor is shown.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim sFrame As StackFrame = New StackTrace().GetFrame(0)
            L_sErrMsg = ex.Message + vbCrLf + vbCrLf _
                      + sFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      + sFrame.GetMethod.Name
        Finally
            If L_sErrMsg <> "" Then
                MessageBox.Show(L_sErrMsg, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#End Region

End Class
