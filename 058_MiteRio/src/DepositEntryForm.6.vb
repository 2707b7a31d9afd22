' Switches the deposit entry screen between its input modes and supplies the control helpers that
' mode switching and the detail grid rely on. SubChangeMode is the central step: for the requested
' MyMode it shows or hides the key, header and body groups, sets the processing buttons F5 to F11,
' updates the mode, slip type and slip info labels, and finally stores the mode in m_Mode. It
' locks or unlocks whole containers through SetChildCtrlEnabled and ChangeEnabled_Panel.
' ChangeKosinBtnStateToCanUse later reads m_Mode to turn on the F5 button that SubChangeMode
' leaves off in EditMulti. ShowEditor places the floating editor over a DetailSheet cell through
' the shared m_curRow, m_curCol and m_curEditor fields.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

''' <summary>
''' 得意先入金明細クラス
''' </summary>
Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Applies one screen mode. The first Select sets groups and buttons per mode, and the later
    ''' Selects set the labels for every mode, including an unrecognised one. Errors are gathered
    ''' into w_rMsg and shown once in Finally rather than being raised to the caller.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)

        Dim w_rMsg As String = ""
        Try
            Select Case PI_Mode
                ' Initialisation failure hides the key, header and body groups alike, and puts
                ' every processing button from F5 to F11 out of use.
                Case MyMode.InitErr
                    'メニューを使用不許可にする
                    FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)

                    '明細を非活性にする
                    With Me.BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    ''ヘッダー非活性にする
                    With Me.HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '新規
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '修正
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)         '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           '前票
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '次票

                Case MyMode.AddSingle
                    ' The form held in m_frmYoteiItiran is disposed on return to key entry. A
                    ' failure while disposing is swallowed so that the mode switch still
                    ' completes.
                    If m_frmYoteiItiran IsNot Nothing Then
                        Try
                            m_frmYoteiItiran.Dispose()
                            m_frmYoteiItiran = Nothing
                        Catch ex As Exception
                        End Try
                    End If

                    'メニューを使用不許可にする
                    FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)

                    '明細を非活性にする
                    With Me.BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    ''ヘッダー非活性にする
                    With Me.HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    ''KEY活性にする
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ''キーグループ内の全コントロール活性
                    SetChildCtrlEnabled(Me.pnlKey, True)
                    '入伝移区分,掛売消込区分パネル
                    ChangeEnabled_Panel(Me.DepositTypePanel, True)

                    ''伝票№初期フォーカス位置設定
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        ' With Nyuryoku numbering the slip number is typed by hand, so the field
                        ' is editable under the real-number title. With any other method it is
                        ' read-only and titled as a provisional number.
                        Me.lblDenNo_Title.Text = "伝票No"
                        Me.txtDenNo.ReadOnly = False
                    Else
                        Me.lblDenNo_Title.Text = "仮伝票No"
                        Me.txtDenNo.ReadOnly = True
                    End If

                    ' The customer code is typeable only in add mode; the single edit and delete
                    ' modes set it read-only.
                    Me.txtTokskCd.ReadOnly = False
                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)     '新規
                    ' CInt(True) is -1 in VB, so multiplying by -1 turns a granted right into
                    ' state value 1 and a missing right into 0. For example, view-only rights
                    ' (Syokai True, Edit False) give 1 for F8.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1)           '修正
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(m_Kengen.Delete) * -1)           '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           '前票
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '次票

                ' Single edit and delete share one layout, and only which of F8 and F9 is marked
                ' InUse differs. Unlike add mode, the deposit type panel is locked.
                Case MyMode.EditSingle, MyMode.DeleteSingle
                    If m_frmYoteiItiran IsNot Nothing Then
                        Try
                            m_frmYoteiItiran.Dispose()
                            m_frmYoteiItiran = Nothing
                        Catch ex As Exception
                        End Try
                    End If

                    'メニューを使用不許可にする
                    FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", False)

                    '明細を非活性にする
                    With Me.BodyGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    'ヘッダー非活性にする
                    With Me.HeaderGroup
                        .Enabled = False
                        .Visible = False
                    End With
                    ''KEY活性にする
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ''キーグループ内の全コントロール活性
                    SetChildCtrlEnabled(Me.pnlKey, True)
                    '入伝移区分,掛売消込区分パネル
                    ChangeEnabled_Panel(Me.DepositTypePanel, False)

                    Me.lblDenNo_Title.Text = "伝票No"
                    ' Whatever the numbering method, the slip number is editable here under the
                    ' real-number title, while the customer code below stays read-only.
                    Me.txtDenNo.ReadOnly = False

                    Me.txtTokskCd.ReadOnly = True
                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           '取消
                    ' The Add button follows m_Kengen.Add, with the same True-to-1, False-to-0
                    ' conversion.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(m_Kengen.Add) * -1)               '新規
                    If PI_Mode = MyMode.EditSingle Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)           '修正
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(m_Kengen.Delete) * -1)           '削除
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1)     '修正
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)        '削除
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           '前票
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '次票

                ' Multi modes show a loaded slip. The key group stays visible but all its inputs
                ' are locked, the header and body are shown, and the customer claims menu item is
                ' enabled.
                Case MyMode.AddMulti, MyMode.EditMulti, MyMode.DeleteMulti
                    'メニューを使用可能にする
                    FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", True)

                    ''KEY活性にする
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ''キーグループ内の全コントロール非活性
                    SetChildCtrlEnabled(Me.pnlKey, False)
                    '入伝移区分,掛売消込区分パネル
                    ChangeEnabled_Panel(Me.DepositTypePanel, False)
                    ' Uses non-short-circuit And, so both sides are evaluated. The slip number is
                    ' reopened only when adding a slip whose number is entered by hand.
                    If PI_Mode = MyMode.AddMulti And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With Me.txtDenNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If

                    'ヘッダー活性にする
                    With Me.HeaderGroup
                        .Enabled = True
                        .Visible = True
                        ' Without value-edit permission the header stays visible, but every input
                        ' inside HeaderPanel is disabled.
                        If m_GamenKyoka.EditValue = False Then
                            SetChildCtrlEnabled(Me.HeaderPanel, False)
                        End If
                    End With
                    '明細を活性にする
                    With Me.BodyGroup
                        .Enabled = True
                        .Visible = True
                    End With

                    ' The sales slip line panel is shown only for customers whose GAIKOKU_FL is
                    ' Soto.
                    If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                        Me.pnlHdLine_UriDen.Visible = True
                    Else
                        Me.pnlHdLine_UriDen.Visible = False
                    End If

                    'ヘッダー部縮小
                    ShrinkHeaderPanel("")


                    ' In EditMulti F5 starts out of use and is enabled later by
                    ' ChangeKosinBtnStateToCanUse. AddMulti and DeleteMulti get 1 or 0 from
                    ' DbKousin.
                    If PI_Mode = MyMode.EditMulti Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '登録
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CInt(m_GamenKyoka.DbKousin) * -1)           '登録
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)           '取消
                    ' These pass CInt of a comparison with no -1 factor, giving -1 for the current
                    ' mode's button and 0 for the other two. In DeleteMulti, for example, F7 and
                    ' F8 get 0 and F9 gets -1.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CInt(PI_Mode = MyMode.AddMulti))     '新規
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CInt(PI_Mode = MyMode.EditMulti))     '修正
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CInt(PI_Mode = MyMode.DeleteMulti))     '削除
                    ' F10 becomes the split-deposit entry only when editing, with add rights, a
                    ' slip whose FURI_OYA_DATA_NO is 0. Otherwise it is out of use.
                    If PI_Mode = MyMode.EditMulti AndAlso m_Kengen.Add AndAlso m_NykOld.FURI_OYA_DATA_NO = 0 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)           '振り分け入金入力
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           '前票
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '次票

                ' The mode label treats simultaneous offset as a new slip. F5 follows DbKousin, F7
                ' is InUse, and every other button, F6 included, is out of use.
                Case MyMode.DoujiSousai
                    'メニューを使用可能にする
                    FK01.FK01_SetMenuItemEnable(Me.titleMenu, "得意先債権情報を表示(&U)", True)

                    'KEY活性にする
                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ''キーグループ内の全コントロール非活性
                    SetChildCtrlEnabled(Me.pnlKey, False)

                    '入伝移区分,掛売消込区分パネル
                    ChangeEnabled_Panel(Me.DepositTypePanel, False)
                    ''伝票№初期フォーカス位置設定
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Me.lblDenNo_Title.Text = "伝票No"
                        Me.txtDenNo.Enabled = True
                        Me.txtDenNo.ReadOnly = False
                    Else
                        Me.lblDenNo_Title.Text = "仮伝票No"
                        Me.txtDenNo.ReadOnly = True
                    End If

                    'ヘッダー活性にする
                    With Me.HeaderGroup
                        .Enabled = True
                        .Visible = True
                        'ヘッダー全項目制御
                        SetChildCtrlEnabled(Me.HeaderPanel, False)

                        ' The whole header was disabled just above. With EditValue, only the list
                        ' button, txtTanCd, txtTekiCd, txtTekiNm1 and txtTekiNm2 are reopened, so
                        ' the other header values stay fixed.
                        If m_GamenKyoka.EditValue Then
                            Me.btnYoteiItiran.Enabled = True

                            With Me.txtTanCd
                                .Enabled = True
                                .ReadOnly = False
                            End With
                            With Me.txtTekiCd
                                .Enabled = True
                                .ReadOnly = False
                            End With
                            With Me.txtTekiNm1
                                .Enabled = True
                                .ReadOnly = False
                            End With
                            With Me.txtTekiNm2
                                .Enabled = True
                                .ReadOnly = False
                            End With
                        End If
                        ' Unlike the multi modes, the sales slip line is hidden here regardless of
                        ' the customer's GAIKOKU_FL.
                        Me.pnlHdLine_UriDen.Visible = False
                        'ヘッダー部縮小
                        ShrinkHeaderPanel("")
                    End With

                    '明細を活性にする
                    With Me.BodyGroup
                        .Enabled = True
                        .Visible = True
                    End With

                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, CInt(m_GamenKyoka.DbKousin) * -1)           '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)     '新規
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '修正
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)         '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           '前票
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '次票

                ' An unknown mode only records a message. Execution still runs the label Selects,
                ' which blank the mode label, and m_Mode is still set to the unknown value.
                Case Else
                    w_rMsg = "入力パラメータが不正です。" + ControlChars.CrLf _
          + "PI_Mode = " + CStr(CInt(PI_Mode)) + "  SubChangeModeプロシージャ"

            End Select

            '画面右上にモード表示
            Select Case PI_Mode
                ' Colours come from FK01 for each action, and DoujiSousai is labelled as a new
                ' slip along with the add modes.
                Case MyMode.AddSingle, MyMode.AddMulti, MyMode.DoujiSousai
                    With Me.lblMode
                        .Text = "新規伝票"
                        .BackColor = FK01.gcolorModeNew
                    End With
                Case MyMode.EditSingle, MyMode.EditMulti
                    With Me.lblMode
                        .Text = "伝票修正"
                        .BackColor = FK01.gcolorModeEdt
                    End With
                Case MyMode.DeleteSingle, MyMode.DeleteMulti
                    With Me.lblMode
                        .Text = "伝票削除"
                        .BackColor = FK01.gcolorModeDel
                    End With
                Case Else
                    With Me.lblMode
                        .Text = ""
                        .BackColor = Color.Transparent
                    End With
            End Select

            '伝票種別表示
            Select Case PI_Mode
                Case MyMode.EditMulti, MyMode.DeleteMulti
                    ' The FB import marker can appear only for an existing slip loaded for edit or
                    ' delete, and is driven by IMPORT_FL of m_NykOld.
                    If m_NykOld.IMPORT_FL <> 0 Then
                        'FBインポート
                        Me.lblDenpyoSyu.Text = "FBインポート"
                    Else
                        Me.lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    '伝票種別表示
                    Me.lblDenpyoSyu.Text = ""
            End Select

            '更新日時、入力担当者表示
            Select Case PI_Mode
                ' Update time and input staff from m_NykOld are shown only for an existing slip.
                ' CHG_YMD is concatenated as it is, with no formatting here.
                Case MyMode.EditMulti, MyMode.DeleteMulti
                    Me.lblDenpyoInfo.Text = "更新日時：" & m_NykOld.CHG_YMD _
                                   & ControlChars.CrLf _
                                   & "入力担当者：" & m_NykOld.INPMAN_RM
                Case Else
                    '更新日時、入力担当者表示
                    Me.lblDenpyoInfo.Text = ""
            End Select

            'モードを更新
            m_Mode = PI_Mode

        Catch ex As Exception
            '例外が発生した時の処理
            w_rMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                    + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString _
                    + ControlChars.CrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージがあれば表示
            If w_rMsg <> "" Then
                ' The invalid-mode message and any caught exception both end up in this one
                ' warning box, titled with the screen name.
                MessageBox.Show(w_rMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    ''' <summary>コントロール内のコントロールをすべてEnable/Disable変更</summary>
    ''' <param name="PI_Container">コントロールオブジェクト変数</param>
    ''' <param name="PI_ChildEnabled">Enabledにセット</param>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        Dim w_Child As Control

        ' Only direct children are visited in this pass; nested Panel and GroupBox containers are
        ' reached by the recursive call below.
        For Each w_Child In PI_Container.Controls
            ' Matching is on the exact runtime type name string, so a control of any class not
            ' listed, a subclass included, is left unchanged.
            Select Case TypeName(w_Child)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", _
                "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                "Ctl_ColorCheck", _
                "Ctl_ColorRadio", _
                "Button"
                    w_Child.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"
                    ' DepositTypePanel is switched as a whole rather than recursed into, so it
                    ' also gets the locked background colour. Its children's own Enabled values
                    ' are not touched.
                    If w_Child.Name = DepositTypePanel.Name Then
                        ChangeEnabled_Panel(w_Child, PI_ChildEnabled)
                    Else
                        ' Empty containers are skipped, and any other container is descended into
                        ' with the same flag.
                        If w_Child.HasChildren Then
                            Call SetChildCtrlEnabled(w_Child, PI_ChildEnabled)
                        End If
                    End If

            End Select

        Next

    End Sub


    ''' <summary>パネルのEnable/Disable変更</summary>
    ''' <param name="PI_Panel">パネル</param>
    ''' <param name="PI_Enabled">Enabledにセット</param>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)

        With PI_Panel
            ' Enabling restores a transparent background. Disabling paints the panel with
            ' CtlDef.lockedBackColor so the locked state is visible.
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub


    ''' <summary>
    ''' コントロール内のコントロールでGC以外のDropDownに対して、ドロップを許可
    ''' </summary>
    ''' <param name="PI_Container">コントロールオブジェクト変数</param>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container As Control())

        ' Accepts several containers in one call. Nested Panel or GroupBox children are handled by
        ' a recursive call that passes that single container.
        For container As Integer = 0 To PI_Container.Length - 1
            For Each w_Child As Control In PI_Container(container).Controls

                'ドロップ許可（ドロップ開時「Kinyu_ParentViewer用BCR」にフォーカスが移動する事を防止）
                Select Case True
                    ' Select Case True takes the first matching TypeOf test. TypeOf also matches
                    ' subclasses, unlike the TypeName string checks in the other helpers.
                    Case TypeOf w_Child Is Ctl_GcColorText
                        'CodeBoxの場合
                        With DirectCast(w_Child, Ctl_GcColorText)
                            'SideButtonsになにか設定されており、非表示でない場合
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                ' Set only when a first side button exists and is not NotShown.
                                ' Text boxes without a shown side button keep their current
                                ' setting.
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    Case TypeOf w_Child Is Panel, TypeOf w_Child Is GroupBox
                        If w_Child.HasChildren Then
                            Call InitChildCtrlAllowDrop(w_Child)
                        End If

                        '処理なし
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' コントロール内のコントロールの変更フラグを初期化
    ''' </summary>
    ''' <param name="PI_Container">コントロールオブジェクト変数</param>
    Private Sub InitChildCtrlModified(ParamArray PI_Container As Control())

        For container As Integer = 0 To PI_Container.Length - 1
            For Each w_Child As Control In PI_Container(container).Controls

                ' Clears Modified on the five listed editor types and descends into nested Panel
                ' and GroupBox containers. Other control types are left as they are.
                Select Case TypeName(w_Child)
                    Case "Ctl_GcColorText"
                        DirectCast(w_Child, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(w_Child, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(w_Child, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(w_Child, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(w_Child, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If w_Child.HasChildren Then
                            Call InitChildCtrlModified(w_Child)
                        End If

                        '処理なし
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' 入金移伝区分ラジオに売上データもとに決定した区分値をセット
    ''' （優先事由：売上委託区分）
    ''' </summary>
    ''' <param name="PI_NyuDenSyuFl">入伝移区分</param>
    Private Sub Set_radNyuDenSyuFl(ByVal PI_NyuDenSyuFl As FKDef.genmNyuShaDenSyuFl)

        ' Maeuke selects the receipt radio and MaeFuri its own radio. Any other value falls back
        ' to Normal.
        Select Case PI_NyuDenSyuFl
            Case FKDef.genmNyuShaDenSyuFl.Maeuke
                Me.DepositTypeReceipt.Checked = True
            Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                Me.radNyuDenSyuFl_MaeFuri.Checked = True
            Case Else
                Me.radNyuDenSyuFl_Normal.Checked = True
        End Select

    End Sub
    ''' <summary>
    ''' 入金移伝区分ラジオにマスタの区分値セット
    ''' </summary>
    ''' <param name="PI_MstGenkakeFl">『得意先マスタ』現金掛け区分</param>
    Private Sub Set_radNyuDenSyuFl(ByVal PI_MstGenkakeFl As FKDef.genmGenKakeFl)

        ' This overload is picked by the enum type of the argument. A master GenKakeFl of Mae
        ' selects the receipt radio and every other value selects Normal, so the MaeFuri radio is
        ' never set from the master.
        Select Case PI_MstGenkakeFl
            Case FKDef.genmGenKakeFl.Mae
                Me.DepositTypeReceipt.Checked = True
            Case Else
                Me.radNyuDenSyuFl_Normal.Checked = True
        End Select

    End Sub

    ''' <summary>訂正模様　モード変更時、更新ボタン活性化制御</summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' All four conditions must hold. Because F5 must currently be disabled, repeat calls do
        ' nothing once the button has been turned on.
        If m_Mode = MyMode.EditMulti AndAlso m_GamenKyoka.DbKousin = True AndAlso btnF5.Enabled = False AndAlso m_Kengen.Edit = True Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)           '登録
        End If
    End Sub


    ''' <summary>Editor コントロールの表示位置と大きさを調整する。</summary>
    ''' <remarks>
    ''' Spread の指定されたセルにカーソルを移動し、位置と大きさがセルと
    ''' 一致するように Editor コントロールの位置と大きさを調整する。
    ''' </remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True _
                       , Optional ByVal PI_AutoSansyo As Boolean = False)

        Dim w_rMsg As String = ""
        Try
            '-------------------------------------------------
            'カーソル設定　～　前処理
            '-------------------------------------------------
            'セルを移動する
            m_curCol = PI_Col       'ColIndex を m_curCol にセットする
            ' Row and column are stored first, so that ShowSetumei, SetEditor and the editor
            ' helpers all work on the new cell.
            m_curRow = PI_Row       'RowIndex を m_curRow にセットする
            ' Cleared so that the editor of the previous cell is not reused. SetEditor must assign
            ' a new one, or the method stops below.
            m_curEditor = Nothing

            'ヘルプ欄に説明をセットする
            If PI_EditorFocus Then
                ' The help text is updated only when the editor will also take focus.
                Call ShowSetumei("", PI_Row, PI_Col)
            End If

            '-------------------------------------------------
            'カーソル設定　～　本体
            '-------------------------------------------------
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                ' A negative row or column skips cell activation, but the editor setup below still
                ' runs with those values.
                With DetailSheet
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Scrolls the grid only as far as needed to bring the active cell into view,
                    ' before the editor is sized to it.
                    Call .ShowActiveCell( _
                            FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest _
                            )
                End With
            End If

            '-------------------------------------------------
            'カーソル位置～後処理
            '-------------------------------------------------
            'Editorを表示する
            SetEditor()
            ' Exit Sub inside Try still runs Finally, but w_rMsg is empty there, so no box
            ' appears.
            If m_curEditor Is Nothing Then Exit Sub

            ' Syncing before the resize and Show lets the editor appear already holding the cell's
            ' value.
            Call EditorUpdateFromCell()    'Editor の内容を Cell の値に同期させる

            'Editor をリサイズする
            ResizeEditor()

            'Editor を表示する
            m_curEditor.Show()

            'Editor を手前に持ってくる
            m_curEditor.BringToFront()

            'Editor にフォーカスを移動する
            If PI_EditorFocus Then
                ' With PI_EditorFocus False the editor is still shown and brought to the front,
                ' but focus stays where it was.
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            w_rMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf _
                    + New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString _
                    + ControlChars.CrLf + New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージがあれば表示
            If w_rMsg <> "" Then
                MessageBox.Show(w_rMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
