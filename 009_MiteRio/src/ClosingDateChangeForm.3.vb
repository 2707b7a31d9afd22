' Drives a two-stage screen: a target code is picked for the master type chosen by the radio
' buttons, then a detail group opens for entering new closing-day settings. The radio handler
' stores that type in g_Target.MstType, and every later handler branches on it to work with either
' g_Sirsk (Sihsk) or g_Toksk (Seqsk). txtTargetCd is filled by typing and validating, which looks
' the code up, or through the search form opened with Space, F4, or Enter on an empty box. A
' successful pick calls SubModeSyousaiInp to switch modes. SubChangeMode shows, hides and enables
' the groups and function keys for each mode and records the mode in m_Mode, while the Validated
' handler of the first new closing date derives the last date of the old closing rule and the day
' after it.
Imports GrapeCity.Win.Editors


Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Makes a full-width space typed into the target code box act like the half-width Space key.
    ''' Marking e handled keeps the full-width character out of the box, and a synthetic
    ''' KeyEventArgs for Keys.Space goes straight to txtTargetCd_KeyDown, so the search form opens
    ''' just as it would for Space.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTargetCd.KeyPress
        '********************************************************************************
        '処理概要: 全角スペースの場合、半角スペースに置き換える
        '引数    : sender     - イベントの発生元
        '        : e          - イベントデータ
        '戻り値  : なし
        '********************************************************************************

        If e.KeyChar = "　" Then   '全角スペース
            '半角スペースに置き換え
            e.Handled = True
            ' Built fresh for the forwarded call; whatever txtTargetCd_KeyDown sets on e_.Handled
            ' is not carried back to this keypress, which is already suppressed above.
            Dim e_ As New System.Windows.Forms.KeyEventArgs(Windows.Forms.Keys.Space)

            '発生元判断
            If DirectCast(sender, Windows.Forms.Control).Name = Me.txtTargetCd.Name Then

                Call txtTargetCd_KeyDown(sender, e_)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Bound to both radio buttons, and WinForms raises CheckedChanged on the button being cleared
    ''' as well as the one being set, so one switch runs this twice. Both runs reach the same state
    ''' because the type is read from radMstType_Siha.Checked rather than from sender.
    ''' </summary>
    Private Sub radTypeSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMstType_Seiq.CheckedChanged, radMstType_Siha.CheckedChanged
        '********************************************************************************
        '処理概要: ラジオボタンチェック時
        '引数    : sender     - イベントの発生元
        '        : e          - イベントデータ
        '戻り値  : なし
        '********************************************************************************

        Dim isSiha As Boolean = True

        '選択した種類をグローバルで保持
        If isSiha = Me.radMstType_Siha.Checked Then
            ' isSiha is fixed at True, so the test is just whether radMstType_Siha is checked:
            ' checked gives Sihsk, otherwise Seqsk.
            g_Target.MstType = MstType.Sihsk
        Else
            g_Target.MstType = MstType.Seqsk
        End If

        '入力初期化
        Me.txtTargetCd.Text = ""
        ' The code, name and closing type (reset to Tuki) from the previous type are dropped,
        ' since a code of one master type does not belong to the other. Modified is cleared after
        ' setting Text so that the Validating handler exits early instead of treating the blanking
        ' as a user edit.
        Me.txtTargetCd.Modified = False
        Me.lblTargetRm.Text = ""
        Call Set_lblSimeType(FKDef.genmSimeType.Tuki)

        ' Both the Toksk and Sirsk records and both sets of closing-date check arguments are
        ' reset, not only the one for the new type, so no record loaded under the old type reaches
        ' the detail stage.
        g_Toksk.Initialize(False)
        g_TokskSimeYmdChkArgs.Initialize()
        g_Sirsk.Initialize(False)
        g_SirskSimeYmdChkArgs.Initialize()

    End Sub

    ''' <summary>
    ''' The two halves of this handler follow the same steps and differ in which search, shared FK02
    ''' field and record they use, and in the log text. Space or F4 opens the search form at once.
    ''' Enter first validates the typed code and opens the search only if the box is empty
    ''' afterwards.
    ''' </summary>
    Private Sub txtTargetCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTargetCd.KeyDown
        '********************************************************************************
        '処理概要: キー押下時
        '引数    : sender     - イベントの発生元
        '        : e          - イベントデータ
        '戻り値  : なし
        '********************************************************************************

        Dim strTempCd As String = Me.txtTargetCd.Text    'テンポラリー変数に退避

        ' strTempCd was captured before any lookup could change the box, so it holds the text as
        ' it was when the key was pressed.
        If g_Target.MstType = MstType.Sihsk Then

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    ' In a read-only box the key is left unhandled and no search opens.
                    If Me.txtTargetCd.ReadOnly Then
                        Exit Sub
                    End If
                    e.Handled = True

                    '前回値を編集時の取込フォームから戻った時に使用する
                    FK02.gusrFK02_SirskCdTop = strTempCd

                    ' A return of 0 is taken as a row having been picked; its code comes back
                    ' through FK02.gusrFK02_Sihsk, and GetSirskStruct then loads the full record
                    ' into g_Sirsk, also returning 0 on success. Any other result leaves the box
                    ' and labels as they were.
                    If FK02.FK02_Search_Sihsk(Me.txtTargetCd.Text, True, FK02.FK02Siyokbn.SiyoAll, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                        If GetSirskStruct(FK02.gusrFK02_Sihsk.SIRSK_CD, MstDef.defFindSiyoKbn.All) = 0 Then
                            With g_Sirsk
                                Me.txtTargetCd.Text = .CD
                                ' Modified is reset because this text came from a record already
                                ' found, so Validating does not look it up a second time.
                                Me.txtTargetCd.Modified = False
                                Me.lblTargetRm.Text = .RM
                                Call Set_lblSimeType(.SIME_TYPE)
                                ' A pick made with Space or F4 goes straight to detail entry
                                ' without a further Enter.
                                Call SubModeSyousaiInp()
                            End With
                        End If
                    End If

                Case Keys.Enter
                    e.Handled = True
                    ' Validating is called directly so a typed code is resolved before the
                    ' emptiness test below; passing Nothing works because that handler never reads
                    ' e. An unknown code is cleared there, which then sends this Enter into the
                    ' search branch.
                    Call txtTargetCd_Validating(sender, Nothing)

                    '処理ゾーン
                    '画面由来の検索があっている場合、テンポラリー変数にあらかじめ保管されている
                    'かつ進むとき
                    If Trim(Me.txtTargetCd.Text) = "" Then

                        '前回値を編集時の取込フォームから戻った時に使用する
                        FK02.gusrFK02_SirskCdTop = strTempCd

                        ' Example: an unknown code followed by Enter is wiped by validation, so
                        ' the search form opens here; a known code skips this block and goes on to
                        ' detail entry with the code validation filled in.
                        If FK02.FK02_Search_Sihsk(Me.txtTargetCd.Text, True, FK02.FK02Siyokbn.SiyoAll, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                            If GetSirskStruct(FK02.gusrFK02_Sihsk.SIRSK_CD, MstDef.defFindSiyoKbn.All) = 0 Then
                                With g_Sirsk
                                    Me.txtTargetCd.Text = .CD
                                    Me.txtTargetCd.Modified = False
                                    Me.lblTargetRm.Text = .RM
                                    Call Set_lblSimeType(.SIME_TYPE)
                                End With
                            End If
                        End If
                    End If

                    '明細入力へ
                    If Me.txtTargetCd.Text.Trim <> "" Then
                        ' If the search was cancelled the box is still empty, so neither this log
                        ' entry nor the mode change happens.
                        FK01.FK01_WriteOpeLog("実行", "対象マスタ名: 支払先 , 対象コード: " & Me.txtTargetCd.Text)
                        Call SubModeSyousaiInp()
                    End If

            End Select

        Else

            ' Same flow as the Sihsk branch, using FK02_Search_Seqsk, FK02.gusrFK02_TokskCdTop,
            ' GetTokskStruct and g_Toksk.
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    If Me.txtTargetCd.ReadOnly Then
                        Exit Sub
                    End If
                    e.Handled = True

                    '前回値を編集時の取込フォームから戻った時に使用する
                    FK02.gusrFK02_TokskCdTop = strTempCd

                    If FK02.FK02_Search_Seqsk(Me.txtTargetCd.Text, True, FK02.FK02Siyokbn.SiyoAll, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                        If GetTokskStruct(FK02.gusrFK02_Seqsk.TOKSK_CD, MstDef.defFindSiyoKbn.All) = 0 Then
                            With g_Toksk
                                Me.txtTargetCd.Text = .CD
                                Me.txtTargetCd.Modified = False
                                Me.lblTargetRm.Text = .RM
                                Call Set_lblSimeType(.SIME_TYPE)
                                Call SubModeSyousaiInp()
                            End With
                        End If
                    End If

                Case Keys.Enter

                    e.Handled = True
                    ' As in the Sihsk branch, validation runs first and an unknown code is
                    ' cleared, which routes Enter into the search below.
                    Call txtTargetCd_Validating(sender, Nothing)

                    '画面由来の検索があっている場合、テンポラリー変数にあらかじめ保管されている
                    '処理ゾーン
                    If Trim(Me.txtTargetCd.Text) = "" Then

                        '前回値を編集時の取込フォームから戻った時に使用する
                        FK02.gusrFK02_TokskCdTop = strTempCd

                        If FK02.FK02_Search_Seqsk(Me.txtTargetCd.Text, True, FK02.FK02Siyokbn.SiyoAll, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                            If GetTokskStruct(FK02.gusrFK02_Seqsk.TOKSK_CD, MstDef.defFindSiyoKbn.All) = 0 Then
                                With g_Toksk
                                    Me.txtTargetCd.Text = .CD
                                    Me.txtTargetCd.Modified = False
                                    Me.lblTargetRm.Text = .RM
                                    Call Set_lblSimeType(.SIME_TYPE)
                                End With
                            End If
                        End If
                    End If

                    '明細入力へ
                    If Me.txtTargetCd.Text.Trim <> "" Then
                        ' This branch logs with the operation name 表示, where the Sihsk branch uses
                        ' 実行.
                        FK01.FK01_WriteOpeLog("表示", "対象マスタ名: 請求先, 対象コード: " & Me.txtTargetCd.Text)
                        Call SubModeSyousaiInp()
                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Looks up the typed code in the master of the current type. On a hit it replaces the text
    ''' with the record's own CD and shows its name and closing type; on a miss it clears all three.
    ''' It is also called directly from the Enter handling with e set to Nothing, which works
    ''' because e is never read here.
    ''' </summary>
    Private Sub txtTargetCd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTargetCd.Validating
        '********************************************************************************
        '処理概要: コントロールがフォーカスを失う直前の処理
        '引数    : sender     - イベントの発生元
        '        : e          - イベントデータ
        '戻り値  : なし
        '********************************************************************************

        If Me.txtTargetCd.Modified = False Then
            '内容に変更がない場合は終了
            Exit Sub
        End If

        If Me.txtTargetCd.Text <> "" Then

            If g_Target.MstType = MstType.Sihsk Then
                '支払先マスタ存在チェック
                If GetSirskStruct(Me.txtTargetCd.Text, MstDef.defFindSiyoKbn.All) = 0 Then
                    With g_Sirsk
                        ' GetSirskStruct returning 0 means the record was found and g_Sirsk now
                        ' holds it; writing .CD back replaces the typed text with the code as
                        ' stored in the master.
                        Me.txtTargetCd.Text = .CD
                        Me.lblTargetRm.Text = .RM
                        Call Set_lblSimeType(.SIME_TYPE)
                    End With
                Else
                    ' A code that is not found is wiped rather than kept, so callers see an empty
                    ' box and the closing type falls back to Tuki.
                    Me.txtTargetCd.Text = ""
                    Me.lblTargetRm.Text = ""
                    Call Set_lblSimeType(FKDef.genmSimeType.Tuki)
                End If

            Else
                '請求先マスタ存在チェック
                If GetTokskStruct(Me.txtTargetCd.Text, MstDef.defFindSiyoKbn.All) = 0 Then
                    With g_Toksk
                        ' Same as the Sihsk case, with the record loaded into g_Toksk.
                        Me.txtTargetCd.Text = .CD
                        Me.lblTargetRm.Text = .RM
                        Call Set_lblSimeType(.SIME_TYPE)
                    End With
                Else
                    Me.txtTargetCd.Text = ""
                    Me.lblTargetRm.Text = ""
                    Call Set_lblSimeType(FKDef.genmSimeType.Tuki)
                End If

            End If

        Else
            Me.txtTargetCd.Text = ""
            Me.lblTargetRm.Text = ""
            Call Set_lblSimeType(FKDef.genmSimeType.Tuki)
        End If

        ' Cleared last so the text written above does not count as a user edit; the next
        ' Validating looks anything up only after the user types again.
        Me.txtTargetCd.Modified = False

    End Sub

    ''' <summary>
    ''' On Enter in one of the five new collection code boxes, the handler either opens that box's
    ''' lookup or moves focus. The lookup opens only when the box is empty and its row is in use.
    ''' For row 1 an empty box is enough; rows 2 and 3 also need their closing-day combo past its
    ''' first item, and the Chuket and Honket rows need a non-blank month.
    ''' </summary>
    Private Sub txtKaisyuCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKaisyuCd1_New.KeyDown,
                                                                                                                       txtKaisyuCd2_New.KeyDown,
                                                                                                                       txtKaisyuCd3_New.KeyDown,
                                                                                                                       txtChuketKaisyuCd_New.KeyDown,
                                                                                                                       txtHonketKaisyuCd_New.KeyDown
        '********************************************************************************
        '処理概要: キー押下時
        '引数    : sender     - イベントの発生元
        '        : e          - イベントデータ
        '戻り値  : なし
        '********************************************************************************

        Dim bIsPopup As Boolean = False   'フォーム表示指示

        ' Only Enter is acted on; every other key passes through to the control unchanged.
        If e.KeyCode = Keys.Enter Then
            Select Case True

                Case sender Is txtKaisyuCd1_New
                    If CType(sender, Windows.Forms.Control).Text = "" Then
                        bIsPopup = True
                    End If

                Case sender Is txtKaisyuCd2_New
                    ' In the list SetStaticCombo builds, index 0 is the "00" entry, so
                    ' SelectedIndex > 0 means 01 to 27 or 99 is chosen. With 00 selected, Enter on
                    ' an empty box just moves focus on.
                    If CType(sender, Windows.Forms.Control).Text = "" And Me.cboSimeYmd2_New.SelectedIndex > 0 Then
                        bIsPopup = True
                    End If

                Case sender Is txtKaisyuCd3_New
                    If CType(sender, Windows.Forms.Control).Text = "" And Me.cboSimeYmd3_New.SelectedIndex > 0 Then
                        bIsPopup = True
                    End If

                Case sender Is txtChuketKaisyuCd_New
                    ' The month combos start with a blank entry, so Text <> "" means a month 01 to
                    ' 12 has been chosen.
                    If CType(sender, Windows.Forms.Control).Text = "" And Me.cboChuketMM_New.Text <> "" Then
                        bIsPopup = True
                    End If

                Case sender Is txtHonketKaisyuCd_New
                    If CType(sender, Windows.Forms.Control).Text = "" And Me.cboHonketMM_New.Text <> "" Then
                        bIsPopup = True
                    End If

            End Select

            If bIsPopup Then
                ' The lookup is opened by handing the box a synthetic F4 key, so each of the five
                ' controls must be a Ctl_GcCdBox for this cast to succeed.
                CType(sender, Ctl_GcCdBox).ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.F4))
            Else
                ' Handled stops the box's own Enter processing. Focus then moves forward, or
                ' backward when Shift is held, through Com09.SetFocusToNextControl.
                e.Handled = True

                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs after txtNewSimeYmd_1st is accepted, and only when the user changed it. Calc_PreSimeYmd
    ''' works from the new first closing date, the current record's SIME_TYPE and the old record's
    ''' three closing days. It writes its result into g_Target.OldSimeYmd_Limit and returns 0 on
    ''' success, or fills msg on failure.
    ''' </summary>
    Private Sub txtSimeYmd_1st_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewSimeYmd_1st.Validated
        '********************************************************************************
        '処理概要: 新締日の入力確定時、旧締日の期限とその翌日を算出して表示する
        '引数    : sender     - イベントの発生元
        '        : e          - イベントデータ
        '戻り値  : なし
        '********************************************************************************
        Dim msg As String = ""

        If txtNewSimeYmd_1st.Modified = False Then
            Exit Sub
        End If

        With Me
            ' Both labels are blanked first, so a failed calculation or an emptied box shows no
            ' result from an earlier value.
            .lblOldSimeYmd_Limit.Text = ""
            .lblNextDay_Of_OldSimeYmd_Limit.Text = ""

            If txtNewSimeYmd_1st.Text.Trim <> "" Then

                If g_Target.MstType = MstType.Sihsk Then

                    With g_SirskOld
                        ' For Sihsk, empty strings take the place of the Chuket and Honket
                        ' month-days and the flag is False. The Toksk branch instead passes the
                        ' old record's CHUKET_MD and HONKET_MD with True.
                        If Calc_PreSimeYmd(txtNewSimeYmd_1st.Text, g_Sirsk.SIME_TYPE, _
                                           .SimeYmdChkArgs.SIME_YMD(1), .SimeYmdChkArgs.SIME_YMD(2), .SimeYmdChkArgs.SIME_YMD(3), _
                                           "", "", False, g_Target.OldSimeYmd_Limit, msg) = 0 Then

                            Me.lblOldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            ' The next day is found by parsing the slash-formatted label back into
                            ' a Date, so the label must hold text CDate accepts under the current
                            ' culture. Adding one DayOfYear rolls across month and year ends; for
                            ' example, the last day of a month becomes the first of the next.
                            Dim dt As Date = CDate(Me.lblOldSimeYmd_Limit.Text)
                            dt = DateAdd(DateInterval.DayOfYear, 1, dt)
                            ' Stored as an eight-digit yyyyMMdd string, then shown with slashes in
                            ' the second label.
                            g_Target.NextDay_Of_OldSimeYmd_Limit = Format(dt, "yyyyMMdd")
                            Me.lblNextDay_Of_OldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.NextDay_Of_OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        Else
                            MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' msg is reset so a later failure cannot show this text again; the
                            ' labels stay blank from the clearing above.
                            msg = ""
                        End If
                    End With
                Else

                    With g_TokskOld

                        ' Toksk also passes the old record's Chuket and Honket month-days; the
                        ' result goes through the same formatting and next-day steps as the Sihsk
                        ' branch.
                        If Calc_PreSimeYmd(Me.txtNewSimeYmd_1st.Text, g_Toksk.SIME_TYPE, .SimeYmdChkArgs.SIME_YMD(1), .SimeYmdChkArgs.SIME_YMD(2), .SimeYmdChkArgs.SIME_YMD(3), _
                                           .CHUKET_MD, .HONKET_MD, True, g_Target.OldSimeYmd_Limit, msg) = 0 Then

                            Me.lblOldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            Dim dt As Date = CDate(Me.lblOldSimeYmd_Limit.Text)
                            dt = DateAdd(DateInterval.DayOfYear, 1, dt)
                            g_Target.NextDay_Of_OldSimeYmd_Limit = Format(dt, "yyyyMMdd")
                            Me.lblNextDay_Of_OldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.NextDay_Of_OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        Else
                            MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            msg = ""
                        End If
                    End With
                End If
            End If

            ' Reset whether the calculation succeeded, failed or was skipped for an empty box, so
            ' an unchanged value is not recalculated on the next Validated.
            .txtNewSimeYmd_1st.Modified = False
        End With

    End Sub
    '-----------------------------------------------
    'F5キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF5Syori()

        ' SubChangeMode makes F5 usable only in detail-entry mode, so main processing runs only
        ' once a target has been chosen.
        Call SubMainProc()

    End Sub

    '-----------------------------------------------
    'F6キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF6Syori()

        ' Like F5, F6 is usable only in detail-entry mode.
        Call SubModeInit()

    End Sub

    '-----------------------------------------------
    'F7キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF7Syori()

    End Sub

    '-----------------------------------------------
    'F8キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub

    '-----------------------------------------------
    'F9キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF9Syori()

    End Sub

    '-----------------------------------------------
    'F10キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF10Syori()

    End Sub

    '-----------------------------------------------
    'F11キー押下時処理　オーバーライド
    '-----------------------------------------------
    Protected Overrides Sub SubF11Syori()

    End Sub

    '-----------------------------------------------
    '項目プロパティのセット
    '-----------------------------------------------
    Private Sub SetNrmCtlProperty()
        ' The target code box takes the shared master-code edit format and IME mode, and typed
        ' input is capped at 14 characters.
        With Me.txtTargetCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        With Me.txtNewSimeYmd_1st
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' The key group and the detail group are each passed separately as a one-element control
        ' array.
        Call InitChildCtrlAllowDrop(New Windows.Forms.Control() {Me.grpKey})
        Call InitChildCtrlAllowDrop(New Windows.Forms.Control() {Me.grpSyousai})

        Return

    End Sub

    '-----------------------------------------------
    'コンボボックスをセット
    '-----------------------------------------------
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        '戻り値  : 0:正常, -255:エラー

        SetStaticCombo = -255

        ' Returns -255 unless every combo is built, in which case it returns 0. On an exception,
        ' PO_ErrMsg gets the message plus the class and method name from the current stack frame,
        ' and the -255 set at the start is returned.
        Try
            PO_ErrMsg = ""

            ' Each AddList pairs two-digit display text with an integer value. Closing-day lists 2
            ' and 3 are built the same way, and their "00" entry at index 0 is the value
            ' txtKaisyuCd_KeyDown treats as no day chosen.
            With cboSimeYmd2_New
                .Items.Clear()

                ' The loop gives 00 through 27 (28 entries), and with the trailing 99 the list
                ' holds 29.
                For i As Integer = 0 To 27
                    .AddList(Format(i, "00"), i)
                Next
                .AddList("99", 99) 'nullかもしれない印
            End With

            With cboSimeYmd3_New
                .Items.Clear()
                For i As Integer = 0 To 27
                    .AddList(Format(i, "00"), i)
                Next
                .AddList("99", 99) 'nullかもしれない印
            End With

            ' The month combos begin with a blank entry valued 0, followed by 01 to 12, for 13
            ' entries. A blank Text here is what txtKaisyuCd_KeyDown reads as no month.
            With cboChuketMM_New
                .Items.Clear()
                .AddList("", 0)
                For i As Integer = 1 To 12
                    .AddList(Format(i, "00"), i)
                Next
            End With

            ' The Chuket and Honket day combos begin blank (0), then 01 to 27, then 99: 29
            ' entries.
            With cboChuketDD_New
                .Items.Clear()
                .AddList("", 0)
                For i As Integer = 1 To 27
                    .AddList(Format(i, "00"), i)
                Next
                .AddList("99", 99) 'nullかもしれない印
            End With

            With cboHonketMM_New
                .Items.Clear()
                .AddList("", 0)
                For i As Integer = 1 To 12
                    .AddList(Format(i, "00"), i)
                Next
            End With

            With cboHonketDD_New
                .Items.Clear()
                .AddList("", 0)
                For i As Integer = 1 To 27
                    .AddList(Format(i, "00"), i)
                Next
                .AddList("99", 99) 'nullかもしれない印

            End With

            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function itself, so the message names this class
            ' and SetStaticCombo.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try
    End Function

    '-----------------------------------------------
    '画面に対して初期のショートカットキーを付与する
    '-----------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so any exception path returns the error code; the result becomes 0 only
        ' after SetShortcuts completes.
        SetShortcutsAll = -255

        Dim lstIgnoreControlNames As New List(Of String)

        Try
            PO_ErrMsg = ""
            ' The ignore list stays empty, so no control on the form is excluded when shortcuts
            ' are assigned from GcShortcut1.
            lstIgnoreControlNames.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, lstIgnoreControlNames.ToArray, False)

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try

    End Function

    '-----------------------------------------------
    'フォームの表示を指定モードにする
    '-----------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' A message built below, whether for an unknown mode or from an exception, is shown once
        ' in the Finally block; Exit Sub inside Try still runs Finally.
        Dim msg As String = ""

        Try

            Dim pnl As Control
            Select Case PI_Mode
                ' InitErr hides and disables both groups and puts F5 to F11 out of use, leaving
                ' nothing on the form to operate.
                Case MyMode.InitErr

                    With Me.grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    With Me.grpSyousai
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' KeyInp shows the key group with its panel and the type radio panel enabled, and
                ' hides the detail group. F5 to F11 stay out of use until a target is chosen.
                Case MyMode.KeyInp

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    pnl = Me.pnlKey
                    Call SetChildCtrlEnabled(pnl, True)
                    Call ChangeEnabled_Panel(Me.pnlMstType, True)

                    With Me.grpSyousai
                        .Enabled = False
                        .Visible = False
                    End With

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' SyousaiInp keeps the key group visible but disables its panel and the type
                ' radios, so the chosen target cannot change while details are edited. F5 and F6
                ' become usable below.
                Case MyMode.SyousaiInp

                    With Me.grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    pnl = Me.pnlKey
                    Call SetChildCtrlEnabled(pnl, False)
                    Call ChangeEnabled_Panel(Me.pnlMstType, False)

                    With Me.grpSyousai
                        .Enabled = True
                        .Visible = True
                    End With
                    ' When the chosen record's SIME_TYPE is Syu, old-side rows 2 and 3 are hidden;
                    ' otherwise they are shown. Only old-side labels are toggled here; the
                    ' new-side row 2 and 3 controls keep their current visibility.
                    If (g_Target.MstType = MstType.Seqsk AndAlso g_Toksk.SIME_TYPE = FKDef.genmSimeType.Syu) OrElse _
                       (g_Target.MstType = MstType.Sihsk AndAlso g_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu) Then
                        lblSimeYmd2_Old_Title.Visible = False
                        lblSimeYmd2_Old.Visible = False
                        lblKaisyuCd2_Old.Visible = False
                        lblKaisyuNm2_Old.Visible = False
                        lblSimeYmd3_Old_Title.Visible = False
                        lblSimeYmd3_Old.Visible = False
                        lblKaisyuCd3_Old.Visible = False
                        lblKaisyuNm3_Old.Visible = False
                    Else
                        lblSimeYmd2_Old_Title.Visible = True
                        lblSimeYmd2_Old.Visible = True
                        lblKaisyuCd2_Old.Visible = True
                        lblKaisyuNm2_Old.Visible = True
                        lblSimeYmd3_Old_Title.Visible = True
                        lblSimeYmd3_Old.Visible = True
                        lblKaisyuCd3_Old.Visible = True
                        lblKaisyuNm3_Old.Visible = True
                    End If

                    ' For Sihsk, every Chuket, Honket and lblSeiqKakuteiYmd item is hidden on both
                    ' the old and new sides. For Seqsk they are all shown.
                    If g_Target.MstType = MstType.Sihsk Then
                        '支払先の場合
                        lblChuket_Old_Title.Visible = False
                        lblChuketMM_Old.Visible = False
                        lblChuket_Tuki_Old.Visible = False
                        lblChuketDD_Old.Visible = False
                        lblChuket_Hi_Old.Visible = False
                        lblChuketKaisyuCd_Old.Visible = False
                        lblChuketKaisyuNm_Old.Visible = False
                        lblHonket_Old_Title.Visible = False
                        lblHonketMM_Old.Visible = False
                        lblHonket_Tuki_Old.Visible = False
                        lblHonketDD_Old.Visible = False
                        lblHonket_Hi_Old.Visible = False
                        lblHonketKaisyuCd_Old.Visible = False
                        lblHonketKaisyuNm_Old.Visible = False
                        lblSeiqKakuteiYmd_Title.Visible = False
                        lblSeiqKakuteiYmd.Visible = False


                        lblChuket_New_Title.Visible = False
                        cboChuketMM_New.Visible = False
                        lblChuket_Tuki_New.Visible = False
                        cboChuketDD_New.Visible = False
                        lblChuket_Hi_New.Visible = False
                        txtChuketKaisyuCd_New.Visible = False
                        lblChuketKaisyuNm_New.Visible = False
                        lblHonket_New_Title.Visible = False
                        cboHonketMM_New.Visible = False
                        lblHonket_Tuki_New.Visible = False
                        cboHonketDD_New.Visible = False
                        lblHonket_Hi_New.Visible = False
                        txtHonketKaisyuCd_New.Visible = False
                        lblHonketKaisyuNm_New.Visible = False
                    Else
                        '請求先の場合
                        lblChuket_Old_Title.Visible = True
                        lblChuketMM_Old.Visible = True
                        lblChuket_Tuki_Old.Visible = True
                        lblChuketDD_Old.Visible = True
                        lblChuket_Hi_Old.Visible = True
                        lblChuketKaisyuCd_Old.Visible = True
                        lblChuketKaisyuNm_Old.Visible = True
                        lblHonket_Old_Title.Visible = True
                        lblHonketMM_Old.Visible = True
                        lblHonket_Tuki_Old.Visible = True
                        lblHonketDD_Old.Visible = True
                        lblHonket_Hi_Old.Visible = True
                        lblHonketKaisyuCd_Old.Visible = True
                        lblHonketKaisyuNm_Old.Visible = True
                        lblSeiqKakuteiYmd_Title.Visible = True
                        lblSeiqKakuteiYmd.Visible = True


                        lblChuket_New_Title.Visible = True
                        cboChuketMM_New.Visible = True
                        lblChuket_Tuki_New.Visible = True
                        cboChuketDD_New.Visible = True
                        lblChuket_Hi_New.Visible = True
                        txtChuketKaisyuCd_New.Visible = True
                        lblChuketKaisyuNm_New.Visible = True
                        lblHonket_New_Title.Visible = True
                        cboHonketMM_New.Visible = True
                        lblHonket_Tuki_New.Visible = True
                        cboHonketDD_New.Visible = True
                        lblHonket_Hi_New.Visible = True
                        txtHonketKaisyuCd_New.Visible = True
                        lblHonketKaisyuNm_New.Visible = True
                    End If

                    ' Only F5 and F6 become usable in detail mode; F7 to F11 stay out of use in
                    ' all three modes handled here, matching their empty overrides.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unrecognised mode changes no controls, but this message is still shown
                    ' from the Finally block.
                    msg = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' m_Mode is assigned after the Select for every value that reaches this line,
            ' including one handled by Case Else.
            m_Mode = PI_Mode

            Exit Sub

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' On an exception the assignment to m_Mode above is skipped, so m_Mode keeps its
            ' previous value.
            msg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
            Exit Sub

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
