' Switches a slip-entry form (with receiving and shipping warehouse codes) between its modes, and
' manages its custom input controls and the spread cell editor. SubChangeMode does the main work.
' For each MyMode value it shows or hides the key, header and detail groups and locks the key
' fields. It uses the processing-type combo index to decide which header dates and move-warehouse
' fields appear, and it sets function keys F5 to F11 from the permission and screen-control
' structures. Finally it stores the mode in m_Mode, which ChangeKosinBtnStateToCanUse later reads.
' The recursive helpers walk nested Panel and GroupBox controls, and ShowEditor moves the active
' spread cell and overlays the editor chosen by SetEditor.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    '現在編集中のセル位置

    'モード(MyMode列挙体)
    '権限(typKengen構造体)
    '画面項目項目制御(typGamenKyoka構造体)
    'データベース更新前の値の保持
    '採番パターン情報保持用構造体

#Region " モードチェンジ "
    ''' <summary>
    ''' m_Mode is only assigned at the very end, so anything triggered while controls are being
    ''' switched still sees the previous mode. An unknown mode leaves the groups and keys as they
    ''' were, clears the mode label, still stores PI_Mode, and reports the value through the warning
    ''' box in Finally.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Const CALLED_SUB_NAME = "SubChangeMode"

        Dim strMsg_If As String = ""

        Try

            '画面モードに応じて、メニューボタン、各入力項目の状態を変更する。

            Select Case PI_Mode

                ' After an initialization error, all three groups are hidden and disabled and
                ' every key from F5 to F11 is marked out of use, so nothing on the screen can be
                ' entered.
                Case MyMode.InitErr

                    FK01_SetMenuItemEnable(titleMenu, "メール送信(入庫へ)(&Z)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    With HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpKey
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

                ' In new-slip key entry, only the key group is visible, and the processing type
                ' and both warehouse codes are editable.
                Case MyMode.AddSelectWarehouse

                    'KEY入力
                    FK01_SetMenuItemEnable(titleMenu, "メール送信(入庫へ)(&Z)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    With HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(CType(pnlKey, Control), True)

                    '採番方法によってKEY項目の入力可不可を制御
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then

                        lblDenNo_Title.Text = "伝票No"
                        txtDenNo.ReadOnly = False

                    Else

                        lblDenNo_Title.Text = "仮伝票No"
                        txtDenNo.ReadOnly = True

                    End If

                    cboSyoriKbn.ReadOnly = False
                    txtNyuSoukoCd.ReadOnly = False
                    txtSyuSoukoCd.ReadOnly = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' VB converts True to -1, so negating it gives state value 1 for a granted
                    ' permission and 0 for a denied one. F8 counts as granted when either the edit
                    ' or the view flag is set.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(-CType((m_Kengen.Edit Or m_Kengen.Syokai), Integer), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(-CType(m_Kengen.Delete, Integer), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In existing-slip key entry, only the slip number can be typed. The processing
                ' type and warehouse codes are locked.
                Case MyMode.EditSelectVoucher, MyMode.DeleteSelectVoucher

                    'KEY入力
                    FK01_SetMenuItemEnable(titleMenu, "メール送信(入庫へ)(&Z)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    With HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(CType(pnlKey, Control), True)

                    lblDenNo_Title.Text = "伝票No"
                    txtDenNo.ReadOnly = False

                    cboSyoriKbn.ReadOnly = True
                    txtNyuSoukoCd.ReadOnly = True
                    txtSyuSoukoCd.ReadOnly = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(-CType(m_Kengen.Add, Integer), SyoriBtnState))
                    ' The key for the current operation is marked in use and the other one follows
                    ' permissions. For example, EditSelectVoucher sets F8 in use and F9 from the
                    ' delete flag, and DeleteSelectVoucher swaps the two.
                    If PI_Mode = MyMode.EditSelectVoucher Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(-CType(m_Kengen.Delete, Integer), SyoriBtnState))
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(-CType((m_Kengen.Edit Or m_Kengen.Syokai), Integer), SyoriBtnState))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' The same header and detail layout is used for add, edit and delete. Only the
                ' slip-number field, the keys and the mode label differ between them.
                Case MyMode.AddEntry, MyMode.EditEntry, MyMode.DeleteEntry

                    ' The mail menu item is enabled only when the combo index matches the index
                    ' returned for code "710". Otherwise it keeps its current state, which the
                    ' key-entry modes above set to disabled.
                    If cboSyoriKbn.SelectedIndex = CInt(GetSyoriKbnIdx("710")) Then
                        'メール送信(入庫へ)
                        FK01_SetMenuItemEnable(titleMenu, "メール送信(入庫へ)(&Z)", True)
                    End If

                    'ヘッダ情報入力
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With

                    ' The key fields are disabled while the key group stays visible, so the chosen
                    ' keys remain readable during header entry.
                    SetChildCtrlEnabled(CType(pnlKey, Control), False)

                    '新規モードのヘッダ入力へ移行するときだけ必要の無い項目を入力不可にする
                    '採番方法が入力指定の場合は、入力可とする。
                    If PI_Mode = MyMode.AddEntry And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then

                        With txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With

                    End If

                    With HeaderGroup
                        .Enabled = True
                        .Visible = True
                    End With

                    '処理区分
                    If cboSyoriKbn.SelectedIndex = 1 Then
                        lblOutYmd_Title.Visible = False
                        txtOutYmd.Enabled = False
                        txtOutYmd.Visible = False
                    Else
                        lblOutYmd_Title.Visible = True
                        txtOutYmd.Enabled = True
                        txtOutYmd.Visible = True
                    End If

                    '処理区分によって入庫日付入力可または不可
                    If cboSyoriKbn.SelectedIndex = 1 OrElse cboSyoriKbn.SelectedIndex = 3 OrElse cboSyoriKbn.SelectedIndex = 4 Then
                        lblInYmd_Title.Visible = True
                        txtInYmd.Enabled = True
                        txtInYmd.Visible = True
                    Else
                        lblInYmd_Title.Visible = False
                        txtInYmd.Enabled = False
                        txtInYmd.Visible = False
                    End If

                    '処理区分によって移動倉庫入力可または不可
                    If cboSyoriKbn.SelectedIndex = 3 Then
                        lblIdoSouko_Title.Visible = True
                        txtIdoSoukoCd.Enabled = True
                        txtIdoSoukoCd.Visible = True
                        lblIdoSoukoRm.Visible = True
                    Else
                        lblIdoSouko_Title.Visible = False
                        txtIdoSoukoCd.Enabled = False
                        txtIdoSoukoCd.Visible = False
                        lblIdoSoukoRm.Visible = False
                    End If

                    '画面項目制御テーブルの値によっては入力を禁止する。
                    If m_GamenKyoka.EditValue = False Then
                        SetChildCtrlEnabled(CType(HeaderPanel, Control), False)
                    End If

                    '明細情報入力
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' In EditEntry, F5 starts out of use and ChangeKosinBtnStateToCanUse turns it
                    ' on later. The other modes take it from DbKousin through the same -1 to 1
                    ' conversion.
                    If PI_Mode = MyMode.EditEntry Then

                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

                    Else

                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(-CType(m_GamenKyoka.DbKousin, Integer), SyoriBtnState))

                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' These lines have no negation, so a True comparison becomes -1 and False
                    ' becomes 0. The current mode's key therefore gets state value -1 and the
                    ' other two get 0.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CType((PI_Mode = MyMode.AddEntry), Integer), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CType((PI_Mode = MyMode.EditEntry), Integer), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CType((PI_Mode = MyMode.DeleteEntry), Integer), SyoriBtnState))
                    ' F10 is offered only when editing an existing slip, with add permission, and
                    ' with a combo index other than 5.
                    If PI_Mode = MyMode.EditEntry AndAlso m_Kengen.Add AndAlso cboSyoriKbn.SelectedIndex <> 5 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else

                    strMsg_If = "入力パラメータが不正です。" & vbCrLf &
                                "PI_Mode = " & CStr(PI_Mode) & "  " & CALLED_SUB_NAME & "プロシージャ"

            End Select

            'モードをラベルに表示
            With lblMode
                ' The text and colour follow the operation, so the selection mode and the entry
                ' mode of the same operation share one label.
                Select Case PI_Mode
                    Case MyMode.AddSelectWarehouse, MyMode.AddEntry
                        .Text = "新規伝票"
                        .BackColor = gcolorModeNew
                    Case MyMode.EditSelectVoucher, MyMode.EditEntry
                        .Text = "伝票修正"
                        .BackColor = gcolorModeEdt
                    Case MyMode.DeleteSelectVoucher, MyMode.DeleteEntry
                        .Text = "伝票削除"
                        .BackColor = gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            ' Only the entry modes for an existing slip show the stored update time and input
            ' operator held in m_NskOld.
            Select Case PI_Mode
                Case MyMode.EditEntry, MyMode.DeleteEntry
                    lblDenpyoInfo.Text = "更新日時：" & m_NskOld.CHG_YMD & vbCrLf &
                                         "入力担当者：" & m_NskOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select


            '現在のモードを保存しておく。
            m_Mode = PI_Mode

        Catch ex As Exception

            ' Frame 0 is this method, so the message names its declaring class and method. The
            ' exception is not rethrown.
            Dim currentMethod As System.Diagnostics.StackFrame =
                    New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg_If = ex.Message & vbCrLf & vbCrLf &
                        currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf &
                        currentMethod.GetMethod().Name

        Finally

            ' This is the single display point for both the invalid-mode message and caught
            ' exceptions.
            If strMsg_If <> "" Then
                MessageBox.Show(strMsg_If, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region " 入力部品関連処理 "

    ''' <summary>
    ''' Matching is by exact TypeName, so only these class names are changed and classes derived
    ''' from them are skipped. Panels and group boxes are searched at any depth, while other
    ''' containers and control types are left untouched.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        '取得したControlのリストに含まれる、自作画面部品コントロールのみを操作する。
        For Each ctrl As Control In PI_Container.Controls

            Select Case TypeName(ctrl)

                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo",
                     "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio",
                     "Button"

                    ctrl.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"
                    If ctrl.HasChildren Then
                        '入れ子になっているパネル他を再帰処理
                        SetChildCtrlEnabled(ctrl, PI_ChildEnabled)
                    End If
            End Select

        Next

    End Sub

    ''' <summary>
    ''' ParamArray lets a caller pass several containers, and each nested container is wrapped in a
    ''' one-element array for the recursive call. Check and radio controls are not among the types
    ''' reset here.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        '取得したControlのリストに含まれる、自作画面部品コントロールの.Modified値を初期化する。
        For Each ctnr As Control In PI_Container

            For Each ctrl As Control In ctnr.Controls

                Select Case TypeName(ctrl)

                    Case "Ctl_GcColorText"
                        CType(ctrl, Ctl_GcColorText).Modified = False

                    Case "Ctl_GcColorNum"
                        CType(ctrl, Ctl_GcColorNum).Modified = False

                    Case "Ctl_GcColorDate"
                        CType(ctrl, Ctl_GcColorDate).Modified = False

                    Case "Ctl_GcColorCombo"
                        CType(ctrl, Ctl_GcColorCombo).Modified = False

                    Case "Ctl_GcCdBox"
                        CType(ctrl, Ctl_GcCdBox).Modified = False

                    Case "Panel", "GroupBox"
                        If ctrl.HasChildren Then
                            '入れ子になっているパネル他を再帰処理
                            InitChildCtrlModified(New Control() {ctrl})
                        End If
                End Select

            Next

        Next

    End Sub

    ''' <summary>
    ''' Drop support is enabled only on text controls whose first side button is visible. Panels and
    ''' group boxes are descended recursively.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        '取得したControlのリストに含まれる、自作画面部品コントロールのAllowDropを設定する。
        For Each ctnr As Control In PI_Container

            For Each ctrl As Control In ctnr.Controls

                ' Select Case True takes the first TypeOf test that matches, and TypeOf also
                ' matches derived classes.
                Select Case True

                    Case TypeOf ctrl Is Ctl_GcColorText

                        With CType(ctrl, Ctl_GcColorText)

                            ' The Count check guards Item(0). Only the first side button decides
                            ' whether drop is allowed.
                            If .SideButtons.Count > 0 AndAlso
                               .SideButtons.Item(0).Visible <> ButtonVisibility.NotShown Then
                                'コントロールのSideButtonsを持ち、そのボタンが表示しない設定でないなら

                                .DropDown.AllowDrop = True

                            End If

                        End With

                    Case TypeOf ctrl Is Panel, TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren Then
                            '入れ子になっているパネル他を再帰処理
                            InitChildCtrlAllowDrop(New Control() {ctrl})
                        End If
                End Select

            Next

        Next

    End Sub

    ''' <summary>
    ''' F5 is enabled in EditEntry only when the screen allows database updates, the user has edit
    ''' permission, and the button is still disabled. The last check means repeated calls change
    ''' nothing once it is on.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()

        If m_Mode = MyMode.EditEntry AndAlso m_GamenKyoka.DbKousin AndAlso Not btnF5.Enabled AndAlso m_Kengen.Edit Then

            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

        End If

    End Sub
