' Shows help text for whichever header box, function-key button or grid cell has focus, and moves
' the voucher entry screen between its modes: starting a new voucher, choosing one to edit or
' delete, entering details for add or edit, copying a voucher into a new one, and opening one for
' edit straight from a list by its data number. Each Begin method resets the header controls and
' the shared structures m_Target, m_NskOld, m_NskNew and the warehouse records. It then runs a
' check or a numbering call and, for detail modes, loads m_NskNew through SetHd_FromStruct,
' SetMeisaiPropaties, SetSpdFromList and RefreshTotal before calling SubChangeMode. Failures are
' not rethrown; each step returns a code with a message, and the first nonzero code jumps to
' Finally. Finally re-enables the form, focuses the control the method picked (or the next control
' in a panel), and shows any collected message as a warning.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    ' -------------------------------------
    ' 説明欄に入力説明を表示する
    ' -------------------------------------
    ' 機能      :フォーカスを取得したコントロールごとに、説明欄に説明をセット
    '
    ' 返り値    :なし
    '
    ' 機能説明  :フォーカスを取得したコントロールごとに、説明欄に説明をセット
    ' -------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional PI_Col As Integer = -1)

        ' The label is cleared first, so any case that sets nothing leaves it blank rather than
        ' showing the previous control's text. That covers btnF11, grid field 6, and fields 11 and
        ' 12 when their setting is off.
        lblSetumei.Text = ""

        ' Matching is by control Name, so callers pass a Name string. Any name that is not one of
        ' these header boxes or buttons is treated as a grid cell and located by PI_Row and
        ' PI_Col, which default to -1 when omitted.
        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"

            Case cboSyoriKbn.Name
                lblSetumei.Text = "【処理区分】新規伝票登録時のみ必須項目です。伝票登録後の変更はできません"

            Case txtSyuSoukoCd.Name
                lblSetumei.Text = "【出庫倉庫】出庫処理/倉庫間移動時の出庫の倉庫を入力します。必須項目です。伝票登録後の変更はできません"

            Case txtNyuSoukoCd.Name
                lblSetumei.Text = "【入庫倉庫】入庫処理/倉庫間移動時の入庫の倉庫を入力します。必須項目です。伝票登録後の変更はできません"

            Case txtDenYmd.Name
                lblSetumei.Text = "【伝票日付】必須項目です"

            Case txtOutYmd.Name
                lblSetumei.Text = "【出庫日】必須項目です"

            Case txtInYmd.Name
                lblSetumei.Text = "【入庫日】必須項目です"

            Case txtIdoSoukoCd.Name
                lblSetumei.Text = "【移動中倉庫】倉庫間移動時の移動中の倉庫を入力します。出庫日と入庫日が異なる場合は必須項目です"

            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時はログオン担当者が初期設定されます。必須項目です"

            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"

            Case txtTekiNm1.Name
                lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます"

            Case txtTekiNm2.Name
                lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます"

            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            ' This case has no body, so focusing btnF11 shows an empty description.
            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                Dim iFldIdx As Integer
                ' GetSpdFldIdx turns the row and column into a field index through m_SpdInfo; the
                ' help texts below are chosen by that index, not by column position.
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, iFldIdx, 0)
                Select Case iFldIdx
                    Case 0 : lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case 1 : lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case 2 : lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります"
                    Case 3 : lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます"
                    Case 4 : lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】商品コード入力時にマスタの" & FK01.gstrKIKAKU_TITLE & "が自動設定されます"
                    Case 7 : lblSetumei.Text = "【LOTNo】ロット管理商品の場合に入力します。F4(space)=ﾛｯﾄ別在庫一覧、F3=ﾛｯﾄ別在庫一覧（在庫数量0以下の過去履歴用）"
                    Case 8 : lblSetumei.Text = "【LOT連番】LOTNo入力時に自動表示されます"
                    Case 9 : lblSetumei.Text = "【賞味期限】ロット管理商品の場合に賞味期限を入力します"
                    Case 10 : lblSetumei.Text = "【原単価区分】P=員数×単価、K=重量×単価、のいずれかを指定できます。この指定に応じて金額が自動計算されます"
                    ' Field indexes 11 and 12 only get help text when FK01.gunyUSE_IRISU_CASE
                    ' equals Ari; otherwise the label stays empty.
                    Case 11 : If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then lblSetumei.Text = "【入数】商品コード入力時にマスタの標準入数が自動設定されます"  '入数
                    Case 12 : If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then lblSetumei.Text = "【ケース数】商品コード入力時に1が自動設定されます"  'ケース数
                    Case 15 : lblSetumei.Text = "【重量】原単価区分＝K の場合、重量×単価で金額が計算されます"
                    Case 13 : lblSetumei.Text = "【重量単位】商品コード入力時にマスタの重量単位が自動表示されます"
                    Case 14 : lblSetumei.Text = "【数量】原単価区分＝P の場合、数量×単価で金額が計算されます"
                    Case 16 : lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"
                    Case 17 : lblSetumei.Text = "【単価】商品コード入力時に商品の原価計算法に応じて自動設定されます"
                    Case 18 : lblSetumei.Text = "【金額】自動的に計算されますので基本的には入力不要です"
                    Case 19 : lblSetumei.Text = "【備考１】この明細に関するコメント等を入力します"
                    Case 20 : lblSetumei.Text = "【備考２】この明細に関するコメント等を入力します"
                    Case 21 : lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    Case 5 : lblSetumei.Text = "【倉庫】在庫を増減する倉庫を指定します。F4、Space=倉庫参照"
                End Select
                ' After the switch, the texts for field 13 and field 15 are kept only when the
                ' Hyoji_JUR display setting in g_Settei is true; otherwise they are replaced with
                ' an empty string.
                If iFldIdx = 13 OrElse iFldIdx = 15 Then
                    lblSetumei.Text = If(g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_JUR), lblSetumei.Text, "")
                End If
        End Select
    End Sub

    ' -------------------------------------
    ' 同モードへ移る(帳票取消) <<新規登録用伝票№入力処理中に、入力中の番号をキャンセルした場合の処理>>
    ' -------------------------------------
    Private Sub BeginAddMode()

        ' PS_Control stays Nothing unless numbering succeeds, and that decides in Finally whether
        ' a specific control or the next control in pnlKey gets focus.
        Dim strErrMsg As String = ""
        Dim strDenNo As String = ""
        Dim PS_Control As Control = Nothing

        Try
            ' 採番マスタより、登録用伝票№を取得する
            If FK01.FK01_GetSaiban(False, "7", m_KjnDate.DefaultDenYmd, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                ' A nonzero result from FK01_GetSaiban skips every reset and the mode change.
                ' Finally still runs and shows whatever strErrMsg holds.
                Exit Try
            End If

            ' When the numbering method is Nyuryoku, the number box is left blank and focused so
            ' the number is typed by hand. Otherwise the fetched DEN_NO is shown and focus goes to
            ' the processing-type combo.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                strDenNo = ""
                PS_Control = Me.txtDenNo
            Else
                strDenNo = m_Saiban.DEN_NO
                PS_Control = Me.cboSyoriKbn
            End If


            ' Add modes hide combo items 0 and 5 and show item 3. BeginEditMode and
            ' BeginQuickEditMode make 0 and 5 visible again, so which items are offered depends on
            ' the Begin method that ran last.
            With Me.cboSyoriKbn
                .Items(0).Visible = False
                .Items(5).Visible = False

                .Items(3).Visible = True
            End With

            m_Target.Initialize()

            ' Modified is reset after each programmatic assignment, so the box reads as unedited
            ' after the reset.
            With Me.txtDenNo
                .Text = strDenNo
                .Modified = False
            End With

            ' m_nInitSyoriKbnIdx is stored by BeginAddDetailMode after it enters AddEntry, so a
            ' new add starts on the processing type that the previous added voucher used.
            Me.cboSyoriKbn.SelectedIndex = m_nInitSyoriKbnIdx

            '[UPD] 2016.02.22 出庫倉庫と入庫倉庫の表示/非表示を切り替え
            Call ChangeSoukoVisible(Me.cboSyoriKbn.SelectedItem.Tag)

            ' Both warehouse boxes, their backing structures and their name labels are cleared
            ' together, so no stale warehouse carries into the new voucher.
            With Me.txtNyuSoukoCd
                .Text = "" : .Modified = False
            End With
            m_NyuSouko.Initialize()
            Me.lblNyuSoukoRm.Text = ""
            With Me.txtSyuSoukoCd
                .Text = "" : .Modified = False
            End With
            m_SyuSouko.Initialize()
            Me.lblSyuSoukoRm.Text = ""

            ' 同モードへ移る
            SubChangeMode(MyMode.AddSelectWarehouse)

        Catch ex As Exception
            ' エラーメッセージ退避
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The inner Try swallows any Show or Focus failure, so the error message below is
            ' still shown.
            Try
                Call MyBase.Show()
                ' Focus goes to PS_Control only when it was set and is enabled; otherwise it moves
                ' to the next control inside pnlKey.
                If Not PS_Control Is Nothing AndAlso PS_Control.Enabled Then
                    PS_Control.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlKey, True, True, True)
                End If
                PS_Control = Nothing
            Catch ex As Exception

            End Try

            ' The message comes either from FK01_GetSaiban or from a caught exception; an empty
            ' string means success and nothing is shown.
            If strErrMsg <> "" Then
                ' エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ' -------------------------------------
    ' 同モードへ移る(帳票取消)
    ' -------------------------------------
    Private Sub BeginEditMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""
        Dim PS_Control As Control = Nothing

        Try

            ' When the screen is already in edit or delete voucher selection, the header is left
            ' as it is, so switching between those two keeps what was typed. From any other mode,
            ' everything is reset.
            If m_Mode <> MyMode.EditSelectVoucher AndAlso m_Mode <> MyMode.DeleteSelectVoucher Then
                With Me.cboSyoriKbn
                    .Items(0).Visible = True
                    .Items(5).Visible = True

                    .Items(3).Visible = True
                End With

                m_Target.Initialize()

                With Me.txtDenNo
                    .Text = "" : .Modified = False
                End With
                ' Index 0 is selectable here because item 0 was just made visible. Unlike
                ' BeginAddMode, this path does not call ChangeSoukoVisible.
                Me.cboSyoriKbn.SelectedIndex = 0
                With Me.txtNyuSoukoCd
                    .Text = "" : .Modified = False
                End With
                m_NyuSouko.Initialize()
                Me.lblNyuSoukoRm.Text = ""
                With Me.txtSyuSoukoCd
                    .Text = "" : .Modified = False
                End With
                m_SyuSouko.Initialize()
                Me.lblSyuSoukoRm.Text = ""

            End If

            ' Focus always targets the voucher number box, since selecting an existing voucher
            ' starts from its number.
            PS_Control = Me.txtDenNo

            ' 同モードへ移る
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' エラーメッセージ退避
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try
                Call MyBase.Show()
                If Not PS_Control Is Nothing AndAlso PS_Control.Enabled Then
                    PS_Control.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.pnlKey, True, True, True)
                End If
                PS_Control = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                ' エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ' -------------------------------------
    ' 同モードへ移る() <<登録用の伝票№を確定させた場合の処理>>
    ' -------------------------------------
    Private Sub BeginAddDetailMode()

        Dim strErrMsg As String = ""
        Dim PS_Control As Control = Nothing
        Dim iRet As Integer

        Try
            ' The form is disabled while header and grid are rebuilt and re-enabled in Finally
            ' whatever happens. Enabling comes before focusing because a control on a disabled
            ' form cannot take focus.
            Me.Enabled = False

            ' Per-entry variables are cleared before m_NskOld is initialized and the add checks
            ' run.
            Call HensuuClear_On_DataInput()

            '----------------------
            ' 以下は、明細画面が空の初期値で開かれた場合
            '----------------------

            ' 変更退避域をクリア
            m_NskOld.Initialize()

            ' エラーチェック
            iRet = ErrCheck_Add_1(PS_Control, strErrMsg)
            ' PS_Control goes to ErrCheck_Add_1; any control that ErrCheck_Add_1 leaves in
            ' PS_Control is what Finally focuses, and any message it returns is shown there.
            If iRet <> 0 Then Exit Try

            ' 新しい内容
            With m_NskNew
                ' New vouchers get the default voucher date for all three dates, so voucher,
                ' outgoing and incoming dates start equal. The person in charge starts as
                ' FK01.gstrInpMan.
                .DEN_YMD = m_KjnDate.DefaultDenYmd
                .TAN_CD = FK01.gstrInpMan
                .OUT_YMD = .DEN_YMD
                .IN_YMD = .DEN_YMD

                ' Warehouse lookup with an empty code: a negative result aborts, zero copies the
                ' found warehouse into the moving-warehouse fields, and a positive result leaves
                ' those fields as they were.
                iRet = FK02.FK02_Search_Souko("", False, FK02.FK02Siyokbn.SiyoOn, "", 3)
                If iRet < 0 Then Exit Try
                If iRet = 0 Then
                    .IDOSOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD
                    .IDOSOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM
                End If
            End With
            ' The header is written to the screen only after m_NskNew is fully defaulted, because
            ' SetHd_FromStruct reads every field from it.
            iRet = SetHd_FromStruct(m_NskNew, strErrMsg)
            If iRet <> 0 Then Exit Try

            iRet = SetMeisaiPropaties(strErrMsg)
            If iRet <> 0 Then Exit Try

            ' Grid rows come from m_NskNew.Bd after SetMeisaiPropaties has set the grid's field
            ' properties, and totals are refreshed only once both succeed.
            iRet = SetSpdFromList(m_NskNew.Bd, strErrMsg)
            If iRet <> 0 Then Exit Try

            ' 合計金額項目を更新
            Call RefreshTotal(-1)

            ' 同モードへ移る
            SubChangeMode(MyMode.AddEntry)
            ' Saved after the mode change so the next BeginAddMode starts on this processing type.
            Me.m_nInitSyoriKbnIdx = Me.cboSyoriKbn.SelectedIndex



        Catch ex As Exception
            ' エラーメッセージ退避
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Unlike BeginAddMode and BeginQuickEditMode, this Finally does not call MyBase.Show.
            ' Focus falls back to HeaderPanel rather than pnlKey.
            Me.Enabled = True
            Try
                If Not PS_Control Is Nothing AndAlso PS_Control.Enabled Then
                    PS_Control.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If
                PS_Control = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                ' エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ' -------------------------------------
    ' 同モードへ移る()
    ' -------------------------------------
    Private Sub BeginEditDetailMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""
        Dim PS_Control As Control = Nothing
        Dim iRet As Integer

        Try

            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            '----------------------
            ' 以下は、明細画面が空でない場合
            '----------------------
            m_NskOld.Initialize()

            ' And binds tighter than Or, so this reads (EditEntry without edit right) Or
            ' DeleteEntry; in both cases editing values and adding, deleting and moving rows are
            ' all turned off.
            If PI_Mode = MyMode.EditEntry And (Not m_Kengen.Edit) Or PI_Mode = MyMode.DeleteEntry Then
                ' ページに対する操作権限の設定
                m_GamenKyoka.EditValue = False
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            ' The False argument differs from BeginQuickEditMode, which passes True to the same
            ' check.
            iRet = ErrCheck_Edit_1(PS_Control, strErrMsg, False)
            If iRet <> 0 Then Exit Try

            ' With edit right and processing type index 5, only row adding and moving are blocked;
            ' value editing and row deletion keep their earlier settings. SetHd_FromStruct also
            ' makes the dates read-only for this index.
            If PI_Mode = MyMode.EditEntry And m_Kengen.Edit And Me.cboSyoriKbn.SelectedIndex = 5 Then
                m_GamenKyoka.RowAdd = False  '行追加不可
                m_GamenKyoka.RowMov = False  '[行移動]不可
            End If

            '----------------------
            ' 以上は、明細画面が空でない場合
            '----------------------

            iRet = SetHd_FromStruct(m_NskNew, strErrMsg)
            ' The remaining load steps match BeginAddDetailMode, but the header is shown from what
            ' the edit check left in m_NskNew instead of defaults.
            If iRet <> 0 Then Exit Try


            iRet = SetMeisaiPropaties(strErrMsg)
            If iRet <> 0 Then Exit Try

            iRet = SetSpdFromList(m_NskNew.Bd, strErrMsg)
            If iRet <> 0 Then Exit Try

            ' 合計金額項目を更新
            Call RefreshTotal(-1)

            ' 同モードへ移る
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' エラーメッセージ退避
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Me.Enabled = True
            Try
                If Not PS_Control Is Nothing AndAlso PS_Control.Enabled Then
                    PS_Control.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If
                PS_Control = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                ' エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ' -------------------------------------
    ' 同モードへ移る( 帳票複写 )
    ' -------------------------------------
    Private Sub BeginCopyAddMode()

        Dim strErrMsg As String = ""
        Dim PS_Control As Control = Nothing
        Dim strDenNo As String = ""

        Try

            ' PS_Control is never assigned in this method, so focus always goes to the next
            ' control in HeaderPanel.
            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            ' 採番マスタより、登録用伝票№を取得する
            If FK01.FK01_GetSaiban(False, "7", m_KjnDate.DefaultDenYmd, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                ' Same numbering call as BeginAddMode; on failure nothing is copied.
                Exit Try
            End If

            ' The number is shown only when it is not entered by hand; with Nyuryoku the box stays
            ' blank.
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then strDenNo = m_Saiban.DEN_NO

            With Me.txtDenNo
                .Text = strDenNo
                .Modified = False
            End With

            With Me.cboSyoriKbn
                .Items(0).Visible = False
                .Items(5).Visible = False

                .Items(3).Visible = True
            End With

            ' 同モードへ移る
            SubChangeMode(MyMode.AddSelectWarehouse)

            '***************************************************************************************
            ' ここまでは、採番を行うという点で、登録時の１回目の処理と同じ内容。
            ' ただし、処理が終了した時点で、通常の登録時２回目の内容とは
            ' 状態が異なる。（ヘッダの内容は、複写元の内容のままである、等）

            '複写元の値を複写先にコピー
            m_NskNew = m_NskOld.Clone
            ' m_NskOld must still hold the source voucher here. It is cloned before being cleared,
            ' otherwise the copy would be empty.
            m_NskOld.Initialize()

            '複写元のデータナンバー・TRK_YMDなどを引きずってしまうため、初期化
            With m_NskNew
                ' Identity, approval, check and audit fields are reset so the copy does not carry
                ' the source's data number, voucher number or dates. CNTER is set to -1.
                .DATA_NO = 0
                .DEN_NO = 0
                .SYOUNIN = 0     ' 承認関連
                .CHECK_FL = 0
                .DENH_FL = 0
                .TRK_YMD = ""
                .MNT_YMD = ""
                .CHG_YMD = ""
                .INPMAN = ""
                .CNTER = -1
            End With
            ' m_Target is also pointed at no existing record, matching the zeroed DATA_NO in
            ' m_NskNew.
            m_Target.DATA_NO = 0

            ' Base dates are reset from the copied voucher, outgoing and incoming dates.
            ResetKjnDate(m_NskNew.DEN_YMD, m_NskNew.OUT_YMD, m_NskNew.IN_YMD, False)

            ' Detail rows are adjusted for the copy before the grid is filled; a nonzero result
            ' aborts.
            If ClearBdList_ForCopyAdd(strErrMsg) <> 0 Then Exit Try

            '  複写元 → 複写先 に画面へセット
            With m_NskNew
                ' ヘッダ画面の各項目
                Dim iRet As Integer
                iRet = SetHd_FromStruct(m_NskNew, strErrMsg)
                If iRet <> 0 Then Exit Try
                ' 明細フィールド単位部分
                iRet = SetMeisaiPropaties(strErrMsg)
                If iRet <> 0 Then Exit Try
                ' SPREAD内容
                iRet = SetSpdFromList(m_NskNew.Bd, strErrMsg)
                If iRet <> 0 Then Exit Try
                ' 合計金額項目を更新
                Call RefreshTotal(-1)
            End With

            ' 同モードへ移る
            SubChangeMode(MyMode.AddEntry)

        Catch ex As Exception
            ' エラーメッセージ退避
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Controls are re-enabled before focus moves into HeaderPanel.
            Me.Enabled = True
            Try
                If Not PS_Control Is Nothing AndAlso PS_Control.Enabled Then
                    PS_Control.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If
                PS_Control = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                ' エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ' -------------------------------------
    ' 同モードへ移る(一覧画面で修正モード時、修正/削除が選択された状態で直接呼ばれる場合)
    ' -------------------------------------
    Private Sub BeginQuickEditMode(ByVal PI_DataNo As Integer)

        Dim strErrMsg As String = ""
        Dim PS_Control As Control = Nothing
        Dim iRet As Integer

        Try

            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            '--------------------
            ' 以下は、明細画面が空でない場合
            '--------------------

            m_NskOld.Initialize()

            ' Edit-path visibility: items 0, 3 and 5 are all offered.
            With Me.cboSyoriKbn
                .Items(0).Visible = True
                .Items(5).Visible = True

                .Items(3).Visible = True
            End With

            ' 同モードへ移行
            SubChangeMode(MyMode.EditSelectVoucher)

            ' The list's data number goes into m_Target after the switch to EditSelectVoucher and
            ' before ErrCheck_Edit_1 runs.
            m_Target.DATA_NO = PI_DataNo

            ' There is no delete case here, because this path always ends in EditEntry; only a
            ' missing edit right turns the grid rights off.
            If Not m_Kengen.Edit Then
                ' ページに対する操作権限の設定
                m_GamenKyoka.EditValue = False
                m_GamenKyoka.RowAdd = False
                m_GamenKyoka.RowDel = False
                m_GamenKyoka.RowMov = False
            End If

            iRet = ErrCheck_Edit_1(PS_Control, strErrMsg, True)
            If iRet <> 0 Then Exit Try

            ' Same rule as BeginEditDetailMode: processing type index 5 with edit right blocks row
            ' adding and moving.
            If m_Kengen.Edit And Me.cboSyoriKbn.SelectedIndex = 5 Then
                m_GamenKyoka.RowAdd = False  '行追加不可
                m_GamenKyoka.RowMov = False  '[行移動]不可
            End If

            '--------------------
            ' 以上は、明細画面が空でない場合
            '--------------------

            iRet = SetHd_FromStruct(m_NskNew, strErrMsg)
            If iRet <> 0 Then Exit Try

            iRet = SetMeisaiPropaties(strErrMsg)
            If iRet <> 0 Then Exit Try

            iRet = SetSpdFromList(m_NskNew.Bd, strErrMsg)
            If iRet <> 0 Then Exit Try

            ' 合計金額項目を更新
            Call RefreshTotal(-1)

            ' 同モードへ移る
            SubChangeMode(MyMode.EditEntry)

        Catch ex As Exception
            ' エラーメッセージ退避
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The form is enabled and shown before focusing, since it may be opened straight from
            ' the list.
            Me.Enabled = True
            Call MyBase.Show()
            Try
                If Not PS_Control Is Nothing AndAlso PS_Control.Enabled Then
                    PS_Control.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If
                PS_Control = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                ' エラーメッセージ表示
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ' -------------------------------------
    ' ヘッダ情報を画面にセット()
    ' -------------------------------------
    Private Function SetHd_FromStruct(ByRef PI_HdNew As StockMovementSlips.MovementHeader, ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255, so any early exit (a failed person-in-charge lookup or an exception)
        ' returns that; only a full pass returns 0.
        SetHd_FromStruct = -255

        Try
            ' Clearing the message up front means a failed lookup returns -255 with an empty
            ' message, and callers then abort without showing anything.
            PO_ErrMsg = ""

            '伝票日付
            With txtDenYmd
                .Text = PI_HdNew.DEN_YMD
                .Modified = False
            End With

            With txtOutYmd
                .Text = PI_HdNew.OUT_YMD
                .Modified = False
            End With

            With txtInYmd
                .Text = PI_HdNew.IN_YMD
                .Modified = False
            End With

            ' Processing type index 5 locks all three date boxes; any other index unlocks them.
            ' The combo must therefore be set before this is called.
            If Me.cboSyoriKbn.SelectedIndex = 5 Then
                txtDenYmd.ReadOnly = True
                txtOutYmd.ReadOnly = True
                txtInYmd.ReadOnly = True
            Else
                txtDenYmd.ReadOnly = False
                txtOutYmd.ReadOnly = False
                txtInYmd.ReadOnly = False
            End If

            '移動中倉庫
            With txtIdoSoukoCd
                ' The moving-warehouse name is taken from the structure, not looked up again.
                .Text = PI_HdNew.IDOSOUKO_CD : .Modified = False
            End With
            lblIdoSoukoRm.Text = PI_HdNew.IDOSOUKO_RM

            '担当者CD
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then Exit Function
            ' Reached only when FK02_Search_Tanto returned zero or more. The name label, business
            ' name and m_PreVal.JigyouCd then come from the found record, not from PI_HdNew.
            m_Tanto = FK02.gusrFK02_Tanto
            With Me.txtTanCd
                .Text = m_Tanto.TAN_CD.Trim : .Modified = False
            End With
            Me.lblTanRm.Text = m_Tanto.TAN_RM.Trim
            Me.BusinessNameLabel.Text = m_Tanto.JIGYOU_RM
            m_PreVal.JigyouCd = m_Tanto.JIGYOU_CD

            ' 摘要
            With Me.txtTekiCd
                ' Summary text boxes are filled from the structure as stored, even when a summary
                ' code is present, so they are not re-read from the master.
                .Text = PI_HdNew.TEKI_CD
                .Modified = False
            End With
            Me.txtTekiNm1.Text = PI_HdNew.TEKI_NM1
            Me.txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            Return 0
        Catch ex As Exception
            ' The exception text plus type and method name go back through PO_ErrMsg, and the
            ' function keeps returning -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

End Class
