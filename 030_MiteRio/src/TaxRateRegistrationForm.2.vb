' Drives the consumption tax rate registration screen: it fills the fixed dropdowns from the tax
' category master and from enum values, lays out the grid, and switches panels and function keys
' between the init-error, key-entry and data-entry modes. Grid cells are not edited in place;
' instead a floating editor control is placed over the cell: ShowEditor picks one with SetEditor,
' loads it with EditorUpdateFromCell and positions it with ResizeEditor, and HideEditor writes it
' back through CellUpdateFromEditor. The fields m_curRow, m_curCol and m_curEditor carry the
' current cell and editor between these calls, while the editor's Tag carries the grid field
' index. A written-back edit can append a new row block and enable the data update key.
Partial Public Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

    '********************************************************************************
    '*　クラス名    ：TaxRateRegistrationForm
    '*　処理        : 消費税率情報登録
    '*    機能              :  新規作成
    '*                       :  参照
    '*                       :  更新
    '*    作成          : 2019.11.22
    '********************************************************************************

    '----------------- スプレッド定義 ----------------------
    ' スプレッド情報

    ' カレントセル情報

    ' 画面モード

#Region "初期処理"

    ''' <summary>スタティックコンボの内容を設定、選択する処理</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "SetStaticCombo"

        ' The function starts out as failure (-255) and only reaches 0 at the end of the Try, so
        ' any early exit or exception reports failure to the caller.
        SetStaticCombo = -255

        Dim lstKazeiMst As New List(Of CLS_M01_Kazei.gtypKazeiHd)

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '課税区分マスタのデータ取得
            Select Case _kazeiRepository.GetMstLst(lstKazeiMst, True, PO_ErrMsg, True)
                ' A return of 0 is success; 15 means the master returned no rows and gets its own
                ' message; any other code exits with whatever message GetMstLst wrote into
                ' PO_ErrMsg, which is passed ByRef.
                Case 0
                    '正常
                Case 15
                    PO_ErrMsg = "システムエラーです。" & vbNewLine & "課税区分マスタのデータがありません。"
                    Exit Function
                Case Else
                    Exit Function
            End Select

            ' 課税区分
            Me.KazeiCombo.Items.Clear()
            ' Each tax category item shows the cut code, a colon and the category name, and keeps
            ' the raw KAZEI code as its value; SubChangeMode later compares the item Tag against
            ' codes such as A2 and Q9.
            For i As Integer = 0 To lstKazeiMst.Count - 1
                Me.KazeiCombo.AddList(Com06_StrCut(lstKazeiMst(i).KAZEI, 3, "L", True) & ":" & lstKazeiMst(i).KAZEI_NM, lstKazeiMst(i).KAZEI)
            Next

            ' 税分
            Me.cboZeibun.Items.Clear()
            ' The remaining combos are built from fixed labels paired with enum values, so their
            ' contents do not depend on the database and are rebuilt from scratch on every call.
            Me.cboZeibun.AddList("売上", genmZeibun.Uri)
            Me.cboZeibun.AddList("仕入", genmZeibun.Sir)
            Me.cboZeibun.AddList("有価証券", genmZeibun.YukaSyoken)
            Me.cboZeibun.AddList("貸倒れ", genmZeibun.Kasidaore)
            Me.cboZeibun.AddList("その他", genmZeibun.Sonota)

            ' 控除区分
            Me.PaymentKindCombo.Items.Clear()
            Me.PaymentKindCombo.AddList("仮払消費税", genmHukbn.Karibarai)
            Me.PaymentKindCombo.AddList("仮受消費税", genmHukbn.Kariuke)

            ' 税率区分
            Me.TaxRateKindCombo.Items.Clear()
            Me.TaxRateKindCombo.AddList("一般", genmZeiRitKbn.Common)
            Me.TaxRateKindCombo.AddList("軽減", genmZeiRitKbn.Keigen)

            ' 使用区分
            Me.UsageKindCombo.Items.Clear()
            Me.UsageKindCombo.AddList("使用しない", genmSiyoKbn.SiyoOff)
            Me.UsageKindCombo.AddList("使用する", genmSiyoKbn.SiyoOn)

            SetStaticCombo = 0

        Catch ex As Exception
            ' A new StackTrace taken here has this method at frame 0, so the message names this
            ' form's type and SetStaticCombo rather than the method that actually threw.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ' スプレッド初期設定
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim w_index As Integer
        Dim i As Integer

        ' Same convention as SetStaticCombo: -255 unless every setting below completes.
        SpdInitialize = -255

        Try

            PO_ErrMsg = ""

            ' タブなしシート
            MainSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            MainSpread.Dock = DockStyle.Fill

            ' フォーカスインジケータ表示設定
            SpdComm.SetFocusIndicator(MainSpread)

            ' IME動作制御(半角系半角,全角系全角)
            SpdComm.ChangeInputmap(MainSpread)

            ' 選択セル範囲モードを単一セル選択モードに設定
            MainSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With Me.spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                .Columns(-1).Resizable = False          '列幅の変更
                .RowHeader.Columns(-1).Resizable = False    '行幅の変更
                .Rows.Default.Height = 20               '行の高さ
                .Rows(-1).Resizable = False             '行の高さの変更(行ヘッダの境界線をD&D)
                .ColumnHeader.Rows(-1).Resizable = False    '行の高さの変更(列ヘッダの境界線をD&D)

                ' Columns from ColCnt_Dsp up to ColCnt_All - 1 exist only to hold data and are
                ' always hidden; only the first ColCnt_Dsp columns can be shown.
                .ColumnCount = m_SpdInfo.ColCnt_All

                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                ' Each flag stands for one displayable column and starts False, so a column stays
                ' visible only if some displayed field claims it.
                Dim w_ColDspInfo(m_SpdInfo.ColCnt_Dsp - 1) As Boolean

                For i = 0 To w_ColDspInfo.Length - 1
                    w_ColDspInfo(i) = False
                Next

                ' Fld(0) through Fld(2) are checked; a displayed field marks every column it
                ' spans, e.g. Retu 1 with ColSpan 2 marks columns 1 and 2.
                For w_index = 0 To 2
                    With m_SpdInfo.Fld(w_index)
                        If .IsDisp = True Then
                            For i = .Retu To (.Retu + .ColSpan - 1)
                                w_ColDspInfo(i) = True
                            Next
                        End If
                    End With
                Next

                ' Columns no displayed field claimed are hidden individually, on top of the range
                ' already hidden above.
                For i = 0 To w_ColDspInfo.Length - 1
                    If w_ColDspInfo(i) = False Then
                        Me.spd1_Main.Columns(i).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        End Try
    End Function

#End Region

#Region "モード別コントロール制御処理"

    ''' <summary>モード別処理</summary>
    ''' <param name="PI_Mode">変更する画面モード</param>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Any message collected in strLog, from a bad mode or an exception, is shown once in the
        ' Finally block.
        Const FUNCTION_NAME As String = "SubChangeMode"
        Dim strLog As String = ""

        Try
            '**********************************************************************************
            ' ボタンのEnable/Visibleプロパティ/ラベル切り替え
            '**********************************************************************************
            Select Case PI_Mode
                ' The init-error mode hides and disables all three groups and puts F5 to F11 out
                ' of use, leaving the user nothing to operate on the form.
                Case MyMode.InitErr
                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.KeyInp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Key entry re-enables every input inside the key panel, then runs the tax
                    ' category selection handler with no sender so that controls depending on the
                    ' current selection are brought up to date.
                    SetChildCtrlEnabled(Me.pnlKey, True)
                    Call cboKazei_SelectedIndexChanged(Nothing, Nothing)

                    With Me.grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.DataInp
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' During data entry the key panel stays visible but its inputs are disabled,
                    ' so the key of the record being edited cannot change underneath the entered
                    ' data.
                    SetChildCtrlEnabled(Me.pnlKey, False)

                    With Me.grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' Header inputs are editable only when the screen permission allows editing
                    ' values; otherwise they are all disabled through the recursive helper.
                    If Not Me.m_GamenKyoka.EditValue Then
                        SetChildCtrlEnabled(Me.pnlHd, False)
                    End If

                    ' 課税区分の選択値による表示設定
                    If CStr(KazeiCombo.SelectedItem.Tag) = "A2" _
                        OrElse CStr(KazeiCombo.SelectedItem.Tag) = "A9" _
                        OrElse CStr(KazeiCombo.SelectedItem.Tag) = "Q2" _
                        OrElse CStr(KazeiCombo.SelectedItem.Tag) = "Q9" Then

                        ' Tax category codes A2, A9, Q2 and Q9 make the usage kind read-only. This
                        ' reads SelectedItem.Tag, so a category must be selected before entering
                        ' this mode; with none selected, the resulting exception is reported in
                        ' the message box.
                        Me.UsageKindCombo.ReadOnly = True
                    Else
                        Me.UsageKindCombo.ReadOnly = False
                    End If

                    With Me.grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    ' Only F6 is usable on entry to data input; F5 stays out of use until
                    ' ChangeKosinBtnStateToCanUse enables it after an edit.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    strLog = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & PI_Mode & "  " & FUNCTION_NAME & "プロシージャ"
            End Select

            ' The mode is recorded after the control changes, including in the case of an
            ' unrecognized value, which only produces a message.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strLog = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        Finally
            If strLog <> "" Then
                MessageBox.Show(strLog, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, PI_ChildEnabled As Boolean)

        ' 指定されたコンテナ内のコントロールのEnabled変更(再帰的に処理)
        For Each w_ChildControl As Control In PI_Container.Controls
            ' Only input control types and buttons have Enabled switched; labels and other
            ' controls are left alone, and Panel or GroupBox containers are descended into rather
            ' than disabled themselves, so their visible frame stays active.
            Select Case True
                Case TypeOf w_ChildControl Is GrapeCity.Win.Editors.GcTextBox, _
                    TypeOf w_ChildControl Is GrapeCity.Win.Editors.GcNumber, _
                    TypeOf w_ChildControl Is GrapeCity.Win.Editors.GcDate, _
                    TypeOf w_ChildControl Is GrapeCity.Win.Editors.GcComboBox, _
                    TypeOf w_ChildControl Is Ctl_ColorRadio, _
                    TypeOf w_ChildControl Is Ctl_ColorCheck, _
                    TypeOf w_ChildControl Is System.Windows.Forms.Button    ' ※常に更新用

                    w_ChildControl.Enabled = PI_ChildEnabled

                Case TypeOf w_ChildControl Is System.Windows.Forms.Panel, _
                        TypeOf w_ChildControl Is System.Windows.Forms.GroupBox

                    If w_ChildControl.HasChildren Then
                        SetChildCtrlEnabled(w_ChildControl, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Resets the Modified flag of every custom editor found in the given containers, descending
    ''' through nested Panels and GroupBoxes, so that edits are tracked starting from this point.
    ''' </summary>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)

        For w_CtrlCnt As Integer = 0 To PI_Container.Length - 1
            For Each w_ChildControl As Control In PI_Container(w_CtrlCnt).Controls
                Select Case True
                    Case TypeOf w_ChildControl Is Ctl_GcColorText
                        DirectCast(w_ChildControl, Ctl_GcColorText).Modified = False
                    Case TypeOf w_ChildControl Is Ctl_GcColorNum
                        DirectCast(w_ChildControl, Ctl_GcColorNum).Modified = False
                    Case TypeOf w_ChildControl Is Ctl_GcColorDate
                        DirectCast(w_ChildControl, Ctl_GcColorDate).Modified = False
                    Case TypeOf w_ChildControl Is Ctl_GcColorCombo
                        DirectCast(w_ChildControl, Ctl_GcColorCombo).Modified = False
                    Case TypeOf w_ChildControl Is Ctl_GcCdBox
                        DirectCast(w_ChildControl, Ctl_GcCdBox).Modified = False

                    Case TypeOf w_ChildControl Is System.Windows.Forms.Panel, _
                        TypeOf w_ChildControl Is System.Windows.Forms.GroupBox

                        If w_ChildControl.HasChildren Then
                            ' The recursive call passes the single nested container as the
                            ' ParamArray, so each level walks only its own children.
                            InitChildCtrlModified(w_ChildControl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>データ更新ボタンを有効にする処理</summary>
    Private Sub ChangeKosinBtnStateToCanUse()

        ' F5 is enabled only during data entry, when the screen permission allows database
        ' updates, when the user's authority allows editing, and when F5 is currently disabled, so
        ' repeated edits do not call SyoriBtnChg again.
        If m_Mode = MyMode.DataInp AndAlso _
            m_GamenKyoka.DbKousin AndAlso _
            btnF5.Enabled = False AndAlso _
            m_Kengen.Edit = True Then

            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If

    End Sub

#End Region

#Region " セル・エディタ処理 (セル位置によるエディタイメージ変更あり)"

    ''' <summary>
    ''' 指定セルのエディタを表示する処理
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)
        Const FUNCTION_NAME As String = "ShowEditor"
        Dim strLog As String = ""

        Try
            ' 現在の行・列をセット
            m_curCol = PI_Col
            ' The current editor is cleared before SetEditor runs, so an editor left over from the
            ' previous cell is never reused when the new cell has no editor.
            m_curRow = PI_Row
            m_curEditor = Nothing

            ' セル設定(セル設定前に実施すること)
            If PI_EditorFocus Then ShowSetumei("", PI_Row, PI_Col)

            ' アクティブセル設定
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With Me.MainSpread
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            ' 指定セルのエディタ設定処理
            SetEditor()
            ' Cells without a matching editor end here, leaving the grid focused and no editor
            ' shown.
            If m_curEditor Is Nothing Then Exit Sub

            ' セルから値を取得し、エディタに設定
            EditorUpdateFromCell()

            ' エディタの表示位置・サイズ設定
            ResizeEditor()
            ' Order matters: the value is loaded before the editor is sized and shown, and focus
            ' is given last and only when requested.
            m_curEditor.Show()      ' 表示
            If PI_EditorFocus Then
                m_curEditor.Focus() ' フォーカス設定
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strLog = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        Finally
            If strLog <> "" Then
                MessageBox.Show(strLog, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' カレントセルのセル種類によるエディタ選定処理
    ''' </summary>
    Private Sub SetEditor()
        Const FUNCTION_NAME As String = "SetEditor"
        Dim strLog As String = ""
        Dim wIdx As Integer

        Try

            ' カレントセル位置チェック
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                ' カレントセルに対しエディタが対応しているかチェック
                If SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol) = True Then
                    ' GetSpdFldIdx resolves the current row and column to a field index in
                    ' m_SpdInfo, which decides the editor type below.
                    SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, wIdx, 0)

                    ' 項目の属性に応じて操作するエディタコントロールを設定する
                    Select Case wIdx
                        ' Field 1 uses the date editor.
                        Case 1                                  ' 適用開始日
                            m_curEditor = txtEditorYmd

                        ' Fields 2 and 3 share one numeric editor limited to values 0 through 999;
                        ' it is configured again on every selection because the same control
                        ' serves both fields.
                        Case 2, 3                               ' 税率(通常,軽減)
                            With Me.txtEditorNum
                                .orgMinValue = 0
                                .orgMaxValue = 999
                                .SetInputFields(3, 0, "")
                                .ReadOnly = False
                            End With
                            m_curEditor = txtEditorNum

                        Case Else                               ' 対応外
                            ' Field 0 and any other index get no editor, so those cells are not
                            ' edited through this path.
                            m_curEditor = Nothing
                    End Select
                Else
                    m_curEditor = Nothing
                End If
            Else
                m_curEditor = Nothing
            End If

            If m_curEditor IsNot Nothing Then
                ' The field index is stored on the editor so CellUpdateFromEditor knows which
                ' field to write back to without looking the cell up again.
                m_curEditor.Tag = wIdx
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strLog = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        Finally
            If strLog <> "" Then
                MessageBox.Show(strLog, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' セルからエディタへの値更新処理
    ''' </summary>
    ''' <remarks>カレントセルカレントエディタの対応チェックは、事前チェック必要</remarks>
    Private Sub EditorUpdateFromCell()
        Dim FUNCTION_NAME As String = "EditorUpdateFromCell"
        Dim strLog As String = ""
        Dim w_Dan As Integer
        Dim w_SpdComIdx As Integer

        Try
            If m_curEditor Is Nothing Then Exit Sub

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, w_Dan, w_SpdComIdx)

            Select Case True
            Case TypeOf m_curEditor Is Ctl_GcColorText
                With DirectCast(m_curEditor, Ctl_GcColorText)
                    .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    ' Modified is cleared after loading, so loading the cell's own value does not
                    ' count as a user change; CellUpdateFromEditor writes nothing back while this
                    ' flag stays False.
                    .Modified = False
                End With
            Case TypeOf m_curEditor Is Ctl_GcColorNum
                With DirectCast(m_curEditor, Ctl_GcColorNum)
                    .Value = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    .Modified = False
                End With
            Case TypeOf m_curEditor Is Ctl_GcColorDate
                With DirectCast(m_curEditor, Ctl_GcColorDate)
                    .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                    .Modified = False
                End With
            End Select

        Catch ex As Exception
            ' Unlike the other handlers, this trace is built from the exception, so frame 0 is
            ' where it was thrown, which may be inside a called helper.
            Dim st As New StackTrace(ex, True)
            Dim sf As StackFrame = st.GetFrame(0)

            strLog = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        Finally
            If strLog <> "" Then
                MessageBox.Show(strLog, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ResizeEditor()
        Dim SubRect As New Rectangle

        ' エディタの表示位置、サイズ設定
        If m_curEditor IsNot Nothing Then
            ' The editor is inset 2 pixels on each side of the cell rectangle so the grid lines
            ' stay visible; for a cell at Left 100, Top 40, Width 80, Height 20 the editor sits at
            ' 102, 42 with size 76 by 16.
            SubRect = SpdComm.GetCellRectangle(MainSpread, spd1_Main, m_curRow, m_curCol)
            With m_curEditor
                .Width = SubRect.Width - 4
                .Height = SubRect.Height - 4
                .Left = SubRect.Left + 2
                .Top = SubRect.Top + 2
            End With
        End If
    End Sub

    ''' <summary>
    ''' エディタを非表示にする処理
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Const FUNCTION_NAME As String = "HideEditor"
        Dim strLog As String = ""

        Try
            ' Without a current editor there is nothing to write back, so a second call after the
            ' editor is hidden does nothing.
            If m_curEditor Is Nothing Then Exit Sub

            ' セル更新
            Call CellUpdateFromEditor()

            ' エディタを非表示してスプレッドにフォーカス設定
            m_curEditor.Hide()
            If PI_SpdFocus Then MainSpread.Focus()

            ' カレントエディタ解除
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strLog = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        Finally
            If strLog <> "" Then
                MessageBox.Show(strLog, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エディタからセルへの値更新処理
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As System.Windows.Forms.Control = Nothing)
        Dim FUNCTION_NAME As String = "CellUpdateFromEditor"
        Dim strLog As String = ""
        Dim w_CurSpdComIdx As Integer = -1
        Dim w_StartRow As Integer
        Dim w_ModifiedFlg As Boolean = False
        Dim w_StringVal As String = ""
        Dim w_DecimalVal As Decimal = 0
        Dim w_RowAddFlg As Boolean = False

        Try
            ' カレントエディタなしのケース(終端処理用)、処理終了
            If m_curEditor Is Nothing Then Exit Sub

            ' 更新時にラベルを参照漢字表示に切り替えるボタンにフォーカスを移動
            ' →エディタを移動するケースもあるが、一律RowHeader「F12:入力取消」ボタンにフォーカス設定
            '   （ボタンが複数あった場合に更新時切替フラグを確認する）
            Me.ActiveControl = btnF12

            ' エディタのフォーカス設定(※コントロールが隠れるため最後に実行)
            If PI_NewFocusCtl Is Nothing Then
                ' When no new focus target is given, focus goes back to the editor after the
                ' detour through btnF12.
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' カレントセルの更新開始行を取得
            w_StartRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            If IsNumeric(m_curEditor.Tag) Then
                w_CurSpdComIdx = m_curEditor.Tag
            End If
            ' A Tag that is missing or not numeric leaves the index at -1; the message is queued
            ' and shown in the Finally block, and nothing is written.
            If w_CurSpdComIdx = -1 Then
                strLog = "カレントセルに該当するスプレッド項目Idxがありません。(" & FUNCTION_NAME & "関数)" & vbNewLine & _
                         "m_curEditor.Tag = " & m_curEditor.Tag
                Exit Sub
            End If

            Select Case True
            Case TypeOf m_curEditor Is Ctl_GcColorText
                With DirectCast(m_curEditor, Ctl_GcColorText)
                    w_ModifiedFlg = .Modified

                    ' 入力値取得
                    w_StringVal = .Text
                End With
            Case TypeOf m_curEditor Is Ctl_GcColorNum
                With DirectCast(m_curEditor, Ctl_GcColorNum)
                    w_ModifiedFlg = .Modified

                    ' 入力値取得
                    w_DecimalVal = .Value
                End With
            Case TypeOf m_curEditor Is Ctl_GcColorDate
                With DirectCast(m_curEditor, Ctl_GcColorDate)
                    w_ModifiedFlg = .Modified

                    ' 入力値取得
                    If .Value IsNot Nothing Then
                        w_StringVal = Trim(.Text)
                    Else
                    End If
                End With
            Case TypeOf m_curEditor Is Ctl_GcColorCombo
                With DirectCast(m_curEditor, Ctl_GcColorCombo)
                    w_ModifiedFlg = .Modified

                    ' 入力値取得
                    If .DropDownStyle = ComboBoxStyle.DropDownList Then
                        w_StringVal = .SelectedIndex     ' 選択なしの場合0
                        w_StringVal = .SelectedItem.Tag  ' 選択なしの場合0
                        w_StringVal = .SelectedItem.Text ' 選択なしの場合0
                    Else
                        w_StringVal = Trim(.Text)
                    End If
                End With
            End Select

            ' 変更がない場合、処理を抜ける
            If w_ModifiedFlg = False Then Exit Sub

            Select Case w_CurSpdComIdx
                Case 1                                  ' 適用開始日
                    With m_SpdInfo.Fld(1)
                        ' The date field is written from the trimmed editor text, which stays
                        ' empty when the date editor holds no value.
                        SpdComm.SetCellValue_Date(Me.spd1_Main, w_StartRow + .Dan, .Retu, w_StringVal, w_RowAddFlg)
                    End With

                Case 2, 3                               ' 税率(通常,軽減)
                    With m_SpdInfo.Fld(w_CurSpdComIdx)
                        ' Both tax rate fields go through the same numeric setter, and the stored
                        ' Tag selects which field definition supplies the row offset and column.
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, w_StartRow + .Dan, .Retu, w_DecimalVal, w_RowAddFlg)
                    End With

                Case Else
                    strLog = "カレントセルに該当するスプレッド項目Idxがありません。(" & FUNCTION_NAME & "関数)" & vbNewLine & _
                             "m_curEditor.Tag = " & m_curEditor.Tag
                    Exit Sub
            End Select

            ' The flag handed to the cell setter decides whether this write counts as adding a
            ' detail row; the update button is checked whenever it is True, even if no new row
            ' block gets appended.
            If w_RowAddFlg = True Then
                ' 行の追加ができるケースで、最終行以外 → 追加後最終行なし判定
                If m_GamenKyoka.RowAdd Then
                    ' A new block is appended only when the edited block is the last one; with
                    ' RowCount 10 and DanSuu 2, this means a start row of 8.
                    If w_StartRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                        If m_GamenKyoka.RowDel Then
                            ' 前最終行の行ヘッダ「*」表示クリア
                            With m_SpdInfo.Fld(0)
                                ' When rows may be deleted, the key column cell of the former last
                                ' block is unlocked and made editable, now that it is no longer
                                ' the placeholder row.
                                spd1_Main.Cells(w_StartRow + .Dan, .Retu).Locked = False
                                SpdComm.SetCellState_Editable(Me.spd1_Main, w_StartRow + .Dan, .Retu, True)
                            End With
                        End If

                        ' Clearing the row header removes the mark from the block that has just
                        ' become a normal row before the new last block is appended at RowCount.
                        spd1_Main.RowHeader.Cells(w_StartRow, 0).Value = Nothing

                        ' 行追加
                        SpdAddNewRow(spd1_Main.RowCount)
                    End If
                End If

                ' 明細行追加 → 「データ更新」ボタン表示設定
                Call ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim sf As StackFrame = st.GetFrame(0)

            strLog = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString _
                & vbNewLine & sf.GetMethod().Name
        Finally
            If strLog <> "" Then
                MessageBox.Show(strLog, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Tab pressed inside an in-grid editor moves focus to the control after MainSpread instead of
    ''' running the default dialog handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' スプレッドの場合のエディタ対応のため

        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(MainSpread, True, True, True, True)
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

        ' Returning True tells WinForms the Tab key was handled here, so it is not processed
        ' again.
        Return True
    End Function


End Class
