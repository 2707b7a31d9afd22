' Handles keyboard and validation events for the header fields of a deposit entry screen: slip
' number, customer code, collector code, summary code, slip date, foreign-currency fee and the
' deposit-type radio buttons. Each code field works the same way: Space or F4 opens a search
' dialog and copies the chosen record into the text box and its name label, and Validating looks
' up a typed code, fills or clears the related fields, then clears Modified so the lookup runs
' once per edit. The handlers share form state: m_Mode decides which branches run, m_Target holds
' the selected slip's data number and deposit type, and m_Toksk and m_Tanto hold the current
' customer and collector records. Enter handlers call the matching Validating handler directly
' before acting, so lookup results are in place before EnterAddModeDetail or EnterEditModeDetail
' switches the screen mode. The slip date handler recomputes the closing date, the exchange rate
' and the collection amounts shown in labels.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region '定数定義

#Region " private property "
    'グリッドの現在位置

    'フォームのモード

    '画面を開いた時に 前の伝票番号 or 前の科目があった場合に フラグON

    'フォーカス移動(マスタ参照/業務区分)制御用（要はフォーカス移動元）

    '項目ごとの処理中フラグ(ライブラリ用)

    '入力項目─マスタ

    '集計項目─グリッド

    '回収予定額、当月回収額(b)

    '得・請・仕の画面起動時サーバー日付・部課別制御部課

#End Region

#Region " controls "
#End Region

