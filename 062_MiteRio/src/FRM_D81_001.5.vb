' Drives the mode-dependent layout of a slip entry screen. SubChangeMode takes a MyMode value and
' decides which of the key, header and body groups are shown and editable, which function keys F5
' to F11 are usable, and what the mode and slip info labels say, then stores the mode in m_Mode.
' SetChildCtrlEnabled walks a container recursively to lock or unlock input controls, and hands
' the slip kind panel to ChangeEnabled_Panel so that the panel's background follows its enabled
' state. InitChildCtrlModified and InitChildCtrlAllowDrop walk containers the same way to reset
' change flags and set drop behaviour. ChangeKosinBtnStateToCanUse later reopens F5 in Edit_2,
' where SubChangeMode leaves it closed, and ShowEditor places and shows the floating editor for a
' grid cell.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.DataNotification
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.CalendarEditors
Imports System.Runtime.InteropServices

Imports jp.co.calbetor.common.dao
Imports jp.co.calbetor.common.util
Imports jp.co.calbetor.common.ExcelOutput
Imports jp.co.calbetor.common.ctrl
Imports jp.co.calbetor.common.extensions
Imports Microsoft.VisualBasic.Logging

Imports jp.co.calbetor.common.report

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001


#Region "Privateメソッド"
    ''' <summary>
    ''' 画面モード切替処理
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As FRM_D81_001.MyMode)
        ' Errors from an invalid mode and from exceptions are collected here and shown once in
        ' Finally, so the method never rethrows.
        Dim WP_ErrMsg As String = ""

        Try

            ' モードにより編集可否を設定(入力禁止の場合編集不可にする)
            Select Case (PI_Mode)
                ' Used when initialisation failed: all three groups are hidden and disabled and F5
                ' to F11 are all OutOfUse, which leaves no input path on the screen.
                Case MyMode.InitErr
                    ' 編集不可
                    FK01.FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)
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
                    ' ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' First step of a new slip: only the key group is shown, so the slip kind, slip
                ' number and supplier are entered before the header and body appear.
                Case MyMode.Add_1
                    ' 予定一覧を閉じる
                    If Not m_frmYoteiItiran Is Nothing Then
                        ' Closing the schedule list form is best effort: any error while disposing
                        ' it is swallowed, so the mode switch still completes.
                        Try
                            m_frmYoteiItiran.Dispose()
                            m_frmYoteiItiran = Nothing
                        Catch ex As Exception
                        End Try
                    End If

                    FK01.FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)
                    ' 編集不可
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)
                    ' Only this mode unlocks the slip kind panel; Edit_1, Delete_1 and every
                    ' second-step mode lock it, so the kind is fixed once a slip has been chosen.
                    ChangeEnabled_Panel(pnlShaDenSyuFl, True)
                    ' 伝票採番状態の設定
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        ' With input numbering the user types the real slip number. Otherwise the
                        ' box is titled as a provisional number and made read-only.
                        Me.lblDenNo_Title.Text = "伝票No"
                        Me.txtDenNo.ReadOnly = False
                    Else
                        Me.lblDenNo_Title.Text = "仮伝票No"
                        Me.txtDenNo.ReadOnly = True
                    End If
                    Me.txtSirskCd.ReadOnly = False

                    ' ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' VB turns True into -1, so multiplying by -1 maps a granted permission to 1
                    ' and a denied one to 0 before the cast to SyoriBtnState. Here F8 is offered
                    ' if the user may edit or view.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Choosing an existing slip to edit or delete: the slip number is always typed
                ' here, and the supplier box is read-only.
                Case MyMode.Edit_1, MyMode.Delete_1
                    ' 予定一覧を閉じる
                    If Not m_frmYoteiItiran Is Nothing Then
                        Try
                            m_frmYoteiItiran.Dispose()
                            m_frmYoteiItiran = Nothing
                        Catch ex As Exception
                        End Try
                    End If

                    FK01.FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", False)
                    ' 編集不可
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, True)
                    ChangeEnabled_Panel(pnlShaDenSyuFl, False)
                    ' 伝票採番状態の設定
                    Me.lblDenNo_Title.Text = "伝票No"
                    Me.txtDenNo.ReadOnly = False
                    Me.txtSirskCd.ReadOnly = True

                    ' ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(m_Kengen.Add) * -1, SyoriBtnState))
                    ' The key for the current mode is shown as InUse, while the other of F8 and F9
                    ' stays available subject to permission, so the user can switch between edit
                    ' and delete.
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Second step, after a slip is chosen or started: the key panel is locked and the
                ' header and body groups are shown.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                    FK01.FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", True)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)
                    ChangeEnabled_Panel(pnlShaDenSyuFl, False)

                    ' 伝票採番状態の設定
                    If (PI_Mode = MyMode.Add_2) And (m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                        ' This runs after the key panel lock above. If the box sits in pnlKey, a
                        ' new slip with hand-entered numbering therefore keeps an editable slip
                        ' number.
                        With txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    Me.lblFilePath.TabStop = False
                    ' Header input is locked when the screen permission does not allow editing
                    ' values; the body group is still shown below.
                    If m_GamenKyoka.EditValue = False Then
                        ' ヘッダー（編集不可）
                        SetChildCtrlEnabled(pnlHd, False)
                    End If
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' 前振伝票の場合はFBフラグを編集出来ないようにする
                    If m_Target.SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                        ' For a MaeFuri slip the FB flag is forced off and cannot be changed.
                        With chkFbFl
                            .Checked = False
                            .Enabled = False
                        End With
                    End If

                    If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                        '外貨用
                        pnlHdLine_SirDen.Visible = True
                    Else
                        '内貨用
                        pnlHdLine_SirDen.Visible = False
                    End If
                    ' Called after the foreign-currency line's visibility is set, so the header
                    ' panel can fit the lines now visible.
                    Me.ShrinkHeaderPanel("")

                    ' The field-8 grid column and the FB flag controls appear only when the unpaid
                    ' option is on and the slip kind flag is 0; any nonzero slip kind hides them
                    ' whatever the option.
                    If (FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari) AndAlso (m_Target.SHADEN_SYU_FL = 0) Then
                        spd1_Main.Columns(m_SpdInfo.Fld(8).Retu).Visible = True
                        lblFkFl_Title.Visible = True
                        chkFbFl.Visible = True
                    Else
                        spd1_Main.Columns(m_SpdInfo.Fld(8).Retu).Visible = False
                        lblFkFl_Title.Visible = False
                        chkFbFl.Visible = False
                    End If

                    ' ファンクションボタン
                    If (PI_Mode = MyMode.Edit_2) Then
                        ' In Edit_2, F5 starts as OutOfUse and ChangeKosinBtnStateToCanUse reopens
                        ' it later. The other second-step modes follow the DbKousin permission.
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState))
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' There is no -1 factor here, so the comparison yields -1 for the current mode
                    ' and 0 for the others, and that integer is cast straight to SyoriBtnState.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(PI_Mode = MyMode.Add_2), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(PI_Mode = MyMode.Edit_2), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(PI_Mode = MyMode.Delete_2), SyoriBtnState))
                    ' F10 is offered only while editing, and only to users who may add slips.
                    If (PI_Mode = MyMode.Edit_2 AndAlso m_Kengen.Add) Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Simultaneous offset mode: it shows the same groups as a new slip's second step,
                ' but the whole header is locked first and only some fields are reopened.
                Case MyMode.DoujiSousai
                    FK01.FK01_SetMenuItemEnable(titleMenu, "仕入先債務情報を表示(&U)", True)

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)
                    ChangeEnabled_Panel(pnlShaDenSyuFl, False)

                    ' 伝票採番状態の設定
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Me.lblDenNo_Title.Text = "伝票No"
                        With Me.txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    Else
                        Me.lblDenNo_Title.Text = "仮伝票No"
                        With Me.txtDenNo
                            .ReadOnly = True
                        End With
                    End If

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    Me.lblFilePath.TabStop = False
                    ' The whole header is locked first. The block below then reopens only the
                    ' person-in-charge, summary code and two summary name boxes plus the schedule
                    ' list button, so this order matters.
                    SetChildCtrlEnabled(pnlHd, False)
                    ' ヘッダー
                    If m_GamenKyoka.EditValue = True Then
                        ' 予定一覧ボタンを使用可にする
                        btnYoteiItiran.Enabled = True
                        With txtTanCd
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtTekiCd
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtTekiNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtTekiNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    ' In this mode the foreign-currency line is always hidden, whatever the
                    ' supplier.
                    pnlHdLine_SirDen.Visible = False
                    Me.ShrinkHeaderPanel("")

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    If (FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari) AndAlso (m_Target.SHADEN_SYU_FL = 0) Then
                        spd1_Main.Columns(m_SpdInfo.Fld(8).Retu).Visible = True
                    Else
                        spd1_Main.Columns(m_SpdInfo.Fld(8).Retu).Visible = False
                    End If

                    ' ファンクションボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' Only a message is set here. The code after this Select still runs, and m_Mode is
                ' still set to the invalid value.
                Case Else
                    WP_ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"
            End Select

            ' モードにより背景色を設定(ラベル)
            With lblMode
                ' DoujiSousai shares the new-slip caption and colour; an unknown mode clears the
                ' caption and makes the background transparent.
                Select Case (PI_Mode)
                    Case MyMode.Add_1, MyMode.Add_2, MyMode.DoujiSousai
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

            '伝票情報ラベル
            Select Case (PI_Mode)
                ' Only second-step edit and delete show when the loaded slip was last changed and
                ' who entered it, both taken from m_ShaOld.
                Case MyMode.Edit_2, MyMode.Delete_2
                    lblDenpyoInfo.Text _
                        = "更新日時：" & m_ShaOld.CHG_YMD _
                        & ControlChars.CrLf & "入力担当者：" & m_ShaOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            ' 変数の初期化
            m_WRFileChangeFl = False        ' 中間ファイル内容変更フラグ
            m_WRFileClearFl = False         ' 中間ファイルクリアフラグ
            m_Mode = PI_Mode                ' 画面モード設定

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            WP_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod.Name
        Finally
            If WP_ErrMsg <> "" Then
                MessageBox.Show(WP_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' コントロールを走査し、使用可否を設定する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control _
                                    , ByVal PI_ChildEnabled As Boolean)

        ' Only the listed input control types are changed; labels and other controls keep their
        ' state, and the container itself is not touched. Matching uses the exact runtime type
        ' name, so a subclass with another name is skipped.
        Dim WP_Ctl As Control

        ' 入力項目の使用可否を設定する
        For Each WP_Ctl In PI_Container.Controls
            Select Case TypeName(WP_Ctl)
                Case "Ctl_GcColorText" _
                    , "Ctl_GcColorNum" _
                    , "Ctl_GcColorDate" _
                    , "Ctl_GcColorCombo" _
                    , "Ctl_GcCdBox" _
                    , "Ctl_ColorCheck" _
                    , "Ctl_ColorRadio" _
                    , "Button"
                    WP_Ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    ' The slip kind panel goes through ChangeEnabled_Panel so its background
                    ' colour follows, and it is not walked into. Other panels and group boxes with
                    ' children are processed recursively.
                    If WP_Ctl.Name = pnlShaDenSyuFl.Name Then
                        ChangeEnabled_Panel(CType(WP_Ctl, Panel), PI_ChildEnabled)
                    ElseIf WP_Ctl.HasChildren = True Then
                        SetChildCtrlEnabled(WP_Ctl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' パネルの状態(背景色、Enabled)を変更する
    ''' </summary>
    ''' <param name="PI_Panel"></param>
    ''' <param name="PI_Enabled"></param>
    ''' <remarks></remarks>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)

        ' Disabling also applies the locked background colour and enabling resets it to
        ' transparent, so the panel colour matches the state set here.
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
    ''' Modifiedプロパティを初期化(False)する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Windows.Forms.Control)
        ' Clears the Modified flag of each listed editor type in every given container and,
        ' recursively, in nested panels and group boxes. Check boxes, radio buttons and buttons
        ' are not reset. Several containers can be passed because the parameter is a ParamArray.
        Dim I As Integer
        Dim WP_Ctl As Control
        Dim WP_Container As Windows.Forms.Control

        For I = 0 To PI_Container.Length - 1
            WP_Container = PI_Container(I)
            For Each WP_Ctl In WP_Container.Controls
                Select Case TypeName(WP_Ctl)
                    Case "Ctl_GcColorText"
                        CType(WP_Ctl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(WP_Ctl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(WP_Ctl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(WP_Ctl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(WP_Ctl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If WP_Ctl.HasChildren = True Then
                            InitChildCtrlModified(WP_Ctl)
                        End If
                End Select
            Next

        Next

    End Sub


    ''' <summary>
    ''' [Ctl_GcColorText].サイドボタンがあるテキストボックスのDrop時親コントロールへの
    ''' 入力(Key)イベントを無効にする為ドロップ後の入力を無効にする
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Windows.Forms.Control)
        Dim I As Integer
        Dim WP_Container As Windows.Forms.Control

        Dim WP_Flag As Boolean
        Dim WP_Ctl As Control

        For I = 0 To PI_Container.Length - 1
            WP_Container = PI_Container(I)
            For Each WP_Ctl In WP_Container.Controls
                ' WP_Flag is always True, so Select Case picks the first Case whose TypeOf test is
                ' True. Unlike the TypeName matching in the other walkers, TypeOf also matches
                ' subclasses.
                WP_Flag = True
                Select Case WP_Flag
                    Case TypeOf WP_Ctl Is Ctl_GcColorText
                        ' サイドボタンを表示している場合のみ設定
                        If CType(WP_Ctl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(WP_Ctl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(WP_Ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If

                    Case TypeOf WP_Ctl Is Panel, TypeOf WP_Ctl Is GroupBox
                        If WP_Ctl.HasChildren = True Then
                            InitChildCtrlAllowDrop(WP_Ctl)
                        End If
                End Select
            Next

        Next
    End Sub

    ''' <summary>
    ''' radioへ前受区分を設定
    ''' </summary>
    ''' <param name="PI_ShaDenSyuFl"></param>
    ''' <remarks></remarks>
    Private Sub Set_radShaDenSyuFl(ByVal PI_ShaDenSyuFl As FKDef.genmNyuShaDenSyuFl)
        ' Any value other than Maeuke or MaeFuri, including unknown ones, selects the normal radio
        ' button.
        Select Case PI_ShaDenSyuFl
            Case FKDef.genmNyuShaDenSyuFl.Maeuke
                radShaDenSyuFl_Maeuke.Checked = True
            Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                radShaDenSyuFl_MaeFuri.Checked = True
            Case Else
                radShaDenSyuFl_Normal.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' 現金売買区分を使用する場合 mst_genkakeを使用する { D05,D06,D07,D21,D22 }
    ''' </summary>
    ''' <param name="PI_MstGenkakeFl"></param>
    ''' <remarks></remarks>
    Private Sub Set_radShaDenSyuFl(ByVal PI_MstGenkakeFl As FKDef.genmGenKakeFl)
        ' This overload is chosen when the argument is a cash/credit flag: Mae maps to Maeuke and
        ' every other value to normal, so this path never selects MaeFuri.
        If PI_MstGenkakeFl = FKDef.genmGenKakeFl.Mae Then
            Me.radShaDenSyuFl_Maeuke.Checked = True
        Else
            Me.radShaDenSyuFl_Normal.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' ファンクションボタン：更新ＯＫの時過去データの編集を可能にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeKosinBtnStateToCanUse()
        With Me
            ' F5 opens only when all four conditions hold: second-step edit mode, screen update
            ' permission, F5 currently disabled, and edit authority. The disabled check leaves an
            ' already active button unchanged.
            If (m_Mode = MyMode.Edit_2) AndAlso (m_GamenKyoka.DbKousin) AndAlso
               (Not (.btnF5.Enabled)) AndAlso m_Kengen.Edit Then
                SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            End If
        End With
    End Sub

    ''' <summary>
    ''' エディターに設定(フォーカスあり)
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer _
                           , Optional ByVal PI_EditorFocus As Boolean = True _
                           , Optional ByVal PI_AutoSansyo As Boolean = False)

        Dim WP_ErrMsg As String = ""

        Try
            With Me
                ' The target cell is recorded and the editor reference cleared before SetEditor
                ' runs, and the explanation text is refreshed only when focus is wanted.
                m_curCol = PI_Col
                m_curRow = PI_Row
                m_curEditor = Nothing

                If PI_EditorFocus = True Then
                    ShowSetumei("", PI_Row, PI_Col)
                End If

                ' Negative indices skip activating and scrolling to the cell, but SetEditor is
                ' still called.
                If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                    With spd1
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    End With
                End If
                SetEditor()

                ' If no editor was set for this cell there is nothing to show. The exit passes
                ' through Finally with an empty message, so no dialog appears.
                If m_curEditor Is Nothing Then
                    Exit Sub
                End If

                ' EditorUpdateFromCell and ResizeEditor run before Show and BringToFront, so the
                ' editor is prepared before it appears above the grid.
                EditorUpdateFromCell()
                ResizeEditor()

                m_curEditor.Show()
                m_curEditor.BringToFront()

                If PI_EditorFocus = True Then
                    m_curEditor.Focus()
                End If
            End With

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            WP_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod.Name
        Finally
            If WP_ErrMsg <> "" Then
                MessageBox.Show(WP_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
