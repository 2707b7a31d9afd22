' Runs the search-and-result flow of a billing cutoff screen that moves between condition entry
' and result display. SubSearchData writes an operation log, disables the form and clears the
' grid, then calls ErrCheck_Joken, ReadData and SpdDataSetting in that order. If all succeed, it
' selects every row and switches to result mode through SubChangeMode. SubChangeMode shows or
' hides the three groups, sets F5–F11 and stores m_Mode, and it uses SetChildCtrlEnabled to lock
' or unlock the condition inputs. ShowSetumei fills lblSetumei with help text for the named
' control. Each method gathers its error into a string and shows it in one message box when it
' finishes.
Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

#Region " メンバ定数定義 "
#End Region

#Region " メンバー変数定義 "
#End Region

#Region " コントロール "
#End Region

    ''' <summary>
    ''' Puts the screen into one of three modes. InitErr hides every group and turns off F5–F11.
    ''' Joken shows both condition groups as editable and hides the result group. Kekka shows all
    ''' three groups but locks the condition inputs.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    With grpJoken1
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpJoken2
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKekka
                        .Enabled = False
                        .Visible = False
                    End With
                    ' グループボタンを初期状態に戻す（未使用の状態）
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Joken
                    With grpJoken1
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The group is enabled, but result mode disabled its child controls one by
                    ' one, so they have to be re-enabled here as well.
                    SetChildCtrlEnabled(pnlJoken1, True)    '検索条件１の子コントロールすべて使用可
                    With grpJoken2
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken2, True)    '検索条件２の子コントロールすべて使用可
                    With grpKekka
                        .Enabled = False
                        .Visible = False
                    End With
                    ' グループボタンを初期状態に戻す（未使用の状態）
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Kekka
                    With grpJoken1
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The group stays enabled and visible while its inputs are disabled, so the
                    ' conditions used for the search stay readable but cannot be edited.
                    SetChildCtrlEnabled(pnlJoken1, False)
                    With grpJoken2
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlJoken2, False)
                    With grpKekka
                        .Enabled = True
                        .Visible = True
                    End With
                    '結果表示モード
                    If radMikakutei.Checked Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        If chkKaisyuOnly.Checked Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)

                        End If
                    End If
                    ' F6 is always usable in result mode; by the help text it goes back to
                    ' condition entry.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine & _
                                "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select
            m_Mode = PI_Mode  '動作モードのセット

        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside this Catch is this method, so the message names
            ' its class and method.
            Dim st As New StackTrace(0, False)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' A single message box covers both the invalid-mode message and the exception message.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Matches each direct child by its runtime class name, so only the listed types are switched
    ''' and any other type, such as a label, is left alone. Panels and group boxes are searched
    ''' recursively, except pnlSimeType.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)
        Dim objCtrl As Control
        For Each objCtrl In PI_Container.Controls
            Select Case TypeName(objCtrl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    objCtrl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    Select Case objCtrl.Name
                        ' pnlSimeType is handled as one unit: only the panel itself is enabled or
                        ' locked and recolored, and its children are not visited.
                        Case "pnlSimeType"
                            ChangeEnabled_SimeType(PI_ChildEnabled)
                        Case Else
                            ' Recurses only into containers that actually hold controls.
                            If objCtrl.HasChildren = True Then
                                SetChildCtrlEnabled(objCtrl, PI_ChildEnabled)
                            End If
                    End Select
                Case Else
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Locking also paints the panel with the shared locked color; unlocking makes it transparent
    ''' again.
    ''' </summary>
    Private Sub ChangeEnabled_SimeType(ByVal PI_Enabled As Boolean)
        With pnlSimeType
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    Private Sub ShowSetumei(ByVal PI_CtrlName As String)
        ' The label is cleared first, so any control without a text of its own, including F7–F11
        ' and the Else case, leaves it blank.
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case radSimeType_Syuu.Name, radSimeType_Tuki.Name
                lblSetumei.Text = "【締区分】締切対象の請求先の締区分を選択します"
            Case txtSimeYmd.Name
                lblSetumei.Text = "【請求締切日】締切処理を行う伝票の請求締日を入力します。必須項目です"
            Case btnSearch.Name
                lblSetumei.Text = "【検索】検索条件および詳細条件に該当する請求先を検索し検索結果に表示します"
            Case btnSyousai.Name
                lblSetumei.Text = "【詳細条件表示切替】詳細条件の表示/非表示を切り替えます"

            Case txtSeqskCd_Fr.Name, txtSeqskCd_To.Name
                lblSetumei.Text = "【請求先】締切対象の請求先をコードで範囲指定します"
            Case txtTokskBnr.Name
                lblSetumei.Text = "【得意先分類】締切対象の請求先の得意先分類を指定します"
            Case cboJigyou.Name
                lblSetumei.Text = "【請求先事業所】締切対象の請求先の事業所を指定します"
            Case txtTanCd.Name
                lblSetumei.Text = "【請求先営業担当者】締切対象の請求先の営業担当者を指定します"
            Case cboNyukinGrpKbn.Name
                lblSetumei.Text = "【入金グループ】締切対象の請求先の入金グループを指定します"
            Case txtTokskKbn1.Name, txtTokskKbn2.Name, txtTokskKbn3.Name, _
                 txtTokskKbn4.Name, txtTokskKbn5.Name
                lblSetumei.Text = "【得意先区分】締切対象の請求先の得意先区分を指定します"
            Case chkNotRecalc_IkkatuZei.Name
                lblSetumei.Text = "【処理選択】チェックONの場合、請求時一括税伝票を再作成せずに締切処理と回収予定データの作成のみ行います"
            Case chkKaisyuOnly.Name
                lblSetumei.Text = "【処理選択】チェックONの場合、回収予定データの作成のみ行います"
            Case btnSankou.Name
                lblSetumei.Text = "【請求額参考】検索結果のフォーカス行の請求先の請求額参考画面を表示します"
            Case btnAll.Name
                lblSetumei.Text = "【全て選択】検索結果に表示されている請求先を全て選択状態にします"
            Case btnNone.Name
                lblSetumei.Text = "【全て解除】検索結果に表示されている請求先を全て選択解除します"
            Case spd1.Name
                lblSetumei.Text = "【検索結果】検索条件に該当する請求先が一覧表示されます。"

            Case btnF5.Name
                lblSetumei.Text = "【実行】検索結果で選択した請求先について請求締切処理を行います"
            Case btnF6.Name
                lblSetumei.Text = "【取消】締切処理を行わずに検索条件入力に戻ります"
            ' VB cases do not fall through, so these empty cases set nothing and keep the label
            ' cleared.
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Validates the conditions, reads the data, fills the grid and enters result mode. Every Exit
    ''' Sub below still runs Finally, which re-enables the form, sets focus and shows strErrMsg.
    ''' </summary>
    Private Sub SubSearchData()
        Dim strErrMsg As String = ""
        Dim _ctlKeep As Control = Nothing

        Try
            FK01_WriteOpeLog("検索", "請求締切日: " & txtSimeYmd.Text & _
                                    ", 請求先コード: " & txtSeqskCd_Fr.Text & _
                                    " ～ " & txtSeqskCd_To.Text & _
                                    ", 請求先事業所: " & cboJigyou.Text)

            ' Blocks input while the database is read. Finally turns the form back on for every
            ' path, including early exits and exceptions.
            Me.Enabled = False

            ' The grid is emptied before validation, so a failed check or a failed read leaves it
            ' empty.
            spd1_Main.RowCount = 0  'データクリア

            '******************************
            '条件エラーチェック
            '******************************
            If ErrCheck_Joken(_ctlKeep, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '**********************************
            '必要なデータをＤＢから読み込む 
            '**********************************
            Select Case ReadData(strErrMsg)
                Case 0
                Case 15
                    strErrMsg = "この条件に合う請求先がありません。"
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            '***********************
            'データをスプレッドに設定
            '***********************
            If Me.SpdDataSetting(strErrMsg) <> 0 Then
                Exit Sub
            End If
            ' Every row starts out selected after a successful search.
            Call SelectRowsAllOrNone(True)
            ' The Sankou button state is taken for row index 0 of the new results.
            btnSankou.Enabled = GetSankouBtnEnabled(0)
            SubChangeMode(MyMode.Kekka) '結果表示モード

            'フォーカスセットする
            _ctlKeep = spd1
        Catch ex As Exception
            ' Builds the same class-and-method message as SubChangeMode.
            Dim st As New StackTrace(0, False)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetFrame(0).GetMethod.Name
            '元々のコントロールにエラーが残るとフォーカスのエラーになるため
            ' 再度フォーカスをセットする
        Finally
            ' The form must be enabled again before any of its controls can take focus.
            Enabled = True

            Try
                If Not _ctlKeep Is Nothing Then
                    ' When the kept control sits in a container whose name starts with pnlJoken2,
                    ' that panel is shown through DispJoken2 if it is hidden, so the control being
                    ' focused is visible.
                    If _ctlKeep.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                        If m_IsDispJoken2 = False Then
                            'パネルを表示する
                            DispJoken2(True)
                        End If
                    End If
                    If _ctlKeep.Enabled = True Then
                        _ctlKeep.Focus()
                    End If
                    _ctlKeep.Focus()
                Else
                    ' With no kept control, for example after an exception or a failed read, focus
                    ' goes to the next tab stop after pnlJoken1.
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ' The inner Try ignores focus errors, so the error message below is still shown.
                _ctlKeep = Nothing
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 when every check passes and -255 otherwise. The checks run in a fixed order and
    ''' the first failure stops them, leaving its control in PO_FocusCtl and its text in PO_ErrMsg.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '必須チェック

            ' 請求締切日
            If Not txtSimeYmd.Value.HasValue Then
                PO_FocusCtl = txtSimeYmd
                PO_ErrMsg = "請求締切日を入力して下さい。"
                Return intRtn
            End If

            ' 販売年度範囲チェック

            Select Case FK01_CalcKessanYmd(txtSimeYmd.Text, "")
                Case 0
                Case -100
                    PO_FocusCtl = txtSimeYmd
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbNewLine & _
                                "請求締切日に入力することはできません。"
                    Return intRtn

                Case Else
                    PO_FocusCtl = txtSimeYmd
                    Return intRtn
            End Select

            ' 入力可能年月日チェック
            If chkKaisyuOnly.Checked = False Then
                If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                    If FK01.gunyINP_MIN_YMD > Trim(txtSimeYmd.Text) Then
                        '自以降の年月日のみ入力可能にする場合
                        PO_ErrMsg = "請求締日は、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ指定可能です。"
                        Return intRtn
                    End If
                End If
                If Trim(gunyINP_MAX_YMD) <> "" Then
                    If Trim(txtSimeYmd.Text) > gunyINP_MAX_YMD Then
                        '至以前の年月日のみ入力可能にする場合
                        PO_ErrMsg = "請求締日は、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ指定可能です。"
                        Return intRtn
                    End If
                End If
            End If

            ' 請求先範囲
            If Trim(txtSeqskCd_Fr.Text) <> "" AndAlso Trim(txtSeqskCd_To.Text) <> "" AndAlso _
               txtSeqskCd_Fr.Text > txtSeqskCd_To.Text Then
                PO_FocusCtl = txtSeqskCd_To
                PO_ErrMsg = "請求先の範囲指定が不正です。"
                Return intRtn
            End If

            ' Checked only when the starting office is the login office. The Tag of the selected
            ' office is compared with gstrInpJigyou, and the question defaults to No.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then 'ログイン担当者の事業所が初期値の場合
                ' 事業所が異なっていたらメッセージを表示
                If Trim(cboJigyou.SelectedItem.Tag) <> Trim(gstrInpJigyou) Then
                    Dim diag As DialogResult = MessageBox.Show("ログイン担当者の事業所と異なる事業所の締切処理をしようとしています。" & vbCrLf & _
                                                               "続けますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                                                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                    ' Any answer but Yes fails with focus on the office combo and an empty
                    ' message, so no second box follows.
                    If diag <> Windows.Forms.DialogResult.Yes Then
                        PO_FocusCtl = cboJigyou
                        Return intRtn
                    End If
                End If
            End If

            ' Reached only when every check has passed.
            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace(0, False)
            ' An exception leaves intRtn at -255, so the caller stops the search.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & _
                        st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn
    End Function


End Class
