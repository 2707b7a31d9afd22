' Switches a partial form between its key-entry, data-entry, combined and error states, and holds
' the helpers that walk its control tree. SubChangeMode is the central step. For the requested
' mode it shows or hides the key, header and detail groups and sets the enabled and read-only
' flags on the order-number and supplier fields. It then sets the F5–F11 processing buttons from
' the permission objects, updates the mode labels and stores the mode in m_Mode.
' SetChildCtrlEnabled, ChangeEnabled_Panel, InitChildCtrlModified and InitChildCtrlAllowDrop
' recurse through nested Panel and GroupBox containers. ChangeKosinBtnStateToCanUse reads m_Mode
' afterwards to re-enable F5 in the edit modes.
Option Explicit On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数・変数定義"

    '----- 画面列挙子宣言 -----

    '----- 構造体変数定義 -----

#End Region

#Region "コントロール"

#End Region

#Region "サブ・ファンクション"

    'クラス内サブ名[SubChangeMode/入力処理モード変更]
    '[引数]
    'PI_Mode            :新しく設定する処理モード
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' msg collects any error text and is the only thing the Finally block checks, so any path
        ' that leaves it non-empty ends in one warning box.
        Dim msg As String = ""

        Try
            ' Each case sets the menu item, the visibility of grpKey, grpHd and grpBd, and all
            ' seven buttons F5–F11, so the resulting screen state does not depend on the previous
            ' mode.
            Select Case PI_Mode
                Case MyMode.InitErr              'エラー終了への経路
                    '----- メニュー項目を使用禁止にする -----
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)
                    '----- 明細部～エラーメッセージを使用禁止にする -----
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- ヘッダ部を使用禁止にする -----
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- キー項目部を使用禁止にする -----
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- ボタンを使用禁止状態にする -----
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' New key entry shows only the key group, with its children enabled and the header
                ' fields made writable even though the header is hidden.
                Case MyMode.Add_1                'キー項目入力（新規）
                    '********** 入力形式が異なる処理モード間を移行する場合には制御項目等をクリアする **********
                    '----- メニュー項目を使用禁止にする -----
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)
                    '----- 明細部～エラーメッセージを使用不許可にする -----
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- ヘッダ部を使用不許可にする -----
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- キー項目部を使用可能にする -----
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)

                    ' With Nyuryoku numbering the user types the order number; any other numbering
                    ' method makes the field read-only and titles it as a provisional number.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblDenNo_Title.Text = "発注No"
                        txtHtuNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮発注No"
                        txtHtuNo.ReadOnly = True
                    End If
                    ' The number field's side button is hidden for new entry, while the edit and
                    ' delete key modes show it always.
                    txtHtuNo.SideButtons(0).Visible = ButtonVisibility.NotShown

                    '----- ヘッダ項目を使用可能にする -----
                    txtJyuNo.ReadOnly = False
                    txtSirskCd.ReadOnly = False
                    txtSirskNm1.ReadOnly = False
                    txtSirskNm2.ReadOnly = False
                    cboTaxProcFl.ReadOnly = False
                    ' A zero m_grpHdHeight leaves the header height as it is; any other value is
                    ' put back as the header height.
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If
                    '----- ボタン使用区分設定 -----
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' The expression yields 1 when the low bit of the permission value is set and
                    ' 0 otherwise: a Boolean True converts to -1, -1 And 1 = 1, and -(1) * -1 = 1,
                    ' while False gives 0. The number is cast straight to SyoriBtnState.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(-((m_Kengen.Edit Or m_Kengen.Syokai) And 1) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(-(m_Kengen.Delete And 1) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit and delete key entry always allow typing the order number and always show
                ' its side button, while the header fields become read-only.
                Case MyMode.Edit_1, _            'キー項目入力（修正）
                     MyMode.Delete_1             'キー項目入力（削除）
                    '********** 入力形式が異なる処理モード間を移行する場合には制御項目等をクリアする **********
                    '----- メニュー項目を使用禁止にする -----
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)
                    '----- 明細部～エラーメッセージを使用不許可にする -----
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- ヘッダ部を使用不許可にする -----
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    '----- キー項目部を使用可能にする -----
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)

                    lblDenNo_Title.Text = "発注No"
                    txtHtuNo.ReadOnly = False
                    txtHtuNo.SideButtons(0).Visible = ButtonVisibility.ShowAlways

                    '----- ヘッダ項目を参照のみにする -----
                    txtJyuNo.ReadOnly = True
                    txtSirskCd.ReadOnly = True
                    txtSirskNm1.ReadOnly = True
                    txtSirskNm2.ReadOnly = True
                    cboTaxProcFl.ReadOnly = True
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If
                    '----- ボタン使用区分設定 -----
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(-(m_Kengen.Add And 1) * -1, SyoriBtnState))
                    ' The button of the current operation stays InUse; the other of F8 and F9
                    ' follows the Edit/Syokai or Delete permission, computed as in the add case.
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(-(m_Kengen.Delete And 1) * -1, SyoriBtnState))
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(-((m_Kengen.Edit Or m_Kengen.Syokai) And 1) * -1, SyoriBtnState))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The three data-entry modes and the two quick modes share one layout; the PI_Mode
                ' checks inside the case separate them.
                Case MyMode.Add_2, _             'データ入力（新規）
                     MyMode.Edit_2, _            'データ入力（修正）
                     MyMode.Delete_2, _          'データ入力（削除）
                     MyMode.QuickEditWithAutoUnload,
                     MyMode.QuickDeleteWithAutoUnload
                    '********** 入力形式が異なる処理モード間を移行する場合には制御項目等をクリアする **********
                    '----- メニュー項目を使用可能にする -----
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", True)
                    '----- キー項目部を使用不許可にする -----
                    With grpKey
                        ' grpKey stays visible and enabled, but SetChildCtrlEnabled then disables
                        ' its listed child types. The order number and supplier fields below are
                        ' re-enabled one by one so focus can still reach them.
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)
                    '----- キー項目に入力フォーカスをセットできるようにする -----
                    If PI_Mode = MyMode.Add_2 And
                        m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With txtHtuNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    ' The supplier code is enabled but read-only in every data mode. The two name
                    ' fields become editable except in Delete_2, where they keep whatever state
                    ' SetChildCtrlEnabled gave them.
                    With txtSirskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With
                    If PI_Mode <> MyMode.Delete_2 Then
                        With txtSirskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtSirskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    '----- ヘッダ部を使用可能にする -----
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    ShrinkHeaderPanel("")
                    lblFilePath.TabStop = False
                    ' A non-zero return leaves the Try at once. This skips the rest of this case,
                    ' SetSokudenCheck, the label updates and the m_Mode assignment, so m_Mode
                    ' keeps the previous mode. The Finally block still shows msg if it is
                    ' non-empty.
                    If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, msg) <> 0 Then
                        Exit Try
                    End If
                    '----- ヘッダ項目の入力可不可状態等をセットする -----
                    If m_GamenKyoka.EditValue = False Then
                        SetChildCtrlEnabled(pnlHd, False)
                        ChangeEnabled_Panel(pnlGenkakeFl, False)
                        txtZeiSum.Enabled = False
                    End If
                    ' A TAX_PROC_FL of 0 hides and disables the cash option; any other value shows
                    ' and enables it.
                    If m_Target.TAX_PROC_FL = 0 Then
                        With radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        With radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If

                    '----- 明細部を使用可能にする -----
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    '----- ボタン使用区分設定 -----
                    If PI_Mode = MyMode.Edit_2 Then                    '   修正時のF5(更新)ボタン使用不可
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(-(m_GamenKyoka.DbKousin And 1) * -1, SyoriBtnState))
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' CType of a Boolean to Integer gives -1 for True and 0 for False. F7
                    ' therefore gets state -1 in Add_2 and 0 otherwise, and the same holds for F8
                    ' in Edit_2 and F9 in Delete_2. These values differ from the 1/0 produced by
                    ' the permission expressions.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CType(PI_Mode = MyMode.Add_2, Integer), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CType(PI_Mode = MyMode.Edit_2, Integer), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CType(PI_Mode = MyMode.Delete_2, Integer), SyoriBtnState))
                    ' F10 is usable only in Edit_2 when FK01.gunyHTU_HISSU_JYUNO is 0 and the user
                    ' holds the Add permission; every other data mode puts it out of use.
                    If PI_Mode = MyMode.Edit_2 AndAlso
                        FK01.gunyHTU_HISSU_JYUNO = 0 AndAlso
                        m_Kengen.Add Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                ' JyuDoujiHtu follows the data-entry layout but titles and locks the number field
                ' as Add_1 does. It leaves F7 InUse and puts F6, F8, F9 and F10 out of use.
                Case MyMode.JyuDoujiHtu
                    '********** 入力形式が異なる処理モード間を移行する場合には制御項目等をクリアする **********
                    '----- メニュー項目を使用可能にする -----
                    FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", True)
                    '----- キー項目部を使用不許可にする -----
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)
                    '----- キー項目に入力フォーカスをセットできるようにする -----
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblDenNo_Title.Text = "発注No"
                        txtHtuNo.Enabled = True
                        txtHtuNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮発注No"
                        txtHtuNo.ReadOnly = True
                    End If
                    With txtSirskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With
                    With txtSirskNm1
                        .Enabled = True
                        .ReadOnly = False
                    End With
                    With txtSirskNm2
                        .Enabled = True
                        .ReadOnly = False
                    End With
                    '----- ヘッダ部を使用可能にする -----
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    ShrinkHeaderPanel("")
                    lblFilePath.TabStop = False
                    If HideControls_On_GaikokuFl(m_Sirsk.GAIKOKU_FL, msg) <> 0 Then
                        Exit Try
                    End If
                    '----- ヘッダ項目の入力可不可状態等をセットする -----
                    If m_GamenKyoka.EditValue = False Then
                        SetChildCtrlEnabled(pnlHd, False)
                        ChangeEnabled_Panel(pnlGenkakeFl, False)
                        txtZeiSum.Enabled = False
                    End If
                    If m_Target.TAX_PROC_FL = 0 Then
                        With radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        With radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If

                    '----- 明細部を使用可能にする -----
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    '----- ボタン使用区分設定 -----
                    SyoriBtnChg(SyoriBtnIdxCom.F5, CType(-(m_GamenKyoka.DbKousin And 1) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                ' An unknown mode only sets msg. The steps after this Select still run, and the
                ' Finally block shows the message.
                Case Else        'エラー
                    msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            'メニュー＆ボタン制御処理を呼ぶ
            SetSokudenCheck(PI_Mode)

            '画面モード表示を変更する
            Select Case PI_Mode
                ' InitErr, JyuDoujiHtu and any unlisted mode fall to Case Else, which clears the
                ' mode label and makes its background transparent.
                Case MyMode.Add_1, MyMode.Add_2
                    With lblMode
                        .Text = "新規伝票"
                        .BackColor = gcolorModeNew
                    End With
                Case MyMode.Edit_1, MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                    With lblMode
                        .Text = "伝票修正"
                        .BackColor = gcolorModeEdt
                    End With
                Case MyMode.Delete_1, MyMode.Delete_2, MyMode.QuickDeleteWithAutoUnload
                    With lblMode
                        .Text = "伝票削除"
                        .BackColor = gcolorModeDel
                    End With
                Case Else
                    With lblMode
                        .Text = ""
                        .BackColor = Color.Transparent
                    End With
            End Select

            ' Only the modes that work on an existing order, read from m_HtuOld, show its import
            ' marker; all others clear it.
            Select Case PI_Mode
                Case MyMode.Edit_1, MyMode.Delete_1, MyMode.QuickEditWithAutoUnload, MyMode.QuickDeleteWithAutoUnload
                    If m_HtuOld.IMPORT_FL <> 0 Then
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    lblDenpyoSyu.Text = ""
            End Select

            ' The update timestamp and input person come from m_HtuOld and are joined with vbCrLf
            ' onto two lines, only for the same existing-order modes.
            Select Case PI_Mode
                Case MyMode.Edit_1, MyMode.Delete_1, MyMode.QuickEditWithAutoUnload, MyMode.QuickDeleteWithAutoUnload
                    lblDenpyoInfo.Text = "更新日時：" & m_HtuOld.CHG_YMD & vbCrLf &
                                         "入力担当者：" & m_HtuOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            ' Both file flags are cleared on every mode change that reaches this point. m_Mode is
            ' written last, so an exception or the early Exit Try leaves it unchanged.
            m_WRFileChangeFl = False
            m_WRFileClearFl = False

            '処理モード更新
            m_Mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and SubChangeMode below the exception text.
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf &
                stk.GetMethod().ReflectedType.ToString & vbCrLf &
                stk.GetMethod().Name

        Finally
            ' Finally runs after success, after an exception and after Exit Try alike, so a
            ' message set anywhere above is shown exactly once.
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recurses through a container and sets Enabled only on the listed input and button types.
    ''' Matching uses TypeName, so the runtime class name must equal one of these strings, and
    ''' labels or other types keep their state.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByVal PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        For Each ctlChild As Control In PI_Container.Controls
            Select Case TypeName(ctlChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate",
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck",
                     "Ctl_ColorRadio", "Button"
                    ctlChild.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' pnlGenkakeFl is not recursed into; ChangeEnabled_Panel sets it as a whole
                    ' and also changes its background. A Panel or GroupBox without children is
                    ' skipped.
                    If ctlChild.Name = pnlGenkakeFl.Name Then
                        ChangeEnabled_Panel(CType(ctlChild, Panel), PI_ChildEnabled)
                    ElseIf ctlChild.HasChildren Then
                        SetChildCtrlEnabled(ctlChild, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub

    '画面オブジェクト状態設定
    '[戻値]　なし
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel,
                                    ByVal PI_Enabled As Boolean)
        ' Disabling paints the panel with CtlDef.lockedBackColor, and enabling resets it to
        ' Transparent rather than to any earlier colour.
        With PI_Panel
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    '子コントロールの変更フラグを初期化する
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        ' Takes any number of containers and clears Modified on the five listed input types in
        ' each. A nested Panel or GroupBox is handled by calling itself with that single
        ' container. Other control types, such as check boxes and radio buttons, are left
        ' untouched.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case TypeName(ctl)
                    Case "Ctl_GcColorText"
                        CType(ctl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(ctl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(ctl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(ctl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(ctl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ctl.HasChildren = True Then
                            InitChildCtrlModified(ctl)
                        End If
                End Select
            Next
        Next
    End Sub

    '子コントロールのドロップを許可する
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Matches with TypeOf, so subclasses of Ctl_GcColorText, Panel and GroupBox also match,
        ' unlike the TypeName checks in the helpers above.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctl Is Ctl_GcColorText
                        With CType(ctl, Ctl_GcColorText)
                            ' Count is checked first and AndAlso short-circuits, so a text box
                            ' with no side buttons never reaches SideButtons(0). Drop is allowed
                            ' only when that first side button is shown.
                            If .SideButtons.Count > 0 AndAlso
                                .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        If ctl.HasChildren = True Then
                            InitChildCtrlAllowDrop(ctl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Switches F5 to CanUse in Edit_2 or QuickEditWithAutoUnload when the DbKousin and Edit
    ''' permissions are set and the button is currently disabled; otherwise it does nothing. It
    ''' relies on m_Mode having been set by SubChangeMode.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        If m_Mode = MyMode.Edit_2 OrElse
            m_Mode = MyMode.QuickEditWithAutoUnload Then
            If m_GamenKyoka.DbKousin AndAlso
                btnF5.Enabled = False AndAlso
                m_Kengen.Edit Then
                SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            End If
        End If
    End Sub

#End Region

End Class