#End Region

#Region " コントロールのフォーカス関連処理 "

    ''' <summary>
    ''' PI_EditorFocus False positions and shows the editor without clearing the description text
    ''' and without taking focus.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                           Optional ByVal PI_EditorFocus As Boolean = True,
                           Optional ByVal PI_AutoSansyo As Boolean = False)

        Dim strMsg_If As String = ""

        Try

            ' m_curEditor is cleared here so that the Nothing check below reflects only what
            ' SetEditor assigns for this cell.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing

            If PI_EditorFocus Then
                ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column skips activating the spread cell, but editor setup still
            ' runs.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then

                With MainSpread
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Nearest scrolls only as far as needed to bring the cell into view.
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With

            End If

            ' エディタをセット
            SetEditor()

            ' When this cell has no editor the method returns. Finally still runs, but with an
            ' empty message, so no box appears.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' エディタの値を更新
            EditorUpdateFromCell()

            ' リサイズ
            ResizeEditor()

            ' 表示
            m_curEditor.Show()
            ' The editor has already been filled and sized, and BringToFront keeps it drawn above
            ' the spread.
            m_curEditor.BringToFront()

            ' Focus moves to the editor only when the caller asked for it, so the caller can set
            ' the cell without taking focus away.
            If PI_EditorFocus Then
                ' エディタフォーカス
                m_curEditor.Focus()
            End If

        Catch ex As Exception

            Dim currentMethod As System.Diagnostics.StackFrame =
                    New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg_If = ex.Message & vbCrLf & vbCrLf &
                        currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf &
                        currentMethod.GetMethod().Name

        Finally

            If strMsg_If <> "" Then
                MessageBox.Show(strMsg_If, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

#End Region

End Class
