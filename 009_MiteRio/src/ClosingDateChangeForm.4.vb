' Supports a form that changes the closing-day settings of either a billing-side record (g_Toksk)
' or a payment-side record (g_Sirsk), chosen by g_Target.MstType. SubModeKeyInp resets the shared
' target, record and check-argument globals and returns the screen to key entry. SubModeSyousaiInp
' runs the key check, copies the old values from g_TokskOld or g_SirskOld and the new values from
' g_Toksk or g_Sirsk into the detail panel, and then switches mode. Both entry routines end in a
' Finally block that sets focus and then shows any exception text. Recursive helpers walk nested
' Panel and GroupBox containers to toggle Enabled, clear Modified flags and turn on drop for text
' boxes with side buttons.
Imports GrapeCity.Win.Editors

Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001

#Region "FUNCTION-LOCAL"

    ''' <summary>
    ''' 子コントロールの Enabled
    ''' </summary>
    ''' <param name="PI_Container">親コントロール</param>
    ''' <param name="PI_ChildEnabled">True, False</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, _
                                    ByVal PI_ChildEnabled As Boolean)

        Dim ctrl As Control

        ' Only direct children are enumerated here; deeper nesting is reached through the
        ' recursive call in the Panel/GroupBox case.
        For Each ctrl In PI_Container.Controls
            ' TypeName gives the exact runtime class name, so a control whose class is not
            ' literally one of these names, including a subclass, is left unchanged.
            Select Case TypeName(ctrl)
                Case "Ctl_GcColorText",
                     "Ctl_GcColorNum",
                     "Ctl_GcColorDate",
                     "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck",
                     "Ctl_ColorRadio",
                     "Button"
                    ' Leaf input controls and plain Buttons get the requested state directly; the
                    ' recursion never changes their parent container's own Enabled value.
                    ctrl.Enabled = PI_ChildEnabled

                Case "Panel",
                     "GroupBox"
                    ' pnlMstType is switched as a whole, with a background colour change, instead
                    ' of being recursed into, so its children keep their own Enabled values but
                    ' cannot be used while the panel is disabled.
                    If ctrl.Name = pnlMstType.Name Then
                        ChangeEnabled_Panel(CType(ctrl, Panel), PI_ChildEnabled)
                    Else
                        ' Containers without children are skipped, which ends the recursion.
                        If ctrl.HasChildren = True Then SetChildCtrlEnabled(ctrl, PI_ChildEnabled)
                    End If

            End Select
        Next

    End Sub
    ''' <summary>
    ''' パネル内のコントロールの Enabledを設定する
    ''' </summary>
    ''' <param name="PI_Panel">パネルコントロール</param>
    ''' <param name="PI_Enabled">Enabled</param>
    ''' <remarks></remarks>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, _
                                    ByVal PI_Enabled As Boolean)

        ' The background colour tracks the state: Transparent when enabled and
        ' CtlDef.lockedBackColor when disabled, which gives a visible locked look.
        With PI_Panel
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub
    ''' <summary>
    ''' 子要素の Modifiedの初期化
    ''' </summary>
    ''' <param name="PI_Container">親</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)

        ' ParamArray lets a caller pass several root containers, handled in order; an empty call
        ' does nothing.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(i).Controls
                Select Case TypeName(ctrl)
                    Case "Ctl_GcColorText"
                        ' Clearing Modified marks the current content of each listed editor type
                        ' as unchanged; other control types are not touched.
                        CType(ctrl, Ctl_GcColorText).Modified = False

                    Case "Ctl_GcColorNum"
                        CType(ctrl, Ctl_GcColorNum).Modified = False

                    Case "Ctl_GcColorDate"
                        CType(ctrl, Ctl_GcColorDate).Modified = False

                    Case "Ctl_GcColorCombo"
                        CType(ctrl, Ctl_GcColorCombo).Modified = False

                    Case "Ctl_GcCdBox"
                        CType(ctrl, Ctl_GcCdBox).Modified = False

                    Case "Panel",
                         "GroupBox"
                        ' The nested container is passed as a one-element ParamArray, so the same
                        ' loop handles any depth.
                        If ctrl.HasChildren = True Then InitChildCtrlModified(ctrl)

                End Select
            Next
        Next

    End Sub
    ''' <summary>
    ''' 子要素の AllowDrop の初期化
    ''' </summary>
    ''' <param name="PI_Container">親</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)

        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(i).Controls
                ' Select Case True with TypeOf matches subclasses too, unlike the exact TypeName
                ' matching in the two methods above.
                Select Case True
                    Case TypeOf ctrl Is Ctl_GcColorText
                        With CType(ctrl, Ctl_GcColorText)
                            ' Count > 0 is tested first so SideButtons(0) is never read on a box
                            ' with no side buttons; drop is enabled only when that first button is
                            ' not NotShown.
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With

                    Case TypeOf ctrl Is Panel,
                         TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren = True Then InitChildCtrlAllowDrop(ctrl)

                End Select
            Next
        Next

    End Sub
    ''' <summary>
    ''' 対象マスターラジオボタン設定
    ''' </summary>
    ''' <param name="PI_MstType">対象マスタータイプ</param>
    ''' <remarks></remarks>
    Private Sub Set_radMstType(ByVal PI_MstType As MstType)

        ' Only Sihsk selects radMstType_Siha; every other value, including an uninitialised
        ' default, selects radMstType_Seiq.
        Select Case PI_MstType
            Case MstType.Sihsk
                radMstType_Siha.Checked = True
            Case Else
                radMstType_Seiq.Checked = True
        End Select

    End Sub
    ''' <summary>
    ''' 締日区分を設定
    ''' </summary>
    ''' <param name="PI_SimeType">締日区分</param>
    ''' <remarks></remarks>
    Private Sub Set_lblSimeType(ByVal PI_SimeType As FKDef.genmSimeType)

        ' Syu gives the weekly label and Tudo gives a label that depends on g_Target.MstType; any
        ' other value, Tuki included, falls to the monthly label.
        Select Case PI_SimeType
            Case FKDef.genmSimeType.Syu
                lblSimeTypeNm.Text = "週締め"
            Case FKDef.genmSimeType.Tudo
                If g_Target.MstType = MstType.Sihsk Then
                    lblSimeTypeNm.Text = "都度支払"
                Else
                    lblSimeTypeNm.Text = "都度請求"
                End If
            Case Else
                lblSimeTypeNm.Text = "月締め"
        End Select

    End Sub
    ''' <summary>
    ''' 説明表示
    ''' </summary>
    ''' <param name="PI_CtrlName">コントロール名称</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)

        ' Clearing first means any control name without a matching case leaves the help label
        ' empty.
        lblSetumei.Text = ""

        Select Case PI_CtrlName

            Case pnlMstType.Name
                lblSetumei.Text = "【対象マスタ】締日変更の対象を選択します"

            Case txtTargetCd.Name
                lblSetumei.Text = "【対象コード】対象とする請求先(支払先)コードを入力します"

            Case cboSimeYmd1_New.Name,
                 cboSimeYmd2_New.Name,
                 cboSimeYmd3_New.Name
                ' The weekly help text is chosen only when the record that matches the current
                ' target type has SIME_TYPE Syu; a MstType that is neither Seqsk nor Sihsk always
                ' gets the monthly text.
                If (g_Target.MstType = MstType.Seqsk AndAlso g_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu) OrElse _
                   (g_Target.MstType = MstType.Sihsk AndAlso g_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu) Then
                    lblSetumei.Text = "【締日】リストから選択してください。91=月曜、92=火曜、93=水曜、94=木曜、95=金曜、96=土曜、97=日曜です"
                Else
                    lblSetumei.Text = "【締日】リストから選択してください。末日は99です。締日１は必須入力です"
                End If

            Case cboChuketMM_New.Name,
                 cboChuketDD_New.Name
                lblSetumei.Text = "【中間決算月日】変更後の中間決算月日を入力します"

            Case cboHonketMM_New.Name,
                 cboHonketDD_New.Name
                lblSetumei.Text = "【本決算月日】変更後の本決算月日を入力します"

            Case txtKaisyuCd1_New.Name,
                 txtKaisyuCd2_New.Name,
                 txtKaisyuCd3_New.Name,
                 txtChuketKaisyuCd_New.Name,
                 txtHonketKaisyuCd_New.Name
                lblSetumei.Text = "【回収方法】締めに対応する回収方法を選択してください"

            Case txtNewSimeYmd_1st.Name
                lblSetumei.Text = "【変更後初回締日】必須項目です"

            Case btnF5.Name
                lblSetumei.Text = "【実行】マスタ締日変更処理を行います"

            ' F6 to F11 have no body, so the label stays empty from the clear at the top.
            Case btnF6.Name,
                 btnF7.Name,
                 btnF8.Name,
                 btnF9.Name,
                 btnF10.Name,
                 btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub
    ''' <summary>
    ''' 画面モード：キー入力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeKeyInp()

        ' wCtl is never assigned in this method, so the Finally block always moves focus to the
        ' next control in pnlKey.
        Dim wstrMsg As String = ""
        Dim wCtl As Control = Nothing

        Try

            ' The target is reset before its MstType is read for the radio buttons, so the radio
            ' buttons show the reset value.
            g_Target.Initialize()

            Set_radMstType(g_Target.MstType)

            With txtTargetCd
                .Text = ""
                .Modified = False
            End With
            lblTargetRm.Text = ""

            ' The closing-type label is reset to the monthly text, the same text the Case Else of
            ' Set_lblSimeType gives.
            Set_lblSimeType(FKDef.genmSimeType.Tuki)

            ' Both record buffers and their check arguments are cleared whatever the current type,
            ' so a later switch of target type starts from empty data.
            g_Toksk.Initialize(False)
            g_TokskSimeYmdChkArgs.Initialize()

            g_Sirsk.Initialize(False)
            g_SirskSimeYmdChkArgs.Initialize()

            ' The mode change comes last, after every field has been reset.
            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message holds the
            ' exception text, the declaring type name and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' The inner Try swallows any error from showing the form or moving focus, so a message
            ' held in wstrMsg is still displayed.
            Try
                ' ------------------------------
                ' フレーム表示
                Me.Show()
                ' ------------------------------
                ' 画面項目制御
                If wCtl IsNot Nothing AndAlso
                   wCtl.Enabled = True Then
                    wCtl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                wCtl = Nothing
            Catch ex As Exception
                ' Nop
            End Try

            ' The message box comes after focus is set, so a failure is reported without blocking
            ' the form from being shown.
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 画面モード：詳細入力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeSyousaiInp()

        Dim wstrMsg As String = ""
        Dim wCtl As Control = Nothing

        Try
            ' The form is disabled while the key check runs and the panel is loaded; the Finally
            ' block re-enables it even when ErrCheck_KeyInp fails and Exit Sub leaves early.
            Me.Enabled = False
            ' -------------------------------------------------------
            ' 変数クリア
            HensuuClear_On_DataInput()
            ' -------------------------------------------------------
            ' 入力画面遷移前のデータチェック
            If ErrCheck_KeyInp(wCtl, wstrMsg) <> 0 Then Exit Sub

            ' -------------------------------------------------------
            ' グローバル変数から画面への設定
            If g_Target.MstType = MstType.Sihsk Then

                ' 支払先

                lblTargetNm1.Text = g_Sirsk.NM1.Trim
                lblTargetNm2.Text = g_Sirsk.NM2.Trim

                ' 旧締日１
                lblSimeYmd1_Old.Text = g_SirskOld.SimeYmdChkArgs.SIME_YMD(1)
                ' 旧回収方法１
                lblKaisyuCd1_Old.Text = g_SirskOld.KAISYU_CD1
                lblKaisyuNm1_Old.Text = g_SirskOld.KAISYU_NM1
                ' 旧締日２
                lblSimeYmd2_Old.Text = g_SirskOld.SimeYmdChkArgs.SIME_YMD(2)
                ' 旧回収方法２
                lblKaisyuCd2_Old.Text = g_SirskOld.KAISYU_CD2
                lblKaisyuNm2_Old.Text = g_SirskOld.KAISYU_NM2
                ' 旧締日３
                lblSimeYmd3_Old.Text = g_SirskOld.SimeYmdChkArgs.SIME_YMD(3)
                ' 旧回収方法３
                lblKaisyuCd3_Old.Text = g_SirskOld.KAISYU_CD3
                lblKaisyuNm3_Old.Text = g_SirskOld.KAISYU_NM3

                ' 旧中間決算月日
                lblChuketMM_Old.Text = ""
                ' In the payment-side branch every interim and final settlement label is blanked;
                ' only the billing branch fills them from stored data.
                lblChuketDD_Old.Text = ""
                lblChuketKaisyuCd_Old.Text = ""
                lblChuketKaisyuNm_Old.Text = ""
                ' 旧本決算月日
                lblHonketMM_Old.Text = ""
                lblHonketDD_Old.Text = ""
                lblHonketKaisyuCd_Old.Text = ""
                lblHonketKaisyuNm_Old.Text = ""

                ' 旧締め実行日
                If g_SirskOld.SHA_SIM_YMD.Trim = "" Then
                    lblSeiqSimYmd.Text = ""
                Else
                    ' A blank stored date shows as empty; otherwise the value passes through
                    ' Com06_99toDD and is then formatted as a slash-separated year/month/day.
                    lblSeiqSimYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(g_SirskOld.SHA_SIM_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                ' 旧支払確定日
                lblSeiqKakuteiYmd.Text = ""

                ' 新締日１
                With cboSimeYmd1_New
                    ' The list for the first new closing day is rebuilt from SIME_TYPE: weekly
                    ' gives the 7 items 91 to 97, otherwise 01 to 27 plus 99, 28 items in all;
                    ' Format(5, "00") shows as "05". Only this combo's items are rebuilt here.
                    .Items.Clear()
                    If g_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                        ' 週締め
                        For i As Integer = 91 To 97
                            .AddList(Format(i, "00"), i)
                        Next
                    Else
                        ' 月締め（末）
                        For i As Integer = 1 To 27
                            .AddList(Format(i, "00"), i)
                        Next
                        .AddList("99", 99)
                    End If
                End With
                ' 新締日１
                FK04.FK04_GetComboSelectIndex(cboSimeYmd1_New, CStr(g_Sirsk.SIME_YMD1), True, -1, 0)
                ' 新回収方法１
                txtKaisyuCd1_New.Text = g_Sirsk.KAISYU_CD1
                ' CdCheck is called right after each code is assigned, so the code box's own check
                ' runs on the loaded value and not on what it held before.
                txtKaisyuCd1_New.CdCheck()
                ' 新締日２
                FK04.FK04_GetComboSelectIndex(cboSimeYmd2_New, CStr(g_Sirsk.SIME_YMD2), True, -1, 0)
                ' 新回収方法２
                txtKaisyuCd2_New.Text = g_Sirsk.KAISYU_CD2
                txtKaisyuCd2_New.CdCheck()
                ' 新締日３
                FK04.FK04_GetComboSelectIndex(cboSimeYmd3_New, CStr(g_Sirsk.SIME_YMD3), True, -1, 0)
                ' 新回収方法３
                txtKaisyuCd3_New.Text = g_Sirsk.KAISYU_CD3
                txtKaisyuCd3_New.CdCheck()

                ' 新中間決算月日
                cboChuketMM_New.SelectedIndex = 0
                ' In the payment-side branch the new settlement month and day combos go to index 0
                ' and their codes are cleared, matching the blanked old labels.
                cboChuketDD_New.SelectedIndex = 0
                txtChuketKaisyuCd_New.Text = ""
                txtChuketKaisyuCd_New.CdCheck()
                ' 新本決算月日
                cboHonketMM_New.SelectedIndex = 0
                cboHonketDD_New.SelectedIndex = 0
                txtHonketKaisyuCd_New.Text = ""
                txtHonketKaisyuCd_New.CdCheck()
                ' 新変更後初回締日
                With txtNewSimeYmd_1st
                    .Text = ""
                    .Modified = False
                End With
                ' The limit labels for the first closing day after the change start empty each
                ' time the detail panel is loaded.
                lblOldSimeYmd_Limit.Text = ""
                lblNextDay_Of_OldSimeYmd_Limit.Text = ""

            Else

                ' 請求先

                lblTargetNm1.Text = g_Toksk.NM1.Trim
                lblTargetNm2.Text = g_Toksk.NM2.Trim

                ' 旧締日1
                lblSimeYmd1_Old.Text = g_TokskOld.SimeYmdChkArgs.SIME_YMD(1)
                ' 旧回収方法1
                lblKaisyuCd1_Old.Text = g_TokskOld.KAISYU_CD1
                lblKaisyuNm1_Old.Text = g_TokskOld.KAISYU_NM1
                ' 旧締日2
                lblSimeYmd2_Old.Text = g_TokskOld.SimeYmdChkArgs.SIME_YMD(2)
                ' 旧回収方法2
                lblKaisyuCd2_Old.Text = g_TokskOld.KAISYU_CD2
                lblKaisyuNm2_Old.Text = g_TokskOld.KAISYU_NM2
                ' 旧締日3
                lblSimeYmd3_Old.Text = g_TokskOld.SimeYmdChkArgs.SIME_YMD(3)
                ' 旧回収方法3
                lblKaisyuCd3_Old.Text = g_TokskOld.KAISYU_CD3
                lblKaisyuNm3_Old.Text = g_TokskOld.KAISYU_NM3

                ' 旧中間決算月日
                lblChuketMM_Old.Text = Mid(g_TokskOld.CHUKET_MD, 1, 2).Trim
                ' The stored month-day value is split by position: characters 1 to 2 go to the
                ' month label and 3 to 4 to the day label, so "0930" gives "09" and "30".
                lblChuketDD_Old.Text = Mid(g_TokskOld.CHUKET_MD, 3, 2).Trim
                lblChuketKaisyuCd_Old.Text = g_TokskOld.CHUKET_KAISYU_CD
                lblChuketKaisyuNm_Old.Text = g_TokskOld.CHUKET_KAISYU_NM
                ' 旧本決算月日
                lblHonketMM_Old.Text = Mid(g_TokskOld.HONKET_MD, 1, 2).Trim
                lblHonketDD_Old.Text = Mid(g_TokskOld.HONKET_MD, 3, 2).Trim
                lblHonketKaisyuCd_Old.Text = g_TokskOld.HONKET_KAISYU_CD
                lblHonketKaisyuNm_Old.Text = g_TokskOld.HONKET_KAISYU_NM

                ' 旧締め実行日
                If g_TokskOld.SEIQ_SIM_YMD.Trim = "" Then
                    lblSeiqSimYmd.Text = ""
                Else
                    ' The billing branch formats SEIQ_SIM_YMD and also fills the confirmation date
                    ' from SEIQ_KAKUTEI_YMD, while the payment branch always leaves the
                    ' confirmation date blank.
                    lblSeiqSimYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(g_TokskOld.SEIQ_SIM_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If
                ' 旧請求確定日
                If g_TokskOld.SEIQ_KAKUTEI_YMD.Trim = "" Then
                    lblSeiqKakuteiYmd.Text = ""
                Else
                    lblSeiqKakuteiYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(g_TokskOld.SEIQ_KAKUTEI_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                End If

                ' 新締日1
                With cboSimeYmd1_New
                    ' The same rebuild as in the payment branch, driven by g_Toksk.SIME_TYPE
                    ' instead of g_Sirsk.SIME_TYPE.
                    .Items.Clear()
                    If g_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                        ' 週締め
                        For i As Integer = 91 To 97
                            .AddList(Format(i, "00"), i)
                        Next
                    Else
                        ' 月締め（末）
                        For i As Integer = 1 To 27
                            .AddList(Format(i, "00"), i)
                        Next
                        .AddList("99", 99)
                    End If
                End With
                ' 新締日1
                FK04.FK04_GetComboSelectIndex(cboSimeYmd1_New, CStr(g_Toksk.SIME_YMD1), True, -1, 0)
                ' 新回収方法1
                txtKaisyuCd1_New.Text = g_Toksk.KAISYU_CD1
                txtKaisyuCd1_New.CdCheck()
                ' 新締日2
                FK04.FK04_GetComboSelectIndex(cboSimeYmd2_New, CStr(g_Toksk.SIME_YMD2), True, -1, 0)
                ' 新回収方法2
                txtKaisyuCd2_New.Text = g_Toksk.KAISYU_CD2
                txtKaisyuCd2_New.CdCheck()
                ' 新締日3
                FK04.FK04_GetComboSelectIndex(cboSimeYmd3_New, CStr(g_Toksk.SIME_YMD3), True, -1, 0)
                ' 新回収方法3
                txtKaisyuCd3_New.Text = g_Toksk.KAISYU_CD3
                txtKaisyuCd3_New.CdCheck()

                ' 新中間決算月日
                FK04.FK04_GetComboSelectIndex(cboChuketMM_New, Mid(g_Toksk.CHUKET_MD, 1, 2), True, 0, 1)
                ' The settlement combos are selected from the same two-character substrings shown
                ' in the old labels, but with the trailing arguments 0 and 1 where the closing-day
                ' combos use -1 and 0.
                FK04.FK04_GetComboSelectIndex(cboChuketDD_New, Mid(g_Toksk.CHUKET_MD, 3, 2), True, 0, 1)
                txtChuketKaisyuCd_New.Text = g_Toksk.CHUKET_KAISYU_CD
                txtChuketKaisyuCd_New.CdCheck()
                ' 新本決算月日
                FK04.FK04_GetComboSelectIndex(cboHonketMM_New, Mid(g_Toksk.HONKET_MD, 1, 2), True, 0, 1)
                FK04.FK04_GetComboSelectIndex(cboHonketDD_New, Mid(g_Toksk.HONKET_MD, 3, 2), True, 0, 1)
                txtHonketKaisyuCd_New.Text = g_Toksk.HONKET_KAISYU_CD
                txtHonketKaisyuCd_New.CdCheck()
                ' 新変更後初回締日
                With txtNewSimeYmd_1st
                    .Text = ""
                    .Modified = False
                End With
                ' Cleared here as well, so neither branch carries over limit dates from an earlier
                ' target.
                lblOldSimeYmd_Limit.Text = ""
                lblNextDay_Of_OldSimeYmd_Limit.Text = ""
            End If

            ' -------------------------------------------------------
            ' 画面モード設定
            SubChangeMode(MyMode.SyousaiInp)

        Catch ex As Exception
            ' The same message build as in SubModeKeyInp, naming this method and its type.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wstrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' The form is re-enabled before focus is set, because controls on a disabled form
            ' cannot take focus.
            Me.Enabled = True
            Try
                ' ------------------------------
                ' 画面項目制御
                If wCtl IsNot Nothing AndAlso
                   wCtl.Enabled = True Then
                    ' When the key check has left an enabled control in wCtl, that control gets
                    ' focus; otherwise focus moves to the next control in pnlSyousai.
                    wCtl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlSyousai, True, True, True)
                End If
                wCtl = Nothing
            Catch ex As Exception
                ' Nop
            End Try

            ' Any exception message is shown only after the form is enabled again and focus has
            ' been set.
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

End Class
