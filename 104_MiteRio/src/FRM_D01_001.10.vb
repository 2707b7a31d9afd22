' Sets how the slip entry form looks and what it allows in each mode. SubChangeMode is the central
' switch: for the init-error state and for the first (key entry) and second (header and detail)
' steps of new, edit and delete, it shows or hides grpKey, grpHd and grpBd, sets read-only boxes,
' title-menu items and the F5–F11 buttons from m_Kengen and m_GamenKyoka, and records the mode in
' m_Mode last. It locks containers through SetChildCtrlEnabled and ChangeEnabled_Panel, and it
' calls HideControls_On_GaikokuFl to show the foreign-only panels and column and to recompute
' grpHd's height, which is cached in m_grpHdHeight for the first-step modes to restore.
' SpdInitialize sets up the detail sheet's columns from m_SpdInfo, and ChangeMenuEnabled moves the
' editor to a row block and enables the row menu items. The functions return 0 on success and
' -255, with a message in PO_ErrMsg, on an exception.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports System.Reflection
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "サブプロセス 見た目をすべてまとめて...統制用"
    '赤伝区分に伴う非表示項目
    Private Function HideControls_On_GaikokuFl(ByVal PI_GaikokuFl As FKDef.genmGaikokuFl, ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255, so any exception leaves the failure code. Only the last step
        ' of the Try sets 0, and SubChangeMode treats any non-zero result as failure.
        HideControls_On_GaikokuFl = -255

        Try
            PO_ErrMsg = ""

            ' Only the Soto value shows the foreign-only items. Every other value hides them and
            ' also switches the text boxes below to Hiragana input.
            Dim bVisibleFl As Boolean = (PI_GaikokuFl = FKDef.genmGaikokuFl.Soto)

            ' Only direct Panel children of pnlHd whose Tag is exactly 海外 are toggled. Nested
            ' panels and other control types are left as they are.
            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso CStr(ctl.Tag) = "海外" Then
                    ctl.Visible = bVisibleFl
                End If
            Next

            'スプレッドの輸入項目の列
            With m_SpdInfo.Fld(15)
                ' Field 15's column in spd1_Main follows the same flag as the tagged panels.
                spd1_Main.Columns(.Retu).Visible = bVisibleFl
            End With

            'GRAPECITY項目
            Dim pmode As System.Windows.Forms.ImeMode
            ' Foreign customers get IME off, so the name, address, contact and name boxes below
            ' take direct input. All others get Hiragana.
            If bVisibleFl = True Then
                pmode = ImeMode.Off
            Else
                pmode = ImeMode.Hiragana
            End If
            txtNounyuNm1.ImeMode = pmode
            txtNounyuNm2.ImeMode = pmode
            txtAdr1.ImeMode = pmode
            txtAdr2.ImeMode = pmode
            txtAdr3.ImeMode = pmode
            txtAdr4.ImeMode = pmode

            txtNounyuGotantou.ImeMode = pmode
            txtGotantou.ImeMode = pmode

            txtKenmei.ImeMode = pmode

            txtTekiNm1.ImeMode = pmode
            txtTekiNm2.ImeMode = pmode
            txtNounyuKigenNm.ImeMode = pmode
            txtNounyuBasyoNm.ImeMode = pmode
            txtTorihikiNm.ImeMode = pmode
            txtYukoKigenNm.ImeMode = pmode

            '画面下部の位置を修正
            Dim bottom As Integer = 0
            ' This is measured after the toggling above, so hidden foreign panels no longer count:
            ' bottom becomes the largest Top + Height among the visible Panel children. The
            ' Visible getter also reflects the parents, which is why SubChangeMode shows grpHd
            ' before calling this.
            For Each ctl As Control In pnlHd.Controls
                If TypeOf ctl Is Panel AndAlso ctl.Visible Then
                    If ctl.Top + ctl.Height > bottom Then
                        bottom = ctl.Top + ctl.Height
                    End If
                End If
            Next
            ' A fixed 37 pixels is added below the lowest visible panel; for example, a bottom of
            ' 200 gives a height of 237.
            grpHd.Height = bottom + 1 + 3 + 33
            ' The height is cached so the first-step modes in SubChangeMode can restore grpHd to
            ' it. It stays 0 until this method has succeeded once.
            m_grpHdHeight = grpHd.Height

            HideControls_On_GaikokuFl = 0

        Catch ex As Exception
            ' The StackTrace is built inside the Catch, so frame 0 is this method and the message
            ' names this class and method. The return value stays -255.
            Dim st As New StackTrace()
            With st.GetFrame(0)
                PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + .GetMethod.ReflectedType.ToString() + vbCrLf + .GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' ファーストチェックでコケたら＝初期化できずでEnd
    ''' 初期化できた前提で、メニュー・ファンクション等をアクティブにする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Collects any error from the steps below. The Finally block shows it in a message box, so
        ' this Sub reports its errors itself instead of returning them.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先にメール(&T)", False)
                    FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", False)
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    '二変数を用いることで共通ファンクションにも対応可能
                    SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' In the first step of a new slip, only the key area is shown and editable; the
                ' header and detail groups stay hidden and disabled.
                Case MyMode.Add_1
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先にメール(&T)", False)
                    FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", False)
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    ' A value of 0 means HideControls_On_GaikokuFl has not yet succeeded, so the
                    ' current height is kept. Otherwise the height last computed from the foreign
                    ' flag is restored.
                    If m_grpHdHeight <> 0 Then grpHd.Height = m_grpHdHeight

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(Me.pnlKey, True)

                    ' With the Nyuryoku numbering method the number is typed in, so the box is
                    ' editable. Otherwise the box is read-only and titled as a provisional number.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblMitNo_Title.Text = "見積No"
                        txtMitNo.ReadOnly = False
                    Else
                        lblMitNo_Title.Text = "仮見積No"
                        txtMitNo.ReadOnly = True
                    End If

                    txtMitNo.SideButtons(0).Visible = ButtonVisibility.NotShown
                    txtTokskCd.ReadOnly = False
                    txtTokskNm1.ReadOnly = False
                    txtTokskNm2.ReadOnly = False
                    cboTaxProcFl.ReadOnly = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.InUse)
                    ' CInt(True) is -1 in VB, so multiplying by -1 gives state 1 when the user has
                    ' edit or view permission, and 0 when not.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, FRM_COM01_001.SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, FRM_COM01_001.SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' In the first step of edit or delete, the number box is editable and its side
                ' button is always shown, while the other key fields are read-only.
                Case MyMode.Edit_1, MyMode.Delete_1
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先にメール(&T)", False)
                    FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", False)
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    If m_grpHdHeight <> 0 Then grpHd.Height = m_grpHdHeight

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(Me.pnlKey, True)

                    lblMitNo_Title.Text = "見積No"
                    txtMitNo.ReadOnly = False

                    txtMitNo.SideButtons(0).Visible = ButtonVisibility.ShowAlways
                    txtTokskCd.ReadOnly = True
                    txtTokskNm1.ReadOnly = True
                    txtTokskNm2.ReadOnly = True
                    cboTaxProcFl.ReadOnly = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(m_Kengen.Add) * -1, FRM_COM01_001.SyoriBtnState))

                    ' Edit and delete differ only in which of F8 and F9 is the active action; the
                    ' other button follows the user's permission.
                    If PI_Mode = MyMode.Edit_1 Then
                        'ここにF8　登録　が入る
                        SyoriBtnChg(SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, FRM_COM01_001.SyoriBtnState))
                    Else
                        ' F8　登録　が入らない
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, FRM_COM01_001.SyoriBtnState))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.InUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' In the second step, the key area stays visible but its children are locked, and
                ' the header and detail groups open.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2


                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先にメール(&T)", True)
                    FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", True)
                    ' The tax-processing change item is enabled only for edit or delete when
                    ' values may be edited. Nothing in this branch disables it, so otherwise it
                    ' keeps its earlier state.
                    If PI_Mode <> MyMode.Add_2 AndAlso m_GamenKyoka.EditValue Then
                        FK01_SetMenuItemEnable(Me.titleMenu, "税処理区分変更(&Z)", True)
                    End If

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Locks every listed input in the key panel, including those in nested panels,
                    ' before the cases below re-enable particular boxes.
                    SetChildCtrlEnabled(Me.pnlKey, False)
                    If PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        '新規_2かつ、採番方法が入力(5)の場合は修正可
                        With txtMitNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    With txtTokskCd
                        .Enabled = True
                        .ReadOnly = True     '得意先マスタ参照して実名が表示されている状態で、Enterで得意先検索するのを防ぐ
                    End With

                    ' grpHd must be visible before HideControls_On_GaikokuFl runs, because that
                    ' method measures panels through their Visible property, which reads False
                    ' while a parent is hidden.
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    Dim msg As String = ""
                    ShrinkHeaderPanel(msg)

                    '画面固定
                    If m_GamenKyoka.EditValue = False Then
                        SetChildCtrlEnabled(Me.pnlHd, False)
                        ChangeEnabled_Panel(Me.pnlMitState, False)
                        txtZeiSum.Enabled = False
                        txtNebiki.Enabled = False
                        txtTokskNm1.Enabled = False
                        txtTokskNm2.Enabled = False
                    End If

                    ' On failure the Sub returns early. Finally still shows the message, but grpBd
                    ' stays hidden, SetSokudenCheck is skipped and m_Mode keeps its previous
                    ' value.
                    If HideControls_On_GaikokuFl(m_Toksk.GAIKOKU_FL, strErrMsg) <> 0 Then Exit Sub

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    '画面固定
                    If m_GamenKyoka.EditValue = False Then
                        ' The lock is applied again once grpBd is shown, so the header stays fixed
                        ' when values may not be edited.
                        SetChildCtrlEnabled(Me.pnlHd, False)
                        txtZeiSum.Enabled = False
                        txtNebiki.Enabled = False
                        txtTokskNm1.Enabled = False
                        txtTokskNm2.Enabled = False
                    End If


                    ' Edit_2 never enables F5. New and delete tie it to the DbKousin permission,
                    ' using the same -1 negation as above.
                    If PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, FRM_COM01_001.SyoriBtnState))
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    ' These calls have no negation, so CInt of each comparison gives -1 for the
                    ' matching mode and 0 for the others. Exactly one of F7, F8 and F9 gets state
                    ' -1.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(PI_Mode = MyMode.Add_2), FRM_COM01_001.SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(PI_Mode = MyMode.Edit_2), FRM_COM01_001.SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(PI_Mode = MyMode.Delete_2), FRM_COM01_001.SyoriBtnState))


                    ' F10 is offered only while editing an existing slip, and only to users who
                    ' may add.
                    If PI_Mode = MyMode.Edit_2 AndAlso m_Kengen.Add Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                Case Else
                    ' An unknown mode only sets this message and execution continues. As a result,
                    ' lblMode is cleared, lblDenpyoInfo is emptied and m_Mode still takes the
                    ' unknown value before Finally shows the message.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                        "PI_Mode = " & CInt(PI_Mode) & _
                        "  SubChangeModeプロシージャ"
            End Select

            ' This call runs for every mode, including unknown ones, after the groups are laid
            ' out.
            SetSokudenCheck(PI_Mode)

            '注 StatusMsgは共通項目扱い
            With lblMode
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = FK01.gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = FK01.gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = FK01.gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            ' Only second-step edit or delete shows the stored slip's change date and input person
            ' from m_MitOld. Every other mode clears the label.
            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    lblDenpyoInfo.Text = "更新日時：" & m_MitOld.CHG_YMD & vbCrLf & _
                        "入力担当者：" & m_MitOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            ' m_Mode is set last, so an exception or early exit above leaves it at the previous
            ' mode.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            With st.GetFrame(0)
                strErrMsg = ex.Message + vbCrLf + vbCrLf + .GetMethod.ReflectedType.ToString() + vbCrLf + .GetMethod.Name
            End With
        Finally
            ' This is the shared exit for both the Case Else message and exceptions, using
            ' C_GAMEN_NAME as the caption.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 【用途】　プロパティの設定・読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Walks the tree recursively and matches controls by TypeName, the runtime class name, so
        ' a derived class with another name is not matched. Labels and other unlisted types keep
        ' their state.
        For Each ctl As Control In PI_Container.Controls
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' pnlMitState is not recursed into. It is enabled or disabled as a whole and
                    ' recolored by ChangeEnabled_Panel.
                    If ctl.Name = Me.pnlMitState.Name Then
                        'パネル生成されたら中が自動制御され、名前が消え、変なコントロールを生成しはじめて、なんか起きるため、（でに出来た子コントロールは処理が大変だし）回避
                        ChangeEnabled_Panel(CType(ctl, Panel), PI_ChildEnabled)
                    ElseIf ctl.HasChildren Then
                        'パネル内に子コントロールがないのに、ctl.Controls.Itemで当たらんコントロールあたりにいくと落とす為。
                        SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Disabling paints the panel with lockedBackColor so the lock can be seen. Enabling resets the
    ''' color to Transparent so the parent's color shows through.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        With PI_Panel
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = lockedBackColor
            End If
        End With
    End Sub

    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        SpdInitialize = -255

        Try
            PO_ErrMsg = ""

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            spd1.Dock = DockStyle.Fill

            SetFocusIndicator(spd1)

            ChangeInputmap(spd1)

            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = OperationMode.Normal
                ' Index -1 addresses every column or row in FarPoint Spread, so the user cannot
                ' resize header widths, row heights or header heights.
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20.0F
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                ' All columns are created, but those from ColCnt_Dsp to ColCnt_All - 1 are always
                ' hidden. Only the first ColCnt_Dsp columns can be displayed.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False                'SJIS対策用に追加した合計列以降は非表示

                ' VB array bounds are upper bounds, so ColCnt_Dsp - 1 gives exactly one flag per
                ' displayable column.
                Dim arrVisibleFlg As Boolean() = New Boolean(m_SpdInfo.ColCnt_Dsp - 1) {}
                Dim i As Integer

                For i = 0 To arrVisibleFlg.Length - 1
                    arrVisibleFlg(i) = False
                Next

                ' Fields 0 to 28 are scanned, and a displayed field marks every column it spans;
                ' for example, Retu 4 with ColSpan 2 marks columns 4 and 5. A span that reaches
                ' past ColCnt_Dsp - 1 throws, and the Catch turns that into -255.
                For j As Integer = 0 To 28
                    With m_SpdInfo.Fld(j)
                        If .IsDisp = True Then
                            For i = .Retu To .Retu + .ColSpan - 1
                                arrVisibleFlg(i) = True
                            Next
                        End If
                    End With
                Next

                ' This loop only hides columns and never sets any visible, so a column already
                ' hidden elsewhere stays hidden.
                For i = 0 To arrVisibleFlg.Length - 1
                    If arrVisibleFlg(i) = False Then
                        .Columns(i).Visible = False
                    End If
                Next
            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            With st.GetFrame(0)
                PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + .GetMethod.ReflectedType.ToString() + vbCrLf + .GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Takes the target row, first moves the editor there, then enables the row menu items from the
    ''' m_GamenKyoka permissions. Every item is disabled when EditValue is False.
    ''' </summary>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        ChangeMenuEnabled = -255

        Try
            PO_ErrMsg = ""

            ' Rows come in blocks of DanSuu per detail line, and subtracting the remainder gives
            ' the block's first row; for example, DanSuu 3 and row 7 give 6.
            Dim kmkRow As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)   '科目の見出し行を取得する
            Dim IDOkmkRow As Integer = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)

            Call HideEditor(True)
            ' Keeps the editor at the same offset inside PI_Row's block. With DanSuu 3, m_curRow 7
            ' (block 6) and PI_Row 10 (block 9), the editor opens on row 10 in column m_curCol.
            Call ShowEditor(m_curRow + (IDOkmkRow - kmkRow), m_curCol, True, False)

            '行追加可能な位置：登録済行の最終行の次　かつ　行見出し行以外(書き換え後のカーソル行を基準としたときの)最終行
            Dim AddRow As Integer
            ' When rows may be added, the last block of DanSuu rows is excluded. For example, 12
            ' rows with DanSuu 3 give AddRow 8; without RowAdd, AddRow is 11.
            AddRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                AddRow = AddRow - m_SpdInfo.DanSuu
            End If

            If m_GamenKyoka.EditValue Then
                If m_GamenKyoka.RowAdd Then
                    ' Insertion is allowed on any row up to AddRow.
                    If PI_Row <= AddRow Then
                        mnuRowIns.Enabled = True
                    Else
                        mnuRowIns.Enabled = False
                    End If
                Else
                    mnuRowIns.Enabled = False
                End If
            Else
                mnuRowIns.Enabled = False
            End If


            If m_GamenKyoka.EditValue Then
                If m_GamenKyoka.RowAdd Then
                    mnuMultiRowIns.Enabled = True
                Else
                    mnuMultiRowIns.Enabled = False
                End If
            Else
                mnuMultiRowIns.Enabled = False
            End If

            If m_GamenKyoka.EditValue Then
                If m_GamenKyoka.RowMov Then
                    ' Moving up needs a block above, so the first block (rows 0 to DanSuu - 1) is
                    ' excluded. With DanSuu 3 and AddRow 8, this enables rows 3 to 8.
                    If m_SpdInfo.DanSuu - 1 < PI_Row AndAlso PI_Row <= AddRow Then
                        mnuRowUp.Enabled = True
                    Else
                        mnuRowUp.Enabled = False
                    End If
                Else
                    mnuRowUp.Enabled = False
                End If
            Else
                mnuRowUp.Enabled = False
            End If

            If m_GamenKyoka.EditValue Then
                If m_GamenKyoka.RowMov Then
                    ' Moving down needs a block below, so the last block up to AddRow is excluded.
                    ' With DanSuu 3 and AddRow 8, this enables rows 0 to 5.
                    If 0 <= PI_Row AndAlso PI_Row <= AddRow - m_SpdInfo.DanSuu Then
                        mnuRowDown.Enabled = True
                    Else
                        mnuRowDown.Enabled = False
                    End If
                Else
                    mnuRowDown.Enabled = False
                End If
            Else
                mnuRowDown.Enabled = False
            End If

            ' Deleting all rows depends only on EditValue and RowDel, not on the row.
            If m_GamenKyoka.EditValue Then
                If m_GamenKyoka.RowDel Then
                    mnuAllRowDel.Enabled = True
                Else
                    mnuAllRowDel.Enabled = False
                End If
            Else
                mnuAllRowDel.Enabled = False
            End If

            '別伝票明細コピー
            If m_GamenKyoka.EditValue Then
                ' Copying details from another slip uses the same EditValue and RowAdd checks as
                ' multi-row insert.
                If m_GamenKyoka.RowAdd Then
                    mnuAnotherDenMeisaiCopy.Enabled = True
                Else
                    mnuAnotherDenMeisaiCopy.Enabled = False
                End If
            Else
                mnuAnotherDenMeisaiCopy.Enabled = False
            End If

            ChangeMenuEnabled = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            With st.GetFrame(0)
                PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + .GetMethod.ReflectedType.ToString() + vbCrLf + .GetMethod.Name
            End With
        End Try

    End Function

#End Region

End Class
