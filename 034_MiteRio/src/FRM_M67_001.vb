Public Class FRM_M67_001


#Region "コンストラクタ"
    ''' <summary>
    ''' Builds the grid, hides the overlay editors, clears the search fields and restores the last
    ''' used currency from the INI file. If an exception occurs, its message is shown and
    ''' DialogResult is set to Abort. If SetSpdDefine fails, that method has already shown its own
    ''' message, so Exit Try skips the rest of the setup, including the creation of m_clsTukaTnk,
    ''' without setting Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Dim strConfVal As String = ""

        Try

            Me.Text = lblFrmTitle.Text

            m_curEditor = Nothing

            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMeisai.Dock = DockStyle.Fill

            '//Spreadの初期設定
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If

            ' Every read and write of the currency prices in this form goes through this object,
            ' which is built on the shared connection gcnnMain.
            m_clsTukaTnk = New CLS_M67_TukaTnk(gcnnMain)

            ' These three boxes are never shown in place; ShowEditor moves whichever one SetEditor
            ' picks over the active cell, and HideEditor hides it again.
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranStr.Visible = False

            '// GcNumberコントロールの初期化
            With txtItiranNum
                .orgMaxValue = 999999999D
                .orgMinValue = System.Decimal.Zero
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            End With

            '商品
            txtHinCd_Fr.Text = ""
            ' Each code box is emptied and then passed through CdCheck so that its check runs on
            ' the empty value before the form appears.
            txtHinCd_Fr.CdCheck()
            txtHinCd_To.Text = ""
            txtHinCd_To.CdCheck()
            chkSiyoOn.Checked = True
            txtHinNm_Like.Text = ""

            '商品分類
            txtHinBnrCd1.Text = ""
            txtHinBnrCd1.CdCheck()
            txtHinBnrCd2.Text = ""
            txtHinBnrCd2.CdCheck()
            txtHinBnrCd3.Text = ""
            txtHinBnrCd3.CdCheck()
            txtHinBnrCd4.Text = ""
            txtHinBnrCd4.CdCheck()
            txtHinBnrCd5.Text = ""
            txtHinBnrCd5.CdCheck()
            txtHinBnrCd6.Text = ""
            txtHinBnrCd6.CdCheck()
            '通貨
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "TUKA_CD", strConfVal)
            txtTukaCd.Text = strConfVal
            txtTukaCd.CdCheck()

        Catch ex As Exception
            ' StackTrace(0) frame 0 is the method that is running, so the message ends with this
            ' class and method name; every Catch block in the form builds its message the same
            ' way.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "画面イベント処理"
    '****************************************************************************************
    '*  処理概要        : フォームロード時の処理                                            *
    '*  パラメータ      :                                                                   *
    '*  戻り値          :                                                                   *
    '*  注意事項        :                                                                   *
    '****************************************************************************************
    Private Sub FRM_M67_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Makes this program the user's active one, registers shortcuts for the overlay editors
        ' and the currency box, restores the window from the INI file, and enters Init mode.
        Dim strMsg As String = ""
        Dim strConfVal As String = ""

        Try

            '// ログインユーザのアクティブPGを自PGへ切替
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Try
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtItiranMstCd", "txtItiranNum", "txtItiranStr", "txtTukaCd"}, True)

            ' The state is stored as the enum's number, so CStr(FormWindowState.Maximized) gives
            ' "2". A value of "2" maximizes the window, "1" leaves it as designed with no size or
            ' position applied, and any other non-empty value such as "0" applies each stored
            ' width, height, top and left that can be read.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strConfVal) = 0 And strConfVal <> "" Then
                If strConfVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strConfVal = CStr(FormWindowState.Minimized) Then

                Else
                    '// ウィンドウの幅
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strConfVal) = 0 And strConfVal <> "" Then
                        Me.Width = CInt(strConfVal)
                    End If

                    '// ウィンドウの高さ
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strConfVal) = 0 And strConfVal <> "" Then
                        Me.Height = CInt(strConfVal)
                    End If

                    '// ウィンドウ座標(Top)
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strConfVal) = 0 And strConfVal <> "" Then
                        Me.Top = CInt(strConfVal)
                    End If

                    '// ウィンドウ座標(Left)
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strConfVal) = 0 And strConfVal <> "" Then
                        Me.Left = CInt(strConfVal)
                    End If
                End If
            End If

            ' Opens with the key fields editable, the detail group hidden and only F10 usable.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation only while btnF5 is enabled, which SubChangeMode allows only in
    ''' Kakutei mode. Choosing No (the default button) cancels the close and puts the editor back.
    ''' Otherwise it logs the close and saves the window geometry and currency code for the next
    ''' start.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "通貨別単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                e.Cancel = True
                ' A negative row is treated as no cell ever having been current, so the editor
                ' opens on row 0, column 1 (HinCd).
                If m_curRow < 0 Then
                    '// エディタがないので先頭列を表示
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Return
            End If
        End If


        ' Everything from here on runs only when the close is not cancelled; it writes the values
        ' that Load and the constructor read back.
        Call FK01.FK01_WriteOpeLog("終了", "")

        '// ウィンドウサイズをiniファイルに保存
        '// ウィンドウの状態を保存(最大化、通常)
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

        '// ウィンドウの幅
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))

        '// ウィンドウの高さ
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        '// ウィンドウ座標(Top)
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))

        '// ウィンドウ座標(Left)
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        '// 画面項目値をiniファイルに保存
        Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "TUKA_CD", txtTukaCd.Text)


    End Sub
    ''' <summary>
    ''' はじめとおわり以外
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_M67_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 acts like the display button, but not while a custom dropdown is open (the key
        ' belongs to the dropdown) or while the form is disabled during background work.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnKakutei_Click(Nothing, Nothing)
        End Select

    End Sub
#End Region

#Region "初期化処理"
    '****************************************************************************************
    '*  処理概要        : スプレッドの初期設定                                              *
    '*  パラメータ      :                                                                   *
    '*  戻り値          :  0 = 正常終了,                                                    *
    '                     -1 = フォームInitialize/ロードエラー                             *
    '****************************************************************************************
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        Dim iRet As Integer = -255

        Try

            spdMeisai.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            SpdComm.SetFocusIndicator(spdMeisai)

            SpdComm.ChangeInputmap(spdMeisai)

            'ブロック複数選択不可
            spdMeisai.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spdMeisai.ActiveSheet

                'R1C1形式に設定
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                'セル選択の制御
                With .Models.Selection
                    ' With single-cell selection and no block selection, the active cell is the
                    ' only place the overlay editor can be.
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                '操作モード設定
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                'セルスタイル設定

                'チェックボックス
                If SpdComm.AddNamedStyle_CheckBox(spdMeisai, C_STYLENAME_DELCHK, strErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

                '文字列
                If SpdComm.AddNamedStyle_Text(spdMeisai, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

                '単価
                If SpdComm.AddNamedStyle_Currency(spdMeisai, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, 0, 999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

                'スプレッド項目設定(初期表示時に空欄表示のため件数判定より上で定義しておくこと)
                .ColumnHeader.Cells(0, enmCol.HinNm2).Text = gstrKIKAKU_TITLE

                '列数、行数再設定
                .ColumnCount = enmCol.Cnter + 1
                .RowCount = 0

                'ゴミデータが残らないよう一旦非表示にしている列を
                'ここで再度非表示としておく
                .Columns(enmCol.Cnter).Visible = False
                .Columns(enmCol.HenkoFlg).Visible = False

            End With

            iRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return iRet

    End Function
    '****************************************************************************************
    '*  処理概要        : スプレッドのセルロック                                            *
    '*  パラメータ      : int PI_FirstRow  (I/ -) 開始行index                               *
    '*                  : int PI_LastRow   (I/ -) 終端行index                                *
    '*  戻り値          :  0 = 正常終了,                                                    *
    '                     -1 = フォームInitialize/ロードエラー                             *
    '****************************************************************************************
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim intCol As Integer

        Try

            PO_ErrMsg = ""

            'デフォルトグレー
            Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, 0, PI_LastRow, spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

            intCol = enmCol.UriSurTnk '数量売上単価
            Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, intCol, PI_LastRow, intCol, SpdComm.genmCellState.Editable_NoSkip)

            intCol = enmCol.UriJurTnk '重量売上単価
            Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, intCol, PI_LastRow, intCol, SpdComm.genmCellState.Editable_NoSkip)


            intCol = enmCol.UriCaseTnk 'ケース売上単価
            Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, intCol, PI_LastRow, intCol, SpdComm.genmCellState.Editable_NoSkip)


            intCol = enmCol.SirSurTnk '数量仕入単価
            Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, intCol, PI_LastRow, intCol, SpdComm.genmCellState.Editable_NoSkip)


            intCol = enmCol.SirJurTnk '重量仕入単価
            Call SpdComm.SetCellState(spdMeisai.ActiveSheet, PI_FirstRow, intCol, PI_LastRow, intCol, SpdComm.genmCellState.Editable_NoSkip)


            iRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

        Return iRet

    End Function
#End Region

#Region "画面状態制御"
    '****************************************************************************************
    '*  処理概要        : 画面モード制御                                                   *
    '*  パラメータ      : const MyMode PI_Mode (I/ -)                                       *
    '*  戻り値          :                                                                   *
    '****************************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    'ファンクションボタン制御
                    '初期表示時は全て禁止
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '// キー項目に制御関連のプロパティが定義されていないので
                    '// ここで制御しておく
                    grpKey.Visible = True
                    grpMeisai.Visible = False

                    Call LockControl(True, grpKey)

                    'ファンクションボタン制御
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ActiveControl = txtTukaCd

                Case MyMode.Kakutei
                    Call LockControl(False, grpKey)
                    'ファンクションボタン制御
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf &
                             "PI_Mode = " & PI_Mode & "  " &
                             "SubChangeModeプロシージャ"

            End Select

            ' SubModeKakutei reads m_mode to decide whether the displayed data must be confirmed
            ' as discarded before a new search.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '****************************************************************************************
    '*  処理概要        : 画面の使用可・不可設定                                            *
    '*  パラメータ      : bool          PI_Enabled   (I/ -) true= 可, false= 不可          *
    '*                  : Control       PI_Container (I/ -) 設定対象コントロール           *
    '*  戻り値          :                                                                   *
    '****************************************************************************************
    Private Sub LockControl(ByVal PI_Enabled As Boolean, ByRef PI_Container As Control)

        Dim strMsg As String = ""
        Dim ctl As Control

        Try

            For Each ctl In PI_Container.Controls
                Select Case True
                    'ポイント欄入力コントロールで処理分岐            
                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox
                        CType(ctl, GrapeCity.Win.Editors.GcTextBox).ReadOnly = Not (PI_Enabled)

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcNumber
                        CType(ctl, GrapeCity.Win.Editors.GcNumber).ReadOnly = Not (PI_Enabled)

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcDateTime
                        CType(ctl, GrapeCity.Win.Editors.GcDateTime).ReadOnly = Not (PI_Enabled)

                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcComboBox
                        CType(ctl, GrapeCity.Win.Editors.GcComboBox).ReadOnly = Not (PI_Enabled)

                        'コントロールが含まれていた場合Call
                    Case TypeOf ctl Is Panel,
                         TypeOf ctl Is GroupBox
                        Call LockControl(PI_Enabled, ctl)

                End Select
            Next

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "スプレッドイベント処理"

    '***************************************************
    'スプレッドイベント処理()
    '***************************************************

    Private Sub spdMeisai_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked

    End Sub

    ''' <summary>
    ''' A column width or row height change moves the current cell, so the overlay editor is
    ''' repositioned or hidden through ResizeEditor.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        Call ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        Call ResizeEditor()
    End Sub
    ''' <summary>
    ''' A click on the grid sets m_SpdMouseDownFlg in MouseDown, so focus is not pulled back into
    ''' the editor in that case. When the grid is entered any other way while an editor is showing,
    ''' focus goes back to the editor. The flag is cleared afterwards so the next entry is judged
    ''' afresh.
    ''' </summary>
    Private Sub spdMeisai_Enter(sender As Object, e As System.EventArgs) Handles spdMeisai.Enter


        'マウスダウンフラグ=trueの場合、イベントからの戻りのためエディタに戻さない
        'アクティブコントロールがエディタコントロール以外の場合に復帰してきた場合は
        'エディタに戻す
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    ActiveControl = m_curEditor
                End If
            End If
        End If

        m_SpdMouseDownFlg = False

        Call ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' EnterCell fires after LeaveCell, so the previous cell's value has already been written back
    ''' before ShowEditor moves m_curRow and m_curCol to the new cell.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        m_SpdMouseDownFlg = False
        Call ShowEditor(e.Row, e.Column)
    End Sub
    Private Sub spdMeisai_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMeisai.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub
    ''' <summary>
    ''' At this point m_curRow and m_curCol still point at the cell being left, which is the cell
    ''' CellUpdateFromEditor writes into.
    ''' </summary>
    Private Sub spdMeisai_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False
        Call HideEditor(True)
    End Sub

    ''' <summary>
    ''' A horizontal scroll moves the editor only when there is one, or when the current cell is
    ''' editable and could need one again. Frozen columns do not scroll, so their cells are skipped.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If m_curEditor IsNot Nothing OrElse (m_curRow < spdMeisai.ActiveSheet.RowCount AndAlso SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol)) Then
            If m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMeisai_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spdMeisai.MouseDown

        m_SpdMouseDownFlg = True

    End Sub

    Private Sub spdMeisai_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        ' This is the vertical counterpart of LeftChange; the row-range check keeps
        ' GetCellState_Editable off rows beyond RowCount, and frozen rows are skipped because they
        ' never move.
        If m_curEditor IsNot Nothing OrElse (m_curRow < spdMeisai.ActiveSheet.RowCount AndAlso SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol)) Then
            If m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "カレントセル関連処理"
    '****************************************************************************************
    '*  処理概要        : エディタ表示                                                      *
    '*  パラメータ      : int PI_Row (I/ -) 表示行index                                     *
    '*                  : int PI_Col (I/ -) 表示列index                                     *
    '*  備考            :                                                                   *
    '****************************************************************************************
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim strErrMsg As String = ""

        Try
            ' Out-of-range positions are ignored. With an empty grid (RowCount 0) every row is
            ' rejected, so loading zero products never shows an editor.
            If PI_Row < 0 Or spdMeisai.ActiveSheet.RowCount <= PI_Row Then Exit Sub
            If PI_Col < 0 Or spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub

            ' The help text is refreshed only when the cell changes, which is why callers that may
            ' land on the same cell call ShowSetumei themselves.
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                '// カレントセル違う場合処理実施

                m_curCol = PI_Col
                m_curRow = PI_Row

                ShowSetumei(PI_Row, PI_Col)

            End If

            ' Cleared before SetEditor so that a non-editable cell never keeps the previous cell's
            ' editor.
            m_curEditor = Nothing

            'セルをアクティブにする
            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            'アクティブセルを表示
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'エディタをセット
            SetEditor()

            If m_curEditor Is Nothing Then
                '// エディタ不要
                Exit Try
            End If

            If Not TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Number editors take the decimal value. CDec turns an empty cell value
                    ' (Nothing) into 0, so an empty price opens as 0.
                    CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
                Else
                    m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If

            End If

            '// エディタサイズ調整
            Dim rect As Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, PI_Row, PI_Col)
            ' The editor sits 4 pixels inside the cell. Example: a cell rectangle at left 100, top
            ' 40, size 80 by 20 gives an editor at 104, 44 with size 76 by 16.
            m_curEditor.Top = rect.Top + 4 'スプレッドで設定されているマージン分オフセット
            m_curEditor.Left = rect.Left + 4
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()

            ActiveControl = m_curEditor

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg =
             ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エディタコントロールがあればフォーカスあてる
            If m_curEditor Is Nothing Then
                ActiveControl = spdMeisai
            Else
                ActiveControl = m_curEditor
            End If

        End Try
    End Sub
    '****************************************************************************************
    '*  処理概要        : エディタのサイズ設定                                              *
    '*  パラメータ      :                                                                   *
    '*  戻り値          :                                                                   *
    '*  備考            :                                                                   *
    '****************************************************************************************
    Private Sub ResizeEditor()

        Dim rect As Rectangle


        rect = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, m_curRow, m_curCol)

        With rect
            If .Left <= 0 Or .Top <= 0 Then
                Call HideEditor(True)
            Else
                If m_curEditor Is Nothing Then
                    Call ShowEditor(m_curRow, m_curCol)
                Else
                    m_curEditor.Top = rect.Top + 4 'スプレッドで設定されているマージン分オフセット
                    m_curEditor.Left = rect.Left + 4
                    m_curEditor.Width = rect.Width - 4
                    m_curEditor.Height = rect.Height - 4
                End If
            End If
        End With
    End Sub
    '****************************************************************************************
    '*  処理概要        : エディタのセット                                                  *
    '*  パラメータ      :                                                                   *
    '*  戻り値          :                                                                   *
    '*  備考            :                                                                   *
    '****************************************************************************************
    Private Sub SetEditor()

        If SpdComm.GetCellState_Editable(spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.UriSurTnk, enmCol.UriJurTnk, enmCol.UriCaseTnk, enmCol.SirSurTnk, enmCol.SirJurTnk
                With txtItiranNum
                    .orgMinValue = 0
                    .orgMaxValue = 999999999D
                    .SetInputFields(9, txtTukaCd.usrTuka.TANKA_KETA, "")
                End With
                m_curEditor = txtItiranNum

            Case Else
                m_curEditor = Nothing
                Exit Sub
        End Select

    End Sub
    '****************************************************************************************
    '*  処理概要        : エディタの非表示                                                  *
    '*  パラメータ      : libool PI_SpdFocus (I/ -) true=スプレッドへフォーカス移動             *
    '*                : false=スプレッドへフォーカス移動しない                             *
    '*  戻り値          :                                                                   *
    '****************************************************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim strErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then
                '// 既に非表示
                Exit Try
            End If

            '// セル更新処理
            Call CellUpdateFromEditor()

            ActiveControl = spdMeisai

            '// エディタ非表示
            m_curEditor.Hide()

            If PI_SpdFocus Then
                ActiveControl = spdMeisai
            End If

            m_curEditor = Nothing


        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg =
             ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    '****************************************************************************************
    '*  処理概要        : エディタからスプレッドセルへの変更内容反映処理                    *
    '*  パラメータ      :                                                                   *
    '*  備考            :                                                                   *
    '****************************************************************************************
    Private Sub CellUpdateFromEditor()

        Dim strErrMsg As String = ""
        Dim blnUpdate As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                '// エディタ不要で更新
                Exit Try
            End If

            'エディタからキーダウンで戻ってきた場合変更が反映されないことがあるため
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMeisai.ActiveSheet

                If m_curEditor.Name = "txtItiranMstCd" Then
                    'コードは入力チェック後の値をセル更新する
                    txtItiranMstCd.CdCheck()
                End If

                'ナンバーフィールド・数字のみの場合のエディタの値は「,」は不要なため
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    '// 数字のみのコントロールの場合
                    '（値が同値でも"1"と"1.0"などの違いがある可能性あり、念のため文字列として異なっていたら更新する）
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        '// 現在値と異なる場合
                        blnUpdate = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                Else
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        '// 現在値と異なる場合
                        blnUpdate = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                If blnUpdate Then '更新フラグ
                    ' Column 0 is enmCol.HenkoFlg, the flag that KousinTukaHinTnk checks.
                    .Cells(m_curRow, 0).Value = 1
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                End If

            End With

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg =
             ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "入力補助情報制御"
    '****************************************************************************************
    '*  処理概要        : 入力補助-項目説明部の表示                                         *
    '*  パラメータ      : int PI_Row (I/ -) 表示行index                                     *
    '*                  : int PI_Col (I/ -) 表示列index                                     *
    '*  戻り値          :                                                                   *
    '****************************************************************************************
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Select Case PI_Col
            Case enmCol.HinCd
                lblSetumei.Text = "【商品ｺｰﾄﾞ】商品マスタの商品コードです。入力はできません"
            Case enmCol.HinNm
                lblSetumei.Text = "【品名】商品マスタの品名です。入力はできません"
            Case enmCol.HinNm2
                lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】商品の" & FK01.gstrKIKAKU_TITLE & "です。入力はできません"
            Case enmCol.UriSurTnk
                lblSetumei.Text = "【数量売上単価】指定通貨の単価区分＝数量の売上単価を指定します"
            Case enmCol.UriJurTnk
                lblSetumei.Text = "【重量売上単価】指定通貨の単価区分＝重量の売上単価を指定します"
            Case enmCol.UriCaseTnk
                lblSetumei.Text = "【ｹｰｽ売上単価】指定通貨の単価区分＝ケースの売上単価を指定します"
            Case enmCol.SirSurTnk
                lblSetumei.Text = "【数量仕入単価】指定通貨の単価区分＝ケースの指定単価を指定します"
            Case enmCol.SirJurTnk
                lblSetumei.Text = "【重量仕入単価】指定通貨の単価区分＝ケースの指定単価を指定します"
            Case enmCol.HinSurHuriTnkNuki
                lblSetumei.Text = "【標準売上単価　数量】商品マスタの単価区分＝数量の標準売上単価です。入力はできません"
            Case enmCol.HinJurHuriTnkNuki
                lblSetumei.Text = "【標準売上単価　重量】商品マスタの単価区分＝重量の標準売上単価です。入力はできません"
            Case enmCol.HinCaseHuriTnkNuki
                lblSetumei.Text = "【標準売上単価　ｹｰｽ】商品マスタの単価区分＝数量の標準売上単価です。入力はできません"
            Case enmCol.HinSurHsirTnkNuki
                lblSetumei.Text = "【標準仕入単価　数量】商品マスタの単価区分＝数量の標準仕入単価です。入力はできません"
            Case enmCol.HinJurHsirTnkNuki
                lblSetumei.Text = "【標準仕入単価　重量】商品マスタの単価区分＝重量の標準仕入単価です。入力はできません"

            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
    ''' <summary>
    ''' Shows the help text for the search field or display button that receives focus, in the same
    ''' lblSetumei area the grid uses.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As System.EventArgs) Handles _
     txtHinCd_Fr.Enter,
     txtHinCd_Fr.Enter,
     txtHinCd_To.Enter,
     txtHinNm_Like.Enter,
     txtHinBnrCd1.Enter,
     txtHinBnrCd2.Enter,
     txtHinBnrCd3.Enter,
     txtHinBnrCd4.Enter,
     txtHinBnrCd5.Enter,
     txtHinBnrCd6.Enter,
     txtTukaCd.Enter,
     chkSiyoOn.Enter,
     btnKakutei.Enter
        Select Case True
            Case sender Is txtHinCd_Fr, sender Is txtHinCd_To
                lblSetumei.Text = "【商品】商品コードで検索結果を絞り込む場合に指定します"
            Case sender Is txtHinNm_Like
                lblSetumei.Text = "【品名】品名で検索結果を絞り込む場合に指定します"
            Case sender Is txtHinBnrCd1, sender Is txtHinBnrCd2, sender Is txtHinBnrCd3, sender Is txtHinBnrCd4, sender Is txtHinBnrCd5, sender Is txtHinBnrCd6
                lblSetumei.Text = "【商品分類】商品分類で検索結果を絞り込む場合に指定します"
            Case sender Is txtTukaCd
                lblSetumei.Text = "【通貨】商品単価を登録する通貨を指定します。必ず指定する必要があります"
            Case sender Is chkSiyoOn
                lblSetumei.Text = "【「使用しない」商品を除く】得意先マスタに掛率が設定されている場合は掛率を掛けた金額で表示します"
            Case sender Is btnKakutei
                lblSetumei.Text = "【表示】クリックすると商品を検索、表示します"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
    ''' <summary>
    ''' Shows the help text for the function key button that receives focus; buttons with no
    ''' function in this form show an empty text.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, _
                        btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case True
            Case sender Is btnF5
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case sender Is btnF6
                lblSetumei.Text = "【取消】入力内容を破棄して得意先指定に戻ります"
            Case sender Is btnF7
                lblSetumei.Text = ""
            Case sender Is btnF8
                lblSetumei.Text = ""
            Case sender Is btnF9
                lblSetumei.Text = ""
            Case sender Is btnF10
                lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case sender Is btnF11
                lblSetumei.Text = ""
            Case sender Is btnF12
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
#End Region


#Region "コントロール イベント処理"

    '***************************************************
    '一覧選択項目イベント処理()
    '***************************************************
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranMstCd.KeyDown, _
                                                                                                    txtItiranNum.KeyDown, _
                                                                                                    txtItiranNum.KeyDownArrow, _
                                                                                                    txtItiranStr.KeyDown
        Dim strMsg As String = ""
        Try

            ' In the code overlay editor, pressing Enter on a value that is empty after CdCheck
            ' opens the lookup (as if F4 were pressed) instead of moving on. All other keys go to
            ' the same navigation handling that the grid uses.
            If Me.ActiveControl.Name = "txtItiranMstCd" And e.KeyCode = Keys.Enter Then
                '// コード入力チェック
                txtItiranMstCd.CdCheck()
                If txtItiranMstCd.Text = "" Then
                    '// 検索条件が未入力なので参照を表示
                    e.Handled = True
                    txtItiranMstCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                    Exit Try
                End If
            End If

            FncItiranKeyDown(sender, e)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' 一覧エディタ上でのキー押下時の動作（キードリブン defaultのTAB動作を画面のタブオーダー上で実行する）
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Mid(name, 1, 9) takes the first nine characters, so any overlay editor named
        ' "txtItiran..." or "cboItiran..." is matched. Tab from such an editor selects the control
        ' that follows spdMeisai in tab order, not the one that follows the editor, and returning
        ' True stops the default Tab handling.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                '処理：フォーカス制御
                '一覧にフォーカスを戻す
                Me.SelectNextControl(Me.spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    ''' <summary>
    ''' Shared arrow, Enter, Home and End navigation for the grid and its overlay editors; only keys
    ''' pressed without Ctrl, Alt or Shift are handled. Each move first hides the editor, which
    ''' commits its value, and then shows the target cell. Inside a text or number box, horizontal
    ''' keys move cells only when the caret is at the matching edge with nothing selected. Returns
    ''' e.Handled, which stays False when nothing moved.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim strMsg As String = ""
        Dim intNextRow As Integer
        Dim intNextCol As Integer

        Try

            ' While a dropdown list is open, the keys belong to that list.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                '// SelectListDropがドロップダウン表示中の場合処理しない
                Exit Try
            End If

            Select Case e.KeyCode

                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・TAB動作（テンキーのエンター）
                        e.Handled = True
                        '// 次のセル決定（右方向→折り返し）
                        Call HideEditor()
                        ' SubSearchNextCell chooses the next cell, moving right and wrapping at
                        ' the row end; ShowEditor then rejects any position outside the sheet.
                        Call SpdComm.SubSearchNextCell(spdMeisai.ActiveSheet, m_curRow, m_curCol, intNextRow, intNextCol)
                        Call ShowEditor(intNextRow, intNextCol)
                    End If
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・上移動
                        If m_curRow = 0 Then Exit Try 'カーソルが先頭
                        e.Handled = True
                        Call HideEditor()
                        intNextRow = m_curRow - 1
                        intNextCol = m_curCol
                        Call ShowEditor(intNextRow, intNextCol)
                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・下移動
                        If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then Exit Try 'カーソルが末尾
                        e.Handled = True
                        Call HideEditor()
                        intNextRow = m_curRow + 1
                        intNextCol = m_curCol
                        Call ShowEditor(intNextRow, intNextCol)
                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・左移動
                        If m_curCol = 0 Then Exit Try     'カーソルが先頭

                        Select Case True
                            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    'テキストボックスの場合はカーソル位置が先頭の場合のみ移動
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With

                            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    'Gcnumberの場合のカーソル位置は数値外なので常に先頭
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With
                        End Select

                        e.Handled = True
                        Call HideEditor()
                        intNextRow = m_curRow
                        intNextCol = m_curCol

                        Dim I As Integer

                        ' Walks left to the nearest visible column. Example: from HinCd (column
                        ' 1), the only candidate is column 0, HenkoFlg, which is hidden, so
                        ' intNextCol stays 1 and the same cell is shown again.
                        For I = m_curCol - 1 To 0 Step -1

                            If spdMeisai.ActiveSheet.Columns(I).Visible Then

                                intNextCol = I
                                Exit For

                            End If

                        Next I

                        Call ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・右移動
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try     'カーソルが末尾

                        Select Case True

                            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    'テキストボックスの場合はカーソル位置が末尾の場合のみ移動
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With

                            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With

                        End Select

                        e.Handled = True
                        Call HideEditor()
                        intNextRow = m_curRow
                        intNextCol = m_curCol

                        Dim I As Integer

                        ' Walks right to the nearest visible column; if only hidden columns
                        ' remain, intNextCol keeps the current column.
                        For I = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1

                            If spdMeisai.ActiveSheet.Columns(I).Visible Then

                                intNextCol = I
                                Exit For

                            End If

                        Next I

                        Call ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・HOME
                        If m_curCol = 0 Then Exit Try     'カーソルが先頭

                        Select Case True
                            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    'テキストボックスの場合はカーソル位置が先頭の場合のみ移動
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With

                            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With
                        End Select

                        e.Handled = True
                        Call HideEditor()
                        intNextRow = m_curRow
                        ' Column 1 is HinCd, the first visible column, because column 0 is the
                        ' hidden HenkoFlg.
                        intNextCol = 1
                        Call ShowEditor(intNextRow, intNextCol)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '・END
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try   'カーソルが末尾

                        Select Case True
                            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    'テキストボックスの場合はカーソル位置が末尾の場合のみ移動
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With
                            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    Else
                                        Exit Try
                                    End If
                                End With
                        End Select

                        e.Handled = True
                        Call HideEditor()
                        intNextRow = m_curRow
                        ' Starts at the last column and steps back over hidden ones. Example: from
                        ' column 5, column 14 (Cnter) is hidden, so the cursor lands on column 13,
                        ' HinJurHsirTnkNuki. The loop never goes left of the current column.
                        intNextCol = spdMeisai.ActiveSheet.ColumnCount - 1
                        Do While intNextCol > m_curCol AndAlso Not spdMeisai.ActiveSheet.Columns(intNextCol).Visible
                            intNextCol -= 1
                        Loop
                        Call ShowEditor(intNextRow, intNextCol)
                    End If
            End Select

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled

    End Function
#End Region

#Region "画面項目制御"
    '****************************************************************************************
    '*  処理概要        : 画面の初期化                                                      *
    '*  パラメータ      : String PO_ErrMsg (I/ -) エラーメッセージ                          *
    '*  戻り値          :                                                                   *
    '****************************************************************************************
    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            PO_ErrMsg = ""
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

    End Sub
#End Region

#Region "共通ボタン処理"
    '****************************************************************************************
    '*  処理概要        : 実行処理(F5/更新)処理                                              *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF5Syori()

        Dim strMsg As String = ""
        Dim blnWorkStart As Boolean = False

        Try
            ' Commits the cell being edited so that its change is flagged before the rows are read
            ' for saving.
            Call HideEditor()

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()

            '// チェック処理
            If FncErrCheck_Kousin() < 0 Then
                Exit Try
            End If

            blnWorkStart = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnWorkStart = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub
    '****************************************************************************************
    '*  処理概要        : 取消処理(F6/取消)処理                                              *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF6Syori()

        Dim strMsg As String = ""

        Try

            '// カレントセルが見える位置に無い場合に
            '// エディタがサイズ異常になることを回避するため
            '// 一度エディタを隠す
            Call HideEditor()

            If MessageBox.Show("表示内容を破棄してよろしいですか？", "通貨別単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                '// キャンセルで取消処理中断

                If m_curRow < 0 Then
                    '// エディタがないので先頭列を表示
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Try
            End If

            txtHinCd_Fr.ReadOnly = False

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '****************************************************************************************
    '*  処理概要        : 空処理(F7/新規)処理                                                *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub
    '****************************************************************************************
    '*  処理概要        : 空処理(F8/複製)処理                                                *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub
    '****************************************************************************************
    '*  処理概要        : 空処理(F9/削除)処理                                                *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub
    '****************************************************************************************
    '*  処理概要        : 出力               処理                                            *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""

        Try
            Dim frmSityou As New FRM_M67_002

            frmSityou.txtTukaCd.Text = txtTukaCd.Text
            frmSityou.txtTukaCd.CdCheck()

            frmSityou.txtHinCd_Fr.Text = txtHinCd_Fr.Text
            frmSityou.txtHinCd_Fr.CdCheck()

            frmSityou.txtHinCd_To.Text = txtHinCd_To.Text
            frmSityou.txtHinCd_To.CdCheck()


            '商品名称
            frmSityou.chkSiyoOn.Checked = chkSiyoOn.Checked
            frmSityou.txtHinNm_Like.Text = txtHinNm_Like.Text

            '商品分類
            frmSityou.txtHinBnrCd1.Text = txtHinBnrCd1.Text
            frmSityou.txtHinBnrCd2.Text = txtHinBnrCd2.Text
            frmSityou.txtHinBnrCd3.Text = txtHinBnrCd3.Text
            frmSityou.txtHinBnrCd4.Text = txtHinBnrCd4.Text
            frmSityou.txtHinBnrCd5.Text = txtHinBnrCd5.Text
            frmSityou.txtHinBnrCd6.Text = txtHinBnrCd6.Text

            '// 出力画面表示中はF10を使用中にする
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
            Call frmSityou.ShowDialog(Me)
            Call frmSityou.Dispose()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg =
             ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try

    End Sub
    '****************************************************************************************
    '*  処理概要        : 空処理(F11/削除)処理                                                *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub
#End Region

#Region "チェック関連処理"
    '****************************************************************************************
    '*  処理概要        : 表示処理エラーチェック処理                                        *
    '*  パラメータ      :                                                                  *
    '*  戻り値          : 0 エラーなし                                                     *
    '*                  : -255 エラーあり                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Private Function FncErrCheck_Key() As Integer

        Dim iRet As Integer = -255
        Dim strErrMsg As String = ""

        Try

            txtTukaCd.CdCheck()
            If txtTukaCd.Text = "" Then
                MessageBox.Show("通貨を指定して下さい",
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTukaCd
                Exit Try
            End If
            If txtTukaCd.Text = "JPY" Then
                MessageBox.Show("通貨に指定できるのは外貨のみです。日本円の単価は商品マスタで登録してください。",
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtTukaCd
                Exit Try
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return iRet
    End Function
    '****************************************************************************************
    '* 処理概要        : 更新処理のチェック処理                                             *
    '* パラメータ      :                                                                   *
    '* 戻り値          : 0 = エラーなし, -255 = エラーあり                                  *
    '* 備考            :                                                                   *
    '****************************************************************************************
    Private Function FncErrCheck_Kousin() As Integer

        Dim strErrMsg As String = ""

        Dim intRow As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        'リターンコード初期化
        Dim iRet As Integer = -255

        Try


            '行数分チェック
            For intRow = 0 To spdMeisai.ActiveSheet.RowCount - 1


            Next

            iRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If intErrRow <> -1 And intErrCol <> -1 Then

                '// エラーセルがある場合アクティブ設定、編集モードへ
                Me.Enabled = True
                Me.ActiveControl = spdMeisai
                Call ShowEditor(intErrRow, intErrCol)

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg,
                                    "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If

            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return iRet

    End Function
#End Region

#Region "登録処理"
    '****************************************************************************************
    '*  処理概要        : 通貨別単価更新処理                                                *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                   *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Private Function KousinTukaHinTnk() As Integer

        Dim strErrMsg As String = ""
        Dim intRow As Integer
        Dim typUpdData As New List(Of CLS_M67_TukaTnk.gtypTukaTnk)
        Dim typ As New CLS_M67_TukaTnk.gtypTukaTnk
        Dim iRet As Integer = -255

        Try
            With spdMeisai.ActiveSheet

                '上書き時の変更対象フラグ
                For intRow = 0 To .RowCount - 1

                    typ.Initialize()

                    '変更フラグ
                    If CInt(.Cells(intRow, enmCol.HenkoFlg).Value) = 1 Then
                        If .Cells(intRow, enmCol.Cnter).Text = "-1" Then
                            typ.KousinSiji = MstDef.defKousin.Add
                        Else
                            typ.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If
                    If typ.KousinSiji = 0 Then Continue For

                    typ.TUKA_CD = txtTukaCd.Text
                    typ.HIN_CD = .Cells(intRow, enmCol.HinCd).Text
                    ' CDec turns an empty cell into 0, so a cleared price is saved as 0.
                    typ.URI_SUR_TNK = CDec(.Cells(intRow, enmCol.UriSurTnk).Value)
                    typ.URI_JUR_TNK = CDec(.Cells(intRow, enmCol.UriJurTnk).Value)
                    typ.URI_CASE_TNK = CDec(.Cells(intRow, enmCol.UriCaseTnk).Value)
                    typ.SIR_SUR_TNK = CDec(.Cells(intRow, enmCol.SirSurTnk).Value)
                    typ.SIR_JUR_TNK = CDec(.Cells(intRow, enmCol.SirJurTnk).Value)
                    typ.CNTER = CInt(.Cells(intRow, enmCol.Cnter).Value)

                    ' Only updates are turned into deletes. Example: a row with counter 5 whose
                    ' five prices are all 0 becomes a delete, while the same row with counter -1
                    ' stays an insert of zeros.
                    If typ.KousinSiji = MstDef.defKousin.Upd _
                        AndAlso typ.URI_SUR_TNK = 0 _
                        AndAlso typ.URI_JUR_TNK = 0 _
                        AndAlso typ.URI_CASE_TNK = 0 _
                        AndAlso typ.SIR_SUR_TNK = 0 _
                        AndAlso typ.SIR_JUR_TNK = 0 _
                        Then
                        '更新の結果単価項目がすべて0になるなら削除条件とする
                        typ.KousinSiji = MstDef.defKousin.Del
                    End If

                    typUpdData.Add(typ)

                Next

            End With

            If TUkaHinTnkWriteList(typUpdData, strErrMsg) < 0 Then
                Exit Try
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet

    End Function
    '****************************************************************************************
    '*  処理概要        : リストデータを一括登録                                            *
    '*  パラメータ      : List PI_WriteData (I/ -) 更新データを格納したリスト               *
    '*                  : String PO_ErrMsg (O/ -) エラーメッセージ                          *
    '*  戻り値          : int  0 = 成功, -255 = 失敗                                        *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Private Function TUkaHinTnkWriteList(ByRef PI_WriteData As List(Of CLS_M67_TukaTnk.gtypTukaTnk), ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim intCnt As Integer
        Dim iResult As Integer
        Dim blnRollback As Boolean = False
        Dim typData As CLS_M67_TukaTnk.gtypTukaTnk

        Try

            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then
                iRet = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                iRet = 0
                Exit Try
            End If

            '// トランザクション開始
            If m_clsTukaTnk.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' From this point until Commit, any exit from the Try ends in RollBack in Finally.
            blnRollback = True   '*****トランザクション開始*****


            For intCnt = 0 To PI_WriteData.Count - 1

                typData = PI_WriteData.Item(intCnt)

                Select Case typData.KousinSiji

                    Case MstDef.defKousin.Del
                        '// 削除
                        Call FK01.FK01_WriteOpeLog("削除", "通貨コード: " & typData.TUKA_CD & ", 商品コード: " & typData.HIN_CD)
                        iResult = m_clsTukaTnk.FncDelete(typData, False, PO_ErrMsg)
                        If iResult <> 0 Then Exit Try

                    Case MstDef.defKousin.Add
                        '// 新規登録
                        Call FK01.FK01_WriteOpeLog("追加", "通貨コード: " & typData.TUKA_CD & ", 商品コード: " & typData.HIN_CD)

                        iResult = m_clsTukaTnk.FncInsert(typData, False, PO_ErrMsg)
                        If iResult <> 0 Then Exit Try

                    Case MstDef.defKousin.Upd
                        '// 更新
                        Call FK01.FK01_WriteOpeLog("更新", "通貨コード: " & typData.TUKA_CD & ", 商品コード: " & typData.HIN_CD)
                        iResult = m_clsTukaTnk.FncUpdate(typData, False, PO_ErrMsg)
                        If iResult <> 0 Then Exit Try

                End Select

            Next intCnt

            '// コミット
            m_clsTukaTnk.m_Com01.Commit()
            blnRollback = False  '*****トランザクション終了*****

            iRet = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Rolls back only when a transaction was opened and the method is not returning
            ' success, so the empty-list exits never touch the transaction.
            If iRet <> 0 And blnRollback Then
                '// ロールバック
                m_clsTukaTnk.m_Com01.RollBack()
                blnRollback = False  '*****トランザクション終了*****
            End If
        End Try

        Return iRet

    End Function

#End Region

#Region "通貨別単価更新用BackgroundWorker処理"
    ''' <summary>
    ''' Runs the save on the worker thread. e.Result is set to -255 first, so an exception caught
    ''' here still reaches RunWorkerCompleted as a failure.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Try
            '処理終了コード初期化
            e.Result = -255

            Dim iRet As Integer = -255

            '通貨別単価登録処理
            iRet = KousinTukaHinTnk()

            '処理終了コードをセット
            e.Result = iRet

        Catch ex As Exception
            '引数完了結果には既定値がセットされているため何もすることなし
        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub


    ''' <summary>
    ''' Back on the UI thread after the save. A result of -255 sends the user to the top menu
    ''' through FK01_FncToTopGamenEx; success resets the screen to Init mode, so the data must be
    ''' displayed again to be seen. Finally always ends the busy state that SubF5Syori started.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim strMsg As String = ""

        Try

            If CInt(e.Result) = -255 Then
                '//異常終了した場合、トップメニューヘ
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)
            Else

                '// 画面の初期化
                Call InitControl(strMsg)

                Call SubChangeMode(MyMode.Init)

            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Try

        Finally

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#Region "表示処理"
    ''' <summary>
    ''' Display button; F1 in the form's KeyDown and a selection in the currency lookup lead to the
    ''' same SubModeKakutei.
    ''' </summary>
    Private Sub btnKakutei_Click(sender As System.Object, e As System.EventArgs) Handles btnKakutei.Click
        SubModeKakutei()
    End Sub
    '****************************************************************************************
    '*  処理概要        : モード確定処理                                                   *
    '*  パラメータ      :                                                                  *
    '*  戻り値          :                                                                  *
    '*  備考            :                                                                  *
    '****************************************************************************************
    Private Sub SubModeKakutei()

        Dim strErrMsg As String = ""
        Dim blnWorkStart As Boolean = False

        If m_mode = MyMode.Kakutei Then
            Call HideEditor()
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "通貨別単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                ShowEditor(m_curRow, m_curCol)
                Exit Sub
            End If
        End If

        Try

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '必須チェック
            If FncErrCheck_Key() <> 0 Then
                Exit Try
            End If

            blnWorkStart = True
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnWorkStart = False Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

#End Region

#Region "通貨別単価表示用BackgroundWorker処理"
    ''' <summary>
    ''' Builds the search conditions from the key fields in m_clsTukaTnk.m_Joken and loads the
    ''' matching rows into m_tukaTnk. The currency is marked as required, and the checkbox picks
    ''' SiyoOn or All for the product usage filter. A return of 15 from GetTukaTnk shows the
    ''' no-product-data message; any non-zero return leaves e.Result at -255.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try
            '処理終了コード初期化
            e.Result = -255

            Dim iRet As Integer = -255

            With m_clsTukaTnk.m_Joken

                .Initialize()

                '通貨
                .tukaCd_Hissu = True
                .TukaCd = txtTukaCd.Text.Trim

                '商品コード
                .HinCd1 = txtHinCd_Fr.Text.Trim

                .HinCd2 = txtHinCd_To.Text.Trim

                .HinSiyoKbn = IIf(chkSiyoOn.Checked = True, MstDef.defFindSiyoKbn.SiyoOn,
                                                               MstDef.defFindSiyoKbn.All)
                .HinNm_Like = txtHinNm_Like.Text.Trim

                '商品分類
                .HinBnrCd1 = txtHinBnrCd1.Text.Trim
                .HinBnrCd2 = txtHinBnrCd2.Text.Trim
                .HinBnrCd3 = txtHinBnrCd3.Text.Trim
                .HinBnrCd4 = txtHinBnrCd4.Text.Trim
                .HinBnrCd5 = txtHinBnrCd5.Text.Trim
                .HinBnrCd6 = txtHinBnrCd6.Text.Trim

            End With

            iRet = m_clsTukaTnk.GetTukaTnk(m_tukaTnk, strErrMsg)
            If iRet <> 0 Then
                If iRet = 15 Then
                    MessageBox.Show("商品マスタにデータが登録されていません",
                                    "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Exit Try
            End If

            e.Result = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub


    ''' <summary>
    ''' Back on the UI thread after the search. A negative result switches to InitErr and sends the
    ''' user to the top menu. Otherwise the grid is rebuilt from m_tukaTnk, its cells are locked and
    ''' the form enters Kakutei mode. With zero rows, the grid is left empty and no editor appears,
    ''' because ShowEditor rejects row 0.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strMsg As String = ""

        Try

            If CInt(e.Result) < 0 Then
                '//異常の場合、トップメニューヘ
                Call SubChangeMode(MyMode.InitErr)
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)
                Exit Try
            End If


            With spdMeisai.ActiveSheet

                '初期クリア
                .RowCount = 0

                .RowCount = m_tukaTnk.Count

                If .RowCount <> 0 Then
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    ' Columns UriSurTnk (4) through HinJurHsirTnkNuki (13) take the currency
                    ' style, so the price columns must stay between these two in enmCol.
                    .Cells(0, enmCol.UriSurTnk, .RowCount - 1, enmCol.HinJurHsirTnkNuki).StyleName = C_STYLENAME_GAI_TANKA

                    ' The named style is shared, so setting its decimal places once changes every
                    ' cell that uses it to the selected currency's TANKA_KETA.
                    CType(.NamedStyles.Find(C_STYLENAME_GAI_TANKA).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = txtTukaCd.usrTuka.TANKA_KETA

                    ' The 1-pixel black border is drawn on the left side only, separating the four
                    ' groups of price columns.
                    .Cells(0, enmCol.UriSurTnk, .RowCount - 1, enmCol.UriSurTnk).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                    .Cells(0, enmCol.SirSurTnk, .RowCount - 1, enmCol.SirSurTnk).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                    .Cells(0, enmCol.HinSurHuriTnkNuki, .RowCount - 1, enmCol.HinSurHuriTnkNuki).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                    .Cells(0, enmCol.HinSurHsirTnkNuki, .RowCount - 1, enmCol.HinSurHsirTnkNuki).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)

                    For intRow As Integer = 0 To m_tukaTnk.Count - 1
                        '商品コード
                        .Cells(intRow, enmCol.HinCd).Text = Trim(m_tukaTnk(intRow).HIN_CD)
                        .Cells(intRow, enmCol.HinNm).Text = Trim(m_tukaTnk(intRow).HIN_NM)
                        .Cells(intRow, enmCol.HinNm2).Text = Trim(m_tukaTnk(intRow).HIN_NM2)

                        .Cells(intRow, enmCol.UriSurTnk).Value = m_tukaTnk(intRow).URI_SUR_TNK
                        .Cells(intRow, enmCol.UriJurTnk).Value = m_tukaTnk(intRow).URI_JUR_TNK
                        .Cells(intRow, enmCol.UriCaseTnk).Value = m_tukaTnk(intRow).URI_CASE_TNK
                        .Cells(intRow, enmCol.SirSurTnk).Value = m_tukaTnk(intRow).SIR_SUR_TNK
                        .Cells(intRow, enmCol.SirJurTnk).Value = m_tukaTnk(intRow).SIR_JUR_TNK

                        .Cells(intRow, enmCol.HinSurHuriTnkNuki).Value = m_tukaTnk(intRow).HURI_TNK_NUKI
                        .Cells(intRow, enmCol.HinJurHuriTnkNuki).Value = m_tukaTnk(intRow).HURI_JUR_TNK_NUKI
                        .Cells(intRow, enmCol.HinCaseHuriTnkNuki).Value = m_tukaTnk(intRow).HURI_CASE_TNK_NUKI
                        .Cells(intRow, enmCol.HinSurHsirTnkNuki).Value = m_tukaTnk(intRow).HSIR_TNK_NUKI
                        .Cells(intRow, enmCol.HinJurHsirTnkNuki).Value = m_tukaTnk(intRow).HSIR_JUR_TNK_NUKI

                        '// 内部管理項目
                        '// カウンタ
                        .Cells(intRow, enmCol.Cnter).Value = m_tukaTnk(intRow).CNTER

                    Next
                    '// Spread セル権限制御
                    If SetSpdCellLock(0, .RowCount - 1, strMsg) < 0 Then
                        Exit Try
                    End If
                End If

            End With

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            'Spread先頭へ遷移(見出し行スキップ）
            spdMeisai.ActiveSheet.SetActiveCell(0, spdMeisai.ActiveSheet.FrozenColumnCount)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.HinCd)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            grpMeisai.Visible = True

            ShowEditor(0, enmCol.HinCd)
            ' Called again because ShowEditor refreshes the help text only when the cell changes,
            ' and a reload can land on the same row and column as before.
            ShowSetumei(0, enmCol.HinCd)

            Call SubChangeMode(MyMode.Kakutei)


        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Try

        Finally

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "通貨別単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

    End Sub

    Private Sub txtTukaCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTukaCd.KeyDown
        ' Enter with a currency code moves to the next control; Enter on an empty box opens the
        ' currency lookup instead.
        If e.KeyCode = Keys.Enter Then
            If txtTukaCd.Text <> "" Then
                Me.SelectNextControl(txtTukaCd, True, True, True, True)
            Else
                txtTukaCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub
    '****************************************************************************************
    '*  処理概要        : コード選択ボタンクリック後イベント                                *
    '*  パラメータ      : Object sender (I/ -) イベント発生元オブジェクト                   *
    '*                    String cd (I/ -) 選択されたコード                                 *
    '*  戻り値          :                                                                   *
    '*  備考            :                                                                   *
    '****************************************************************************************
    Private Sub txtTokskCd_SansyoSelected(ByRef sender As Object, ByVal cd As String) Handles txtTukaCd.SansyoSelected
        ' Picking a currency in the lookup starts the display immediately.
        Call SubModeKakutei()
    End Sub

    Private Sub txtHinCd_Fr_Validated(sender As System.Object, e As System.EventArgs) Handles txtHinCd_Fr.Validated
        ' Plain string comparison of the trimmed codes. Example: From "A200" and To "A100" sets To
        ' to "A200"; an empty To is also less than "A200", so it gets filled with the From code.
        If Trim(txtHinCd_To.Text) < Trim(txtHinCd_Fr.Text) Then
            txtHinCd_To.Text = txtHinCd_Fr.Text
        End If
    End Sub

#End Region

#Region "ユーザー定義"

    ''' <summary>
    ''' The screen states used by SubChangeMode and stored in m_mode.
    ''' </summary>
    Private Enum MyMode
        InitErr         '初期表示エラー
        Init            '初期表示シーケンス
        ''' <summary>
        ''' Search results are shown in the grid and can be edited and saved.
        ''' </summary>
        Kakutei
        Changed         '登録完了
    End Enum

    ''' <summary>
    ''' Grid column indexes, from 0 (HenkoFlg) to 14 (Cnter). SetSpdDefine sets ColumnCount to Cnter
    ''' + 1, so Cnter must remain the last value. HenkoFlg and Cnter are hidden bookkeeping columns.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg = 0
        HinCd
        HinNm
        HinNm2
        UriSurTnk
        UriJurTnk
        UriCaseTnk
        SirSurTnk
        SirJurTnk
        HinSurHuriTnkNuki
        HinJurHuriTnkNuki
        HinCaseHuriTnkNuki
        HinSurHsirTnkNuki
        HinJurHsirTnkNuki
        Cnter

    End Enum

#End Region

#Region "メンバー"

    ''' <summary>
    ''' Names under which SetSpdDefine registers the named styles; RunWorkerCompleted assigns cells
    ''' to them and looks up the currency style by this name.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTnk"

    ''' <summary>
    ''' Filled by bgWorkerHyoji_DoWork and copied into the grid by its completion handler. Edits
    ''' change only the grid cells, not this list.
    ''' </summary>
    Private m_tukaTnk As New List(Of CLS_M67_TukaTnk.gtypTukaTnk)

    ''' <summary>
    ''' The current cell as tracked by ShowEditor. HideEditor and CellUpdateFromEditor read it, so
    ''' it must still name the cell being left when LeaveCell fires.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Nothing whenever no overlay editor is showing; HideEditor and CellUpdateFromEditor use that
    ''' to decide whether there is anything to write back.
    ''' </summary>
    Private m_curEditor As Control       '表示中のエディタコントロール
    ''' <summary>
    ''' Set on a mouse press in the grid so that spdMeisai_Enter does not move focus back into the
    ''' editor; cleared by Enter, EnterCell and LeaveCell.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_mode As MyMode

#End Region

End Class