#Region "入力チェック処理"
    'テキストボックス共通イベント[KeyPress]
    Private Sub txtNrmCtrl_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
             Handles txtDenNo.KeyPress _
            , txtTokskCd.KeyPress _
            , txtTanCd.KeyPress _
            , txtTekiCd.KeyPress
        'WordWrap=False の場合、KeyDown　イベントでは全角スペースを取得できない
        'そのため全角スペースが入っていた場合は KeyPress で Spaceキーとして KeyDown を呼び出す
        If CStr(e.KeyChar) = "　" Then
            ' Marking the full-width space as handled keeps it out of the text; the KeyDown
            ' handler then runs as if Space were pressed, so for txtTokskCd it opens the customer
            ' search.
            e.Handled = True

            ' The built event carries only Keys.Space with no modifiers, so Shift checks in the
            ' KeyDown handlers see False.
            Dim ee As New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Space)

            ' Dispatch is by control name; txtDenNo is wired to this handler but has no case, so a
            ' full-width space in the slip number is only swallowed.
            Select Case DirectCast(sender, Control).Name
                Case txtTokskCd.Name
                    txtTokskCd_KeyDown(sender, ee)

                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, ee)

                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, ee)

                Case Else

            End Select
        End If
    End Sub

    'テキストボックス共通イベント[Validating]
    Private Sub txtNrmCtl_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
            txtTekiNm1.Validating _
            , txtTekiNm2.Validating
        'アレンジ画面で追加
        Dim ctl As GrapeCity.Win.Editors.GcTextBox = sender
        ' String.Trim removes Unicode white space at both ends, which includes full-width spaces.
        ctl.Text = ctl.Text.Trim
    End Sub

    'GrapeCity.Win.Editors.GcComboBox の KeyDown後処理
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_Koza.KeyDown
        ' While the dropdown list is open, Delete and Backspace are left to the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' Delete and Backspace reset the selection to the first entry instead of editing
                ' text.
                e.Handled = True

                Dim ctl As Ctl_GcColorCombo = sender

                'Modifiedイベントが拾えないので独自処理
                If ctl.Enabled AndAlso _
                        Not ctl.ReadOnly AndAlso _
                        ctl.SelectedIndex <> 0 Then
                    ctl.SelectedIndex = 0
                    ' Modified is set only on a real change; at index 0 already, or when disabled
                    ' or read-only, the control is left untouched.
                    ctl.Modified = True
                End If
                ctl = Nothing
            Case Else

        End Select
    End Sub

    '伝票No[KeyDown]
    Private Sub txtDenNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown
        ' Receives the record chosen in the slip search; only dt(0) is read, and only after a
        ' return of 0.
        Dim dt As New List(Of FK03Nyk.ReceiptRecord)()
        Dim nRtn As Integer

        Select Case e.KeyCode
            Case Keys.Enter                     'アレンジ画面で変更 2010/08/10
                'EDIT、DELETE時のみ
                Select Case m_Mode
                    ' In the single edit and delete modes, Enter validates the typed slip number,
                    ' opens the search if it is still blank, and switches to the matching multi
                    ' mode once a slip number is set.
                    Case MyMode.EditSingle, MyMode.DeleteSingle
                        e.Handled = True

                        'フォーカスを外して Validating を発生させる
                        '（この過程でカーソルがロックのコントロールに居ると例外が発生する）
                        txtDenNo_Validating(sender, Nothing)

                        '伝票No=""なら［検索(F4)］をKICKする
                        If Trim(txtDenNo.Text) = "" Then
                            ' A return of 0 means a slip was chosen; any other value leaves the
                            ' fields as they are and sets m_bAutoDenpyoBox to False.
                            nRtn = FK03Nyk.ShowSansyo(Me, dt, False, False, FK03Nyk.genmFK03NykInitialCond_LogData.OutOfUse)
                            FK01.FK01_FncToTopGamen(Me.Handle, "")
                            If nRtn = 0 Then
                                With dt(0)
                                    txtDenNo.Text = .DEN_NO
                                    txtDenNo.Modified = False
                                    txtTokskCd.Text = .TOKSK_CD         '(TABIndex=12)
                                    txtTokskCd.Modified = False
                                    lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                                End With
                                With m_Target
                                    .DATA_NO = dt(0).DATA_NO                    'データNo
                                    .NYUDEN_SYU_FL = dt(0).NYUDEN_SYU_FL        '入金伝票種類(例：前受/見越)
                                End With
                                '明細部-貸方項目-科目に 入金伝票種類(例：前受/見越) をセット
                                Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)

                                ' m_bAutoDenpyoBox is True only after a slip was taken from the
                                ' search; a typed and validated number does not change it here.
                                m_bAutoDenpyoBox = True
                            Else
                                m_bAutoDenpyoBox = False
                            End If
                        End If

                        'ボタン制御
                        If Trim(txtDenNo.Text) <> "" Then
                            If m_Mode = MyMode.EditSingle Then
                                EnterEditModeDetail(MyMode.EditMulti)
                            Else
                                EnterEditModeDetail(MyMode.DeleteMulti)
                            End If
                        End If
                    Case Else
                        e.Handled = True
                        ' In every other mode Enter just moves focus; with Shift held the
                        ' direction argument is False, so focus moves backward.
                        Com09.SetFocusToNextControl(Me, sender, e.Shift = False, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)

                End Select

            Case Keys.Space, Keys.F4            'アレンジ画面で変更 2010/08/10

                'EDIT時のみ　編集禁止なら何もしない
                If txtDenNo.ReadOnly Then Exit Sub

                e.Handled = True
                nRtn = FK03Nyk.ShowSansyo(Me, dt, False, False, FK03Nyk.genmFK03NykInitialCond_LogData.OutOfUse)
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                If nRtn = 0 Then
                    txtDenNo.Text = dt(0).DEN_NO
                    txtDenNo.Modified = False
                    ' In AddMulti only the slip number is copied; customer, data number and
                    ' deposit type are left alone.
                    If m_Mode <> MyMode.AddMulti Then
                        With dt(0)
                            txtTokskCd.Text = .TOKSK_CD         '(TABIndex=12)
                            txtTokskCd.Modified = False
                            lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                        End With
                        With m_Target
                            .DATA_NO = dt(0).DATA_NO                    'データNo
                            .NYUDEN_SYU_FL = dt(0).NYUDEN_SYU_FL        '入金伝票種類(例：前受/見越)
                        End With
                        '明細部[貸方項目]科目に 入金伝票種類(例：前受/見越) をセット
                        Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)
                    End If

                    m_bAutoDenpyoBox = True

                    'ボタン制御
                    If m_Mode = MyMode.EditSingle Then
                        EnterEditModeDetail(MyMode.EditMulti)
                    ElseIf m_Mode = MyMode.DeleteSingle Then
                        EnterEditModeDetail(MyMode.DeleteMulti)
                    End If
                Else
                    m_bAutoDenpyoBox = False
                End If

            Case Else
                Exit Sub
        End Select
    End Sub

    '伝票No[Validating]
    Private Sub txtDenNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        'Modifiedを持たない場合
        If txtDenNo.Modified = False Then
            Exit Sub
        End If

        Dim msg As String = ""
        Dim rtn As Integer
        Dim lst As New List(Of ReceiptDataAccess.ReceiptHeader)

        Dim iro As Integer

        Select Case m_Mode
            Case MyMode.EditSingle, MyMode.DeleteSingle

                If txtDenNo.Text <> "" Then
                    With _depositData.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                        ' Equal From and To values fetch every header with this slip number,
                        ' newest slip date first and then highest data number, so row 0 is the
                        ' default choice.
                        .OrderBy = "NH.DEN_YMD DESC, NH.DATA_NO DESC"
                    End With

                    ' A return of 0 is treated as at least one row found, because lst(iro) is read
                    ' without a count check.
                    rtn = _depositData.GetDenpyoLst(lst, msg, True)
                    If rtn = 0 Then
                        ' iro stays 0 for a single hit; when several slips share the number,
                        ' ShowSansyoForDenNo sets it to the chosen row.
                        iro = 0
                        '複数の場合
                        If lst.Count > 1 Then
                            ShowSansyoForDenNo(lst, iro)
                        End If

                        With lst(iro)
                            txtDenNo.Text = .DEN_NO
                            txtTokskCd.Text = .TOKSK_CD     '(TABIndex=12)
                            txtTokskCd.Modified = False
                            lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
                        End With

                        With m_Target
                            .DATA_NO = lst(iro).DATA_NO                         'データNo
                            .NYUDEN_SYU_FL = lst(iro).NYUDEN_SYU_FL             '入金伝票種類(例：前受/見越)
                        End With
                        '明細部-貸方項目-科目に 入金伝票種類(例：前受/見越) をセット
                        Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)
                    Else
                        ' On a failed lookup the slip, customer and m_Target are cleared, so no
                        ' old data number stays attached to the screen.
                        txtDenNo.Text = ""
                        txtTokskCd.Text = ""     '(TABIndex=12)
                        txtTokskCd.Modified = False
                        lblTokskNm.Text = ""
                        m_Target.Initialize()
                        '明細部-貸方項目-科目に 入金伝票種類(例：前受/見越) をセット
                        Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)

                        ' Return code 15 shows no message box; any other failure shows msg as
                        ' filled by GetDenpyoLst.
                        If rtn <> 15 Then
                            MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                Else
                    ' A blank slip number also clears the customer and m_Target, and the radio
                    ' buttons follow m_Target's reset deposit type.
                    txtDenNo.Text = ""
                    txtTokskCd.Text = ""     '(TABIndex=12)
                    txtTokskCd.Modified = False
                    lblTokskNm.Text = ""
                    m_Target.Initialize()
                    '明細部－貸方項目－科目に 入金伝票種類(例：前受/見越) をセット
                    Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)
                End If
            Case Else
                ' In the other modes the slip number is only trimmed and never looked up.
                With txtDenNo
                    .Text = .Text.Trim
                End With

        End Select

        txtDenNo.Modified = False
    End Sub

    '得意先コード[DoubleClick]
    Private Sub txtTokskCd_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTokskCd.DoubleClick
        ' Double-click on a filled customer code opens the customer master program with that code,
        ' but only with the permission checked through m_nKyokaKbn_TokMst; an empty code does
        ' nothing.
        If txtTokskCd.Text.Trim <> "" Then
            '権限がなければ何もしない
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
                KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
            Else
                Exit Sub
            End If
        End If

    End Sub

    '得意先コード[KeyDown]
    Private Sub txtTokskCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown
        ' The text before any search is kept and handed to the search module through
        ' FK02.gusrFK02_TokskCdTop before each search.
        Dim BfTokskCd As String = txtTokskCd.Text

        Select Case e.KeyCode
            Case Keys.F3
                '権限がなければ何もしない
                If txtTokskCd.Text.Trim = "" Then
                ElseIf FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
                    e.Handled = True
                    KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
                End If

            Case Keys.Enter
                'ADD時のみ
                If m_Mode = MyMode.AddSingle Then
                    e.Handled = True
                    txtTokskCd_Validating(sender, Nothing)
                    If Trim(txtTokskCd.Text) = "" Then
                        'マスタ検索画面の呼出し
                        FK02.gusrFK02_TokskCdTop = BfTokskCd
                        ' Both the search and GetTokskStruct must return 0; GetTokskStruct fills
                        ' m_Toksk, from which the code, name label and deposit type are set.
                        If FK02.FK02_Search_Seqsk(txtTokskCd.Text, True _
                        , FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd, 0, 0) = 0 _
                        AndAlso GetTokskStruct(FK02.gusrFK02_Seqsk.TOKSK_CD, MstDef.defFindSiyoKbn.All) = 0 Then

                            '参照された得意先コードを設定
                            With m_Toksk
                                txtTokskCd.Text = .CD           '(TABIndex=12
                                txtTokskCd.Modified = False
                                lblTokskNm.Text = .NM1 & " " & .NM2
                                '明細部−貸方項目−科目に 入金伝票種類(例：前受/見越) をセット
                                Set_radNyuDenSyuFl(.GENKAKE_FL)
                            End With
                        End If
                    End If
                    If Trim(txtTokskCd.Text) <> "" Then
                        'ボタン制御
                        EnterAddModeDetail()
                    End If
                End If

                ' In AddSingle e.Handled is already True, so focus is not moved here; in other
                ' modes Enter only moves focus.
                If Not e.Handled Then
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, sender, e.Shift = False, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
                End If

            Case Keys.Space, Keys.F4
                'EDIT時のみ　編集禁止なら何もしない
                If txtTokskCd.ReadOnly Then Exit Sub

                e.Handled = True

                'マスタ検索画面の呼出し
                FK02.gusrFK02_TokskCdTop = BfTokskCd
                ' A non-zero return from the search leaves the code and everything else unchanged.
                If FK02.FK02_Search_Seqsk(txtTokskCd.Text, True _
                , FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd, 0, 0) <> 0 Then Exit Sub

                ' After a successful pick, EnterAddModeDetail is called whatever m_Mode is, unlike
                ' the Enter path, which checks for AddSingle.
                If GetTokskStruct(FK02.gusrFK02_Seqsk.TOKSK_CD, MstDef.defFindSiyoKbn.All) = 0 Then

                    '参照された得意先コードを設定
                    With m_Toksk
                        txtTokskCd.Text = .CD           '(TABIndex=12
                        txtTokskCd.Modified = False
                        lblTokskNm.Text = .NM1 & " " & .NM2
                        '明細部−貸方項目−科目に 入金伝票種類(例：前受/見越) をセット
                        Set_radNyuDenSyuFl(.GENKAKE_FL)
                    End With

                    'ボタン制御
                    EnterAddModeDetail()
                End If

            Case Else
        End Select
    End Sub

    '得意先コード[Validating]
    Private Sub txtTokskCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating
        ' Only an edited code is looked up; Modified is cleared at the end of every path.
        If txtTokskCd.Modified = False Then
            Exit Sub
        End If
        If txtTokskCd.Text <> "" Then
            ' A hit fills m_Toksk; its GENKAKE_FL sets the deposit type here, and its SIME_TYPE,
            ' CD, SEQSK_CD and NYUKIN_GRP_KBN are read later by txtDenYmd_Validated.
            If GetTokskStruct(txtTokskCd.Text, MstDef.defFindSiyoKbn.All) = 0 Then

                '参照された得意先コードを設定
                With m_Toksk
                    txtTokskCd.Text = .CD           '(TABIndex=12
                    lblTokskNm.Text = .NM1 & " " & .NM2

                    '明細部−貸方項目−科目に 入金伝票種類(例：前受/見越) をセット
                    Set_radNyuDenSyuFl(.GENKAKE_FL)
                End With
            Else
                ' An unknown code clears the code and name and resets the deposit type to Normal,
                ' the same as a blank code.
                txtTokskCd.Text = ""
                lblTokskNm.Text = ""
                '明細部−貸方項目−科目に 入金伝票種類(例：前受/見越) をセット
                Set_radNyuDenSyuFl(FKDef.genmNyuShaDenSyuFl.Normal)
            End If
        Else
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""
            '明細部−貸方項目−科目に 入金伝票種類(例：前受/見越) をセット
            Set_radNyuDenSyuFl(FKDef.genmNyuShaDenSyuFl.Normal)

        End If

        txtTokskCd.Modified = False
    End Sub

    'ラジオ[入金明細区分]科目をセット
    Private Sub radNyuDenSyuFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles DepositTypeReceipt.CheckedChanged _
        , radNyuDenSyuFl_MaeFuri.CheckedChanged _
        , radNyuDenSyuFl_Normal.CheckedChanged

        ' Select Case True takes the first checked button; when the Normal button or no button is
        ' checked, NYUDEN_SYU_FL becomes Normal. Each of the three buttons fires this, so m_Target
        ' follows the radio group.
        Select Case True
            Case DepositTypeReceipt.Checked
                m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Maeuke

            Case radNyuDenSyuFl_MaeFuri.Checked
                m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri

            Case Else
                m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal

        End Select

    End Sub

    'ラジオ[入金明細区分]科目[KeyDown]
    Private Sub radNyuDenSyuFl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        DepositTypeReceipt.KeyDown _
            , radNyuDenSyuFl_MaeFuri.KeyDown _
            , radNyuDenSyuFl_Normal.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                'ADD時のみ
                If m_Mode = MyMode.AddSingle Then
                    e.Handled = True
                    EnterAddModeDetail()
                Else
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, sender, e.Shift = False, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)
                End If

        End Select
    End Sub

    '伝票日付[Validated]
    Private Sub txtDenYmd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated
        Dim sMsg As String = ""
        Dim sSubMsg As String = ""

        ' Runs after validation has passed, and only when the date text was edited; the flag is
        ' cleared at the end.
        If txtDenYmd.Modified = False Then Exit Sub

        If Trim(txtDenYmd.Text) <> "" Then

            '伝票日付から締日を算出する
            If FK01.FK01_CalcSimeYmd(txtDenYmd.Text _
                                , m_Toksk.SIME_TYPE _
                                , m_SimeYmdChkArgs.SIME_YMD _
                                , m_SimeYmdChkArgs.KET_MD, sSubMsg _
             ) = 0 Then

                txtSimeYmd.Text = sSubMsg
                txtSimeYmd.Modified = False

            End If

            'JPY以外の場合 レートも自動的にセットする
            If CurrencyLabel.Text <> "JPY" Then

                Dim kskDt As Decimal = MDL_FK25.FK25_GetRate(CurrencyLabel.Text, txtDenYmd.Text)

                'レートが違う場合
                If txtRate.Value <> kskDt Then
                    txtRate.Value = kskDt               'MasterRate
                    txtRate.Modified = False
                    Call SpdAutoAdd_GaikaMeisai(lblUriGokei_Yen.Text, lblUriGokei_Gaika.Text, txtRate.Value, txtGaiTesuryo.Value)
                End If

            End If

        End If

        '伝票日付が変わった時に当月回収額も再設定する
        If GetTougetuKaisyuGak(m_Toksk.CD, txtDenYmd.Text, m_nTougetuKaisyu, sMsg, m_Target.DATA_NO) <> 0 Then
            sMsg = "当月回収額の算出に失敗しました。" & vbNewLine & vbNewLine & sMsg
            MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' The label text depends on the deposit type and the grid's amount total as well as the
        ' collected amount.
        SetTougetuKaisyuLabelText(m_Target.NYUDEN_SYU_FL, m_nTougetuKaisyu, m_BdTotal.AmountTotal)

        '回収予定額
        If GetKaisyuYoteiGak(m_Toksk.SEQSK_CD, "", txtDenYmd.Text, m_nKaisyuYotei, sMsg) <> 0 Then
            sMsg = "回収予定額の算出に失敗しました。" & vbNewLine & vbNewLine & sMsg
            MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        SetNumericLabelText(lblKaisyuYotei, m_nKaisyuYotei)

        '入金グループの回収予定額
        If GetKaisyuYoteiGak("", m_Toksk.NYUKIN_GRP_KBN.Trim, txtDenYmd.Text, m_nKaisyuYotei, sMsg) <> 0 Then
            sMsg = "回収予定額の算出に失敗しました。(入金グループ)" & vbNewLine & vbNewLine & sMsg
            MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        SetNumericLabelText(lblGrpKaisyuYotei, m_nKaisyuYotei)

        'テキストの変更フラグをクリア
        txtDenYmd.Modified = False

    End Sub

    '締日[MouseEnter]
    Private Sub txtSimeYmd_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseEnter
        Dim nRtn As Integer
        Dim sMsg As String = ""
        Dim sSetumei As String = ""

        ' The shown closing date is checked against the arguments stored by txtDenYmd_Validated;
        ' on success sSetumei holds the collection method text for that date.
        nRtn = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, "", sSetumei, sMsg)

        If nRtn = 0 Then
            If sSetumei.Trim = "" Then
                sSetumei = "この締日の回収方法は設定されていません"
            Else
                sSetumei = String.Concat("<この締日の回収方法>" & vbNewLine, sSetumei)
            End If
        Else
            ' On a failed check the error message is shown in the help label instead.
            sSetumei = sMsg
        End If
        lblSetumei.Text = sSetumei

    End Sub

    '締日[MouseLeave]
    Private Sub txtSimeYmd_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseLeave
        ' When the pointer leaves, the help text returns to that of the focused control and the
        ' grid cell at m_curRow and m_curCol.
        ShowSetumei(Me.ActiveControl.Name, m_curRow, m_curCol)
    End Sub

    '予定一覧表[Click]
    Private Sub btnYoteiItiran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYoteiItiran.Click
        Dim sMsg As String = ""

        Try
            ' A new schedule list form is created on each click, shown modeless with this form as
            ' owner, given the current customer code and kept in m_frmYoteiItiran.
            m_frmYoteiItiran = New CollectionScheduleForm(True, txtTokskCd.Text, False)
            m_frmYoteiItiran.Show(Me)
        Catch ex As Exception
            ' GetFrame(0) is this handler's own frame, so the message names this method and class,
            ' not the place where the exception was thrown.
            Dim sTrace As New StackTrace()
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            sMsg = ex.Message & vbNewLine & vbNewLine & sFrame.GetMethod().ReflectedType.ToString() & vbNewLine & sFrame.GetMethod().Name
        Finally
            ' sMsg is filled only in Catch, so the message box appears only after an exception.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '回収担当者コード[KeyDown]
    Private Sub txtTanCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtTanCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                'EDIT時のみ　編集禁止なら何もしない
                If txtTanCd.ReadOnly Then Exit Sub

                e.Handled = True

                ' Space and F4 run the same collector search as Validating but with True and
                ' m_sKnskInitJigyouCd as arguments; a non-zero return leaves everything unchanged.
                If FK02.FK02_Search_Tanto(txtTanCd.Text, True _
                                    , FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then
                    Exit Sub
                End If

                ' Only a chosen code that differs from the typed one enables the update button;
                ' picking the same code does not.
                If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                    'ボタン制御(更新ボタンを使用可にする)
                    '更新処理対象変更(システム日付の制御のため)
                    ChangeKosinBtnStateToCanUse()
                End If

                'txtTanCd_Validating内で処理していた下記項目の設定処理をFK02_Search_Tanto()の後へ
                'コードのGotFocus用の設定
                '受け取り
                m_Tanto = FK02.gusrFK02_Tanto

                ' m_Tanto holds the whole chosen record; Modified is cleared so the following
                ' Validating does not search again.
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    BusinessNameLabel.Text = .JIGYOU_RM
                End With

            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, e.Shift = False, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)

            Case Else

        End Select

    End Sub

    '回収担当者コード[Validating]
    Private Sub txtTanCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        If txtTanCd.Modified = False Then
            Exit Sub
        End If

        If txtTanCd.Text <> "" Then

            ' A found code fills m_Tanto and the labels; an unknown or blank code resets m_Tanto
            ' and clears all three fields. This path does not call ChangeKosinBtnStateToCanUse.
            If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                'コードのGotFocus用の設定
                '受け取り
                m_Tanto = FK02.gusrFK02_Tanto

                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    lblTanRm.Text = .TAN_RM
                    BusinessNameLabel.Text = .JIGYOU_RM
                End With
            Else
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                BusinessNameLabel.Text = ""
            End If
        Else
            m_Tanto.Initialize()
            txtTanCd.Text = ""
            lblTanRm.Text = ""
            BusinessNameLabel.Text = ""
        End If

        txtTanCd.Modified = False
    End Sub

    '摘要コード[KeyDown]
    Private Sub txtTekiCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                'EDIT時のみ　編集禁止なら何もしない
                If txtTekiCd.ReadOnly Then Exit Sub

                e.Handled = True
                ' The summary search follows the same pattern: a non-zero return keeps the current
                ' code and names.
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then
                    Exit Sub
                End If

                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                    'ボタン制御(更新ボタンを使用可にする)
                    '更新処理対象変更(システム日付の制御のため)
                    ChangeKosinBtnStateToCanUse()
                End If

                ' The names are overwritten with the master's names but stay editable, and
                ' txtNrmCtl_Validating trims them.
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, e.Shift = False, DirectCast(sender, System.Windows.Forms.Control).TabStop, True)

        End Select

    End Sub

    '摘要コード[Validating]
    Private Sub txtTekiCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating
        If txtTekiCd.Modified = False Then Exit Sub

        ' Unlike the other code fields, a blank summary code leaves txtTekiNm1 and txtTekiNm2 as
        ' typed, so names can be entered without a code.
        If txtTekiCd.Text <> "" Then
            If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
            Else
                ' An unknown code clears the names as well as the code.
                txtTekiCd.Text = ""
                txtTekiNm1.Text = ""
                txtTekiNm2.Text = ""
            End If
        End If

        txtTekiCd.Modified = False
    End Sub

    '外貨手数料 validating
    Private Sub txtGaiTesuryo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGaiTesuryo.Validating
        If txtGaiTesuryo.Modified = False Then Exit Sub
        ' A changed fee rebuilds the foreign-currency detail rows with the current rate, through
        ' the same call used when the slip date changes the rate.
        Call SpdAutoAdd_GaikaMeisai(lblUriGokei_Yen.Text, lblUriGokei_Gaika.Text, txtRate.Value, txtGaiTesuryo.Value)
        txtGaiTesuryo.Modified = False

    End Sub

#End Region

End Class
