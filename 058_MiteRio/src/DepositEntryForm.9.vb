' Prepares the deposit entry screen for each input mode: copy-add, edit or delete of an existing
' slip, simultaneous offset, and abandoning input part-way. Every mode method first disables the
' form, resets the screen and working structures through HensuuClear_On_DataInput, loads or
' derives the slip header into m_NykNew, and sets the m_GamenKyoka permissions. It then shows the
' data through SetHd_FromStruct, SetDenkuCboLst_and_InitDenkuIdx (in the edit and offset modes),
' SetSpdFromList and SetFooterPropaties, in that order. Each step returns 0 on success and puts
' text in a ByRef message string otherwise. The callers stop at the first non-zero result and, in
' their Finally blocks, re-enable the form, set focus and show any collected message.
Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '-----------------------------------------------------------------------------

#Region "入力モード関連"

    'INSERT START 2014/04/03
    'INSERT END 2014/04/03

    'INSERT START 2015/10/19
    'INSERT END 2015/10/19

#End Region 'END　入力モード関連

    Private Sub SubModeCopyAdd_2()

        '-----------------------------------------------------------------------------
        '
        '-----------------------------------------------------------------------------
        'ARGUMENT  :
        'RETURN    :なし
        '機能      :
        '備考      :
        '-----------------------------------------------------------------------------

        Dim iRtn As Integer 'リターン値
        ' Collects the text of whichever step failed; the Finally block shows it only when
        ' non-empty, so a step that fails without setting it produces only the generic "cannot
        ' continue" box.
        Dim sErrMsg As String = ""

        ' Nothing in this method assigns a control here, so the Finally block falls through to
        ' moving focus within HeaderPanel.
        Dim FocusCtrl As Control = Nothing

        ' Stays empty unless the numbering method reports an automatically assigned slip number,
        ' so the slip number box starts blank when the number is typed by hand.
        Dim NewDennNoStr As String = ""
        ' Set True only after AddMulti is reached; every early Exit Sub or exception leaves it
        ' False, which makes the Finally block switch to InitErr and show the restart message.
        Dim bEndNormally As Boolean = False


        ' HensuuClear_On_DataInput resets m_NykNew, m_GamenKyoka and g_UriDenSelect, so it must
        ' run before any of them are filled below.
        Try
            '-----------------------------------------------------------------------
            '　コントロール初期値設定
            '-----------------------------------------------------------------------
            Me.Enabled = False

            '-----------------------------------------------------------------------
            '　HD項目クリア
            '-----------------------------------------------------------------------
            HensuuClear_On_DataInput()

            '-----------------------------------------------------------------------
            '　新伝票番号を取得する場合に備え
            '　採番マスタの最終更新を読み込んでおく
            '-----------------------------------------------------------------------
            iRtn = FK01.FK01_GetSaiban(False, "6", m_NykOld.DEN_YMD, _
                                       m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, _
                                       sErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' The numbering master is read with the old slip's date; a failure stops the copy
            ' before any screen state is built.
            If iRtn <> 0 Then
                ' Exit Sub inside Try still runs Finally, so this path ends in InitErr mode with
                ' the restart message.
                Exit Sub
            End If


            ' Only when SAIBANHOU is not Nyuryoku does the DEN_NO just read become the proposed
            ' slip number shown in txtDenNo.
            If Me.m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                NewDennNoStr = CType(Me.m_Saiban.DEN_NO, String)
            End If

            '-----------------------------------------------------------------------
            '　得意先関連
            '-----------------------------------------------------------------------
            With g_CopySetting

                '伝票番号
                Me.txtDenNo.Text = NewDennNoStr
                ' Clearing Modified right after setting Text keeps programmatic values from being
                ' treated as user edits.
                Me.txtDenNo.Modified = False

                '得意先コード
                Me.txtTokskCd.Text = .New_TOKSK_CD.Trim
                Me.txtTokskCd.Modified = False

                ' The two name parts are trimmed and joined by one space, e.g. "ABC" and "Trading
                ' " give "ABC Trading".
                Me.lblTokskNm.Text = .New_TOKSK_NM1.Trim + " " + .New_TOKSK_NM2.Trim

                ' Loads the target customer record, including any whose use flag is off, into
                ' m_Toksk, which lines below read for CNTER and TUKA_CD.
                iRtn = GetTokskStruct(g_CopySetting.New_TOKSK_CD, MstDef.defFindSiyoKbn.All)
                If iRtn <> 0 Then

                    ' Only return value 15 gets a specific explanation; any other non-zero result
                    ' exits with whatever sErrMsg already holds.
                    If iRtn = 15 Then
                        sErrMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" + vbCrLf + _
                                  "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Sub
                End If

            End With

            '-----------------------------------------------------------------------
            '　RowAdd_Headerモードへ移行
            '-----------------------------------------------------------------------
            SubChangeMode(MyMode.AddSingle)

            '-----------------------------------------------------------------------
            'TRY「各種構造体クリア・取得」
            '-----------------------------------------------------------------------

            m_NykNew = Me.m_NykOld.Clone
            ' m_NykOld was cloned into m_NykNew on the line above, so initializing it now leaves
            ' the copy intact; reversing the two would clone an empty record.
            With Me.m_NykOld
                .Initialize()
            End With

            ' Identity, numbering, flag and audit fields are reset so the copied content is saved
            ' as a new slip rather than as an update of the source.
            With Me.m_NykNew
                .DATA_NO = 0
                .DEN_NO = 0
                .FURI_OYA_DATA_NO = 0
                .CHECK_FL = 0
                .DENH_FL = 0
                .TENSO_FL = FKDef.genmTensoFl.Mi
                .SEIQ_FL = FKDef.genmSeiqFl.Mi
                .TRK_YMD = ""
                .MNT_YMD = ""
                .CHG_YMD = ""
                .INPMAN = ""

                ' CNTER is set to -1 for the new record, while CNTER_Tok takes the counter of the
                ' customer record just loaded by GetTokskStruct.
                .CNTER = -1

                .CNTER_Tok = Me.m_Toksk.CNTER

            End With

            ' DATA_NO 0 marks the target as not yet stored; NYUDEN_SYU_FL is carried over from the
            ' copy because the MaeFuri check and the slip-type logic read it from m_Target.
            With Me.m_Target
                .DATA_NO = 0
                .NYUDEN_SYU_FL = Me.m_NykNew.NYUDEN_SYU_FL

            End With

            '-----------------------------------------------------------------------
            '　構造体変数初期化
            '-----------------------------------------------------------------------
            '
            With g_UriDenSelect
                ' The sales-slip selection is reseeded for the target customer and its currency,
                ' with no selected slips and zero totals, so SetHd_FromStruct shows zero sales
                ' totals.
                .Seqsk = m_Toksk
                .TUKA_CD = m_Toksk.TUKA_CD

                .SelLst.Clear()
                .UriGokei_Yen = 0
                .UriGokei_Gaika = 0
            End With

            '-----------------------------------------------------------------------
            '　CopyAddモードの主な処理を予め行っておく
            '-----------------------------------------------------------------------

            '異なる得意先でのNewCopy時はHD情報を再構成
            If CType(MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim, String) <> _
                CType(MDL_Main.g_CopySetting.New_TOKSK_CD.Trim, String) Then

                ' Runs only when the trimmed customer codes differ; e.g. old "A001 " and new
                ' "A001" count as the same customer and keep the header as copied.
                iRtn = ReplaceHdFields_ForTokskChanging(sErrMsg)
                If iRtn <> 0 Then
                    Exit Sub
                End If

            End If

            '明細行（BD）引継ぎ
            iRtn = ClearMeiSeqInBdList_ForCopyAdd(CType(MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim, String) <> CType(MDL_Main.g_CopySetting.New_TOKSK_CD.Trim, String), sErrMsg)
            ' The same old/new comparison is passed as a Boolean so the detail-row handling knows
            ' whether the copy crosses customers.
            If iRtn <> 0 Then
                Exit Sub
            End If

            '前受金伝票ではテーブル「NYKT01_DTL」に伝票明細情報が登録されないため「行追加」を不能にする
            If Me.m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                ' These restrictions are applied after HensuuClear_On_DataInput has reset
                ' m_GamenKyoka; setting them before that reset would lose them.
                With m_GamenKyoka
                    .RowAdd = False '行追加の許可
                    .RowDel = False '行削除の許可
                    .RowMov = False '移動の許可
                End With

            End If

            '-----------------------------------------------------------------------
            '　データ表示
            '-----------------------------------------------------------------------

            'HD
            '

            iRtn = Me.SetHd_FromStruct(Me.m_NykNew, sErrMsg)
            ' Header first, then the detail spread, then footer and totals; each step's failure
            ' stops the sequence and leaves later parts undisplayed.
            If iRtn <> 0 Then
                Exit Sub
            End If

            'BD
            '

            iRtn = Me.SetSpdFromList(Me.m_NykNew.Details, sErrMsg, False)
            ' Passing False here matches the edit path; only the simultaneous offset mode passes
            ' True.
            If iRtn <> 0 Then
                Exit Sub
            End If

            '-----------------------------------------------------------------------
            '　フッタプロパティ設定
            '-----------------------------------------------------------------------
            '

            iRtn = Me.SetFooterPropaties(sErrMsg)
            ' RefreshTotal(-1) after this recalculates the summary text items from the rows just
            ' placed in the spread.
            If iRtn <> 0 Then
                Exit Sub
            End If

            '-----------------------------------------------------------------------
            '　テキスト集計項目の再計算
            '-----------------------------------------------------------------------
            '
            Me.RefreshTotal(-1)

            '-----------------------------------------------------------------------
            '　CopyAddモード：Addモード後処理
            '-----------------------------------------------------------------------
            '
            SubChangeMode(MyMode.AddMulti)

            ' コピー新規モードを別得意先への複写の時にのみセット
            '（得意先をまたいだ複写の場合のみ）
            If CType(MDL_Main.g_CopySetting.Old_TOKSK_CD.Trim, String) <> _
                CType(MDL_Main.g_CopySetting.New_TOKSK_CD.Trim, String) Then
                ' HensuuClear_On_DataInput has already reset this flag to False, so a copy within
                ' the same customer leaves it False.
                m_bCopyAddExMode = True
            End If

            ' Reached only after the final switch to AddMulti; an exception after this line still
            ' leaves it True.
            bEndNormally = True

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' this class and method after the exception text.
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                  st.GetFrame(0).GetMethod.Name
        Finally
            ' The form is re-enabled on every path, including failure, since it was disabled at
            ' the start of the Try.
            Me.Enabled = True

            ' Failure moves the screen to InitErr before focus is set, so focus selection happens
            ' on the error-mode screen.
            If bEndNormally = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            ' Focus errors are swallowed so the message boxes below are still shown.
            Try
                If FocusCtrl IsNot Nothing AndAlso _
                    FocusCtrl.Enabled = True Then
                    FocusCtrl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If

                FocusCtrl = Nothing

            Catch ex As Exception

            End Try

            ' Both boxes can appear in one failure: first the specific error text, then the
            ' instruction to close and reopen the screen.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Shown on every failure, even when sErrMsg is empty.
            If bEndNormally = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" + vbCrLf + _
                                  "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 入金行修正・削除モード（共通）第２段階
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubModeQuickEdit_2( _
                    ByVal PI_DataNo As Integer, _
                    ByVal PI_Mode As MyMode _
                    )

        '-----------------------------------------------------------------------------
        '
        '-----------------------------------------------------------------------------
        'ARGUMENT  :
        '   引数    , I/O ,型                   , 内容
        '   PI_DataNo,  I  ,Integer
        '     PI_Mode,  I  ,MyMode
        'RETURN    :なし
        '機能      :
        '備考      :
        '-----------------------------------------------------------------------------

        'Workarea
        Dim sErrMsg As String = ""
        ' Only ErrCheck_Edit_1 can set this; when it stays Nothing or its control is disabled,
        ' focus moves within HeaderPanel instead.
        Dim FocusCtrl As Control = Nothing


        ' Unlike the copy-add and offset modes there is no success flag here, so a failed step
        ' leaves the screen in EditSingle or DeleteSingle rather than InitErr.
        Try
            '-----------------------------------------------------------------------
            '　コントロール初期値設定
            '-----------------------------------------------------------------------
            Me.Enabled = False

            '-----------------------------------------------------------------------
            '　HD項目クリア
            '-----------------------------------------------------------------------
            HensuuClear_On_DataInput()

            '-----------------------------------------------------------------------
            '　フォームを表示する前に
            '　各種構造体と変数の初期化処理
            '-----------------------------------------------------------------------

            Me.m_NykOld.Initialize()

            ' Any mode other than EditMulti is handled as delete, both for this single-entry mode
            ' and for the permissions below.
            If PI_Mode = MyMode.EditMulti Then
                SubChangeMode(MyMode.EditSingle)
            Else
                SubChangeMode(MyMode.DeleteSingle)
            End If

            ' m_Target.DATA_NO tells ErrCheck_Edit_1 which stored slip to read.
            Me.m_Target.DATA_NO = PI_DataNo

            ' Edit without edit rights turns the screen into a read-only view with DB update off;
            ' delete always locks values and row operations, and DbKousin follows the delete
            ' right.
            Select Case PI_Mode
                Case MyMode.EditMulti
                    If Me.m_Kengen.Edit = False Then
                        With Me.m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                    End If
                Case Else
                    With Me.m_GamenKyoka
                        .EditValue = False
                        .RowAdd = False
                        .RowDel = False
                        .RowMov = False
                        .DbKousin = Me.m_Kengen.Delete
                    End With
            End Select

            '-----------------------------------------------------------------------
            '　ヘッダを読み込み、変数等読込み（構造体へのセットを含む）
            '-----------------------------------------------------------------------
            If ErrCheck_Edit_1(FocusCtrl, sErrMsg, True) <> 0 Then
                ' ErrCheck_Edit_1 reads the stored header into the structures, including
                ' m_Target.NYUDEN_SYU_FL, so the MaeFuri check and the slip-type list below depend
                ' on running after it.
                Exit Sub
            End If

            '前受金伝票ではテーブル「NYKT01_DTL」に伝票明細情報が登録されないため「行追加」を不能にする
            If Me.m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                ' Applied after the rights-based settings, so it can only remove row permissions
                ' and never grants them back.
                With m_GamenKyoka
                    .RowAdd = False '行追加の許可
                    .RowDel = False '行削除の許可
                    .RowMov = False '移動の許可
                End With
            End If

            ' SetDenkuCboLst_and_InitDenkuIdx follows the header display and chooses its code list
            ' from m_Target.NYUDEN_SYU_FL.
            With Me.m_NykNew

                '-----------------------------------------------------------------------
                '　テキスト項目表示
                '-----------------------------------------------------------------------
                If SetHd_FromStruct(Me.m_NykNew, sErrMsg) <> 0 Then
                    ' Each display step below runs only if the previous one returned 0.
                    Exit Sub
                End If

                ' Fails if the slip type master lacks the type group's initial code, stopping the
                ' edit with that message.
                If SetDenkuCboLst_and_InitDenkuIdx(sErrMsg) <> 0 Then
                    Exit Sub
                End If

                '-----------------------------------------------------------------------
                '　スプレッド追加データ表示
                '-----------------------------------------------------------------------
                If Me.SetSpdFromList(.Details, sErrMsg, False) <> 0 Then
                    Exit Sub
                End If

                '-----------------------------------------------------------------------
                '　フッタプロパティ設定
                '-----------------------------------------------------------------------
                If Me.SetFooterPropaties(sErrMsg) <> 0 Then
                    Exit Sub
                End If

                '-----------------------------------------------------------------------
                '　テキスト集計項目の再計算
                '-----------------------------------------------------------------------
                Me.RefreshTotal(-1)

            End With

            ' Reaching PI_Mode (EditMulti or the delete mode passed in) is the only sign of
            ' success; early exits stay in the single-entry mode set above.
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            ' Frame 0 of a StackTrace created in the Catch is this method, so its class and name
            ' follow the exception text.
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally

            ' The form is re-enabled and shown whether or not the load succeeded.
            Me.Enabled = True

            ' Shown before focusing because Focus has no effect on a hidden form.
            Me.Show()

            ' Focus errors are ignored so the error message below still appears.
            Try
                If FocusCtrl IsNot Nothing AndAlso _
                    FocusCtrl.Enabled = True Then
                    FocusCtrl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If

                FocusCtrl = Nothing

            Catch ex As Exception

            End Try

            ' Only the specific error text is shown; there is no separate restart message in this
            ' mode.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 同時相殺モード
    ''' </summary>
    ''' <remarks>
    ''' ・対象データに関連付けられる前受金伝票の情報を取得して
    '''   BD表示を行う
    ''' </remarks>
    Private Sub SubModeDoujiSousai( _
                                      ByVal PI_ShaDataNo As Integer, _
                                      ByVal PI_TokskCd As String _
                                    )

        '-----------------------------------------------------------------------------
        'ARGUMENT  :
        'RETURN    :なし
        '-----------------------------------------------------------------------------

        'RET
        Dim iRtn As Integer 'リターン値

        'Workarea
        Dim sErrMsg As String = ""
        ' Receives the closing date computed by FK01_CalcSimeYmd, which is then stored as
        ' SIME_YMD.
        Dim sMsg As String = ""
        ' Prefix of every failure message, followed by the customer code in parentheses.
        Const CPMSG01 As String = "支払同時入金相殺入力を開始できませんでした。" + vbCrLf
        ' Becomes True only after DoujiSousai mode is reached; anything else takes the failure
        ' branch in Finally.
        Dim bEndNormally As Boolean = False
        ' Controls only the added guidance text; the failure box itself is shown regardless.
        Dim bShowMessagebox As Boolean = True

        ' Row add, delete and move are turned off for this mode before the slip is checked, after
        ' HensuuClear_On_DataInput has reset permissions.
        Try

            '-----------------------------------------------------------------------
            '　画面タイトル書き換え
            '-----------------------------------------------------------------------
            Me.lblFrmTitle.Text = "支払同時入金相殺入力"

            '-----------------------------------------------------------------------
            '　コントロール初期値設定
            '-----------------------------------------------------------------------
            '
            Me.Enabled = False

            '-----------------------------------------------------------------------
            '　HD項目クリア
            '-----------------------------------------------------------------------
            '
            HensuuClear_On_DataInput()

            '-----------------------------------------------------------------------
            '　フォームを表示する前に
            '　各種構造体と変数の初期化処理
            '-----------------------------------------------------------------------
            '
            Me.m_NykOld.Initialize()

            ' Set after HensuuClear_On_DataInput, which reinitializes m_GamenKyoka, so the
            ' restrictions survive.
            With Me.m_GamenKyoka
                .RowAdd = False '行追加の許可
                .RowDel = False '行削除の許可
                .RowMov = False '移動の許可
            End With

            ' Checks and loads the data linked to the payment record PI_ShaDataNo for customer
            ' PI_TokskCd; the header fields used below come from m_NykNew and m_Toksk as left by
            ' this call.
            iRtn = Me.ErrCheck_DoujiSousai_1(PI_ShaDataNo, PI_TokskCd, sErrMsg)
            If iRtn <> 0 Then
                ' For return value 15 the guidance on entering the deposit from the menu is left
                ' out, but the failure box with the customer code still appears.
                If iRtn = 15 Then
                    bShowMessagebox = False
                End If
                Exit Sub
            End If

            ' Closing date, currency and rate are derived before the header is displayed, because
            ' SetHd_FromStruct reads them from m_NykNew.
            With Me.m_NykNew

                '-----------------------------------------------------------------------
                '　規定値設定　締め月日、通貨情報、レート
                '-----------------------------------------------------------------------
                '
                iRtn = FK01.FK01_CalcSimeYmd(.DEN_YMD, m_Toksk.SIME_TYPE, Me.m_SimeYmdChkArgs.SIME_YMD, Me.m_SimeYmdChkArgs.KET_MD, sMsg)

                ' The closing date follows from the slip date and the customer's closing type; the
                ' value left in sMsg becomes SIME_YMD.
                .SIME_YMD = sMsg
                ' The currency is always the customer's currency here, not one taken from a linked
                ' slip.
                .TUKA_CD = m_Toksk.TUKA_CD
                ' JPY gets rate 1 without lookup; any other code, e.g. "USD", gets the rate
                ' FK25_GetRate returns for that currency on DEN_YMD.
                If .TUKA_CD = "JPY" Then
                    .RATE = 1
                Else
                    .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If
                '-----------------------------------------------------------------------
                '　ヘッダを読み込み、変数等読込み（構造体へのセットを含む）
                '-----------------------------------------------------------------------
                If SetHd_FromStruct(Me.m_NykNew, sErrMsg) <> 0 Then
                    ' Each display step below runs only when the previous one returned 0; a
                    ' failure falls to the failure branch in Finally.
                    Exit Sub
                End If

                ' The list of slip types is chosen from m_Target.NYUDEN_SYU_FL set by the check
                ' above.
                If SetDenkuCboLst_and_InitDenkuIdx(sErrMsg) <> 0 Then
                    Exit Sub
                End If


                '-----------------------------------------------------------------------
                '　スプレッドデータ表示
                '-----------------------------------------------------------------------
                If SetSpdFromList(.Details, sErrMsg, True) <> 0 Then
                    ' This is the only caller in this file passing True as the third argument of
                    ' SetSpdFromList.
                    Exit Sub

                End If

                '-----------------------------------------------------------------------
                '　フッタプロパティ設定
                '-----------------------------------------------------------------------
                If SetFooterPropaties(sErrMsg) <> 0 Then
                    Exit Sub
                End If

                '-----------------------------------------------------------------------
                '　テキスト集計項目の再計算
                '-----------------------------------------------------------------------
                Me.RefreshTotal(-1)

            End With

            ' Mode is switched only after every display step succeeded.
            SubChangeMode(MyMode.DoujiSousai)

            ' An exception after this point would still take the success branch in Finally.
            bEndNormally = True
        Catch ex As Exception
            ' Frame 0 of this StackTrace is this method; the text becomes the error detail section
            ' of the failure box.
            Dim st As New System.Diagnostics.StackTrace(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                  st.GetFrame(0).GetMethod.Name

        Finally
            ' On success focus goes straight to btnF5 rather than to the header fields.
            If bEndNormally Then
                Me.Enabled = True
                Me.Show()
                Try
                    Me.btnF5.Focus()
                Catch ex As Exception

                End Try
            Else

                ' Built entirely in Finally so it reports both returned errors and exceptions.
                Dim sErr As String = ""
                ' InitErr mode is set before showing the form so the user sees the error-state
                ' screen behind the message.
                SubChangeMode(MyMode.InitErr)

                ' E.g. customer "C123" gives the prefix line followed by "（得意先コード＝ C123）".
                sErr = CPMSG01 + "（得意先コード＝ " + PI_TokskCd + "）"
                ' The guidance tells the user to enter this customer's deposit from the menu
                ' afterwards.
                If bShowMessagebox Then
                    sErr += "" + vbCrLf + vbCrLf + _
                        "この得意先に対する入金入力を行うには、" + vbCrLf + _
                        "支払入力画面の終了後に、メニューから入金入力を開き、" + vbCrLf + _
                        "入金入力の新規登録で、得意先コードを入力して下さい。"
                End If

                ' Detailed error text is appended under a separator heading only when a step or
                ' exception supplied it.
                If sErrMsg <> "" Then
                    sErr += vbCrLf + vbCrLf + vbCrLf + _
                            "【 -------- エラーの詳細 -------- 】" + vbCrLf + vbCrLf + sErrMsg
                End If

                ' The form is enabled and shown before focusing btnF12 and before the message, so
                ' the box appears over a visible screen.
                Me.Enabled = True
                Me.Show()
                Try
                    Me.btnF12.Focus()
                Catch ex As Exception

                End Try

                ' Checked again so the form is visible when the modal box opens.
                If Me.Visible = False Then
                    Me.Show()
                End If
                ' Shown on every failure path of this mode.
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the header controls from PI_HdNew and from the form's customer, person-in-charge and
    ''' currency state; returns 0 on success and -255 otherwise.
    ''' </summary>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As ReceiptDataAccess.ReceiptHeader, _
                                      ByRef PO_ErrMsg As String) _
                        As Integer

        '-----------------------------------------------------------------------------
        'ARGUMENT  :
        '   引数        , I/O ,型                   , 内容
        '   PI_HdNew    , I   ,DepositHeader        , 画面表示データ（HD）
        '   PO_ErrMsg   , O   ,String               , エラーメッセージ
        'RETURN    :0      ：　成功
        '          :以外   ：　失敗
        '機能      :
        '備考      :
        '-----------------------------------------------------------------------------
        Dim iRtn As Integer = -255

        ' iRtn starts at -255 and becomes 0 only on the last line of the Try, so every early
        ' return and exception reports failure.
        Try
            ' Cleared first so a caller never sees an old message after success.
            PO_ErrMsg = ""

            ' The Modified reset after each assignment keeps these loaded values from counting as
            ' user edits.
            txtDenYmd.Text = PI_HdNew.DEN_YMD
            txtDenYmd.Modified = False

            ' The closing date is passed through Com06_99toDD before display.
            txtSimeYmd.Text = Com06.Com06_99toDD(PI_HdNew.SIME_YMD)
            txtSimeYmd.Modified = False

            ' A failed person-in-charge search returns -255 with PO_ErrMsg still empty, so the
            ' caller gets no specific message for this case.
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                ' Controls already filled above keep their new values on this early return.
                Return iRtn
            End If
            ' The search result is read from the shared FK02.gusrFK02_Tanto, so it must be copied
            ' right after the search that fills it.
            m_Tanto = FK02.gusrFK02_Tanto


            '担当者コード
            txtTanCd.Text = m_Tanto.TAN_CD.Trim
            txtTanCd.Modified = False

            '担当者名
            lblTanRm.Text = m_Tanto.TAN_RM.Trim
            BusinessNameLabel.Text = m_Tanto.JIGYOU_RM

            ' Shows the customer's bill site in days, e.g. 90 gives "90日".
            lblTegataSite.Text = CType(m_Toksk.TEGATA_SITE, String) + "日"

            ' Senpou shows "先方負担"; every other value of TESUURYO_FL shows "当方負担".
            With Me.lblTesuuryoFl
                If m_Toksk.TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou Then
                    .Text = "先方負担"
                Else
                    .Text = "当方負担"
                End If
            End With

            ' Summary code and both name lines come from the header record as stored.
            txtTekiCd.Text = PI_HdNew.TEKI_CD
            txtTekiCd.Modified = False

            txtTekiNm1.Text = PI_HdNew.TEKI_NM1

            txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            ' The currency label set here drives both the rate and the foreign fee controls below.
            CurrencyLabel.Text = PI_HdNew.TUKA_CD

            ' For JPY the rate box is disabled and forced to 1 whatever PI_HdNew.RATE holds; other
            ' currencies show the stored rate and allow editing.
            If CurrencyLabel.Text = "JPY" Then
                txtRate.Enabled = False

                'レート
                txtRate.Value = 1
            Else
                txtRate.Enabled = True

                'レート
                txtRate.Value = PI_HdNew.RATE
            End If

            ' Sales totals come from g_UriDenSelect, not from PI_HdNew, so callers reset or fill
            ' that structure before calling.
            SetNumericLabelText(Me.lblUriGokei_Yen, g_UriDenSelect.UriGokei_Yen)
            SetNumericLabelText(Me.lblUriGokei_Gaika, g_UriDenSelect.UriGokei_Gaika)

            '外貨手数料

            With Me.txtGaiTesuryo

                ' Read from m_NykNew rather than PI_HdNew; all callers in this file pass m_NykNew,
                ' so both give the same value.
                .Value = Me.m_NykNew.GAI_TESURYO
                ' Foreign fee input is enabled only for currencies other than JPY.
                .Enabled = (CurrencyLabel.Text <> "JPY")

                Dim inx As Integer
                ' The currency entry found here supplies KIN_KETA, which sets the digits of the
                ' fee box's input and display formats.
                inx = MDL_FK25.FK25_GetTukaIdx(CurrencyList, CurrencyLabel.Text)

                .SetInputFields(11, CurrencyList(inx).KIN_KETA, "")
                .SetDisplayFields(CurrencyList(inx).KIN_KETA, ",")

            End With

            ' Reached only after every control was filled without error.
            iRtn = 0
        Catch ex As Exception
            ' Frame 0 of this StackTrace is this method, so its class and name follow the
            ' exception text in PO_ErrMsg.
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

        ' Single exit point for the normal and exception paths.
        Return iRtn

    End Function

    ''' <summary>
    ''' 新規・修正・削除入力途中で中断モード
    ''' </summary>
    ''' <remarks>
    ''' （新規入力：入力破棄、修正・削除入力：入力中断）
    ''' </remarks>

    Private Sub SubModeInit()

        '-----------------------------------------------------------------------------
        'ARGUMENT  :
        'RETURN    :なし
        '機能      :
        '備考      :
        '-----------------------------------------------------------------------------

        'Workarea
        Dim ErrMsg As String = ""
        ' Stays Nothing when the current mode is not one of the three multi modes, leaving focus
        ' to move within HeaderPanel.
        Dim FocusCtrl As Control = Nothing

        ' Modes other than AddMulti, EditMulti and DeleteMulti fall through the Select without
        ' changing mode.
        Try
            ' Each multi mode returns to its matching single-entry mode.
            Select Case Me.m_Mode
                ' Returns a new slip to the customer-entry step.
                Case MyMode.AddMulti
                    ' Confirmation is asked only while btnF5 is enabled; otherwise input is
                    ' discarded without asking.
                    If Me.btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", _
                                            C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                                <> Windows.Forms.DialogResult.Yes Then
                            ' Exit Sub inside Try still runs Finally, so answering No leaves the
                            ' mode unchanged but still moves focus.
                            Exit Sub
                        End If
                    End If

                    ' After returning to AddSingle, focus depends on the numbering method, checked
                    ' below.
                    SubChangeMode(MyMode.AddSingle)

                    ' With the Nyuryoku numbering method the slip number is typed first, so focus
                    ' goes to txtDenNo; otherwise it goes to the customer code.
                    If Me.m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        FocusCtrl = txtDenNo
                    Else
                        FocusCtrl = txtTokskCd
                    End If

                ' Edit mode asks the same confirmation as add, but returns to slip selection.
                Case MyMode.EditMulti
                    If Me.btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", _
                                            C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                                <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    ' Leaving edit input always returns focus to the slip number.
                    SubChangeMode(MyMode.EditSingle)
                    FocusCtrl = txtDenNo

                    ' When m_bAutoDenpyoBox is set, the handler is called directly with an F4 key
                    ' event, as if F4 were pressed in txtDenNo.
                    If m_bAutoDenpyoBox = True Then
                        ' The call runs before focus is set in Finally.
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If

                ' Delete mode returns without any confirmation, since nothing has been entered.
                Case MyMode.DeleteMulti
                    SubChangeMode(MyMode.DeleteSingle)
                    FocusCtrl = txtDenNo

                    If m_bAutoDenpyoBox = True Then
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            ' Frame 0 of this StackTrace is this method, so the message names its class and
            ' method.
            Dim st As New System.Diagnostics.StackTrace(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally


            ' Focus errors are swallowed so the error message still appears.
            Try
                If FocusCtrl IsNot Nothing AndAlso _
                   FocusCtrl.Enabled = True Then
                    FocusCtrl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, Me.HeaderPanel, True, True, True)
                End If

                FocusCtrl = Nothing

            Catch ex As Exception

            End Try

            ' Shown only when an exception occurred, since no other step here sets ErrMsg.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Denkucode cbo list set & Get Denku index
    ''' </summary>
    ''' <param name="PO_ErrMsg">ー</param>
    ''' <returns>0:SUCCESS、-255:FAIL </returns>
    ''' <remarks></remarks>
    Private Function SetDenkuCboLst_and_InitDenkuIdx(ByRef PO_ErrMsg As String) As Integer

        '-----------------------------------------------------------------------------
        'ARGUMENT  :
        'RETURN    :0 success
        '-----------------------------------------------------------------------------

        Dim iRtn As Integer = -255  'リターン値
        ' Filled with a parenthesized IN condition on C06.DENKU_CD that limits the slip types
        ' offered in the combo.
        Dim sSQL As String = ""
        ' Every branch of the Select below adds at least one code, so Item(0) always exists when
        ' the condition is built.
        Dim DenKuKbdList As New List(Of String)

        ' iRtn stays -255 until the end of the Try, so each early return reports failure.
        Try
            PO_ErrMsg = ""

            ' The slip-type group chooses the codes: Maeuke gets six, MaeFuri one, and every other
            ' type the fifteen general codes.
            Select Case Me.m_Target.NYUDEN_SYU_FL
                Case FKDef.genmNyuShaDenSyuFl.Maeuke
                    DenKuKbdList.Add("680")
                    DenKuKbdList.Add("681")
                    DenKuKbdList.Add("682")
                    DenKuKbdList.Add("683")
                    DenKuKbdList.Add("684")
                    DenKuKbdList.Add("687")

                ' With this single code the condition becomes "(C06.DENKU_CD IN ('689' ))".
                Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                    DenKuKbdList.Add("689")

                ' Also covers any value of NYUDEN_SYU_FL not named above.
                Case Else
                    DenKuKbdList.Add("610")
                    DenKuKbdList.Add("611")
                    DenKuKbdList.Add("612")
                    DenKuKbdList.Add("613")
                    DenKuKbdList.Add("614")
                    DenKuKbdList.Add("617")
                    DenKuKbdList.Add("618")
                    DenKuKbdList.Add("61A")
                    DenKuKbdList.Add("61B")
                    DenKuKbdList.Add("61D")
                    DenKuKbdList.Add("61F")
                    DenKuKbdList.Add("61W")
                    DenKuKbdList.Add("61X")
                    DenKuKbdList.Add("61Y")
                    DenKuKbdList.Add("61Z")
            End Select

            ' The first code opens the list; each later code is added with a leading comma and a
            ' trailing line break.
            sSQL = "(C06.DENKU_CD IN ('" & DenKuKbdList.Item(0) & "' "
            ' With Count 1 this loop does not run, leaving just the first code.
            For i As Integer = 1 To DenKuKbdList.Count - 1
                sSQL += ", '" & DenKuKbdList.Item(i) & "' " + vbCrLf
            Next

            ' Closes both the IN list and the outer parenthesis opened with the first code.
            sSQL += "))"


            '伝区コンボボックスに表示する対象伝区のリストを取得する
            Dim iSetRtn As Integer = FK07.FK07_SetDenkuLst("6", Me.m_Denku, Me.cboEditor_Denku, _
                                         PO_ErrMsg, _
                                         1, sSQL, False)

            ' Only a negative result counts as failure; PO_ErrMsg is whatever FK07_SetDenkuLst
            ' left there.
            If iSetRtn < 0 Then
                Return iRtn
            End If

            '-----------------------------------------------------------------------
            ' 初期伝区取得
            ' 伝区マスタから取得。取得出来ない場合はエラー。
            '-----------------------------------------------------------------------
            Select Case Me.m_Target.NYUDEN_SYU_FL
                ' The initial slip type is the first code of the group's list, looked up in the
                ' m_Denku list just filled.
                Case FKDef.genmNyuShaDenSyuFl.Maeuke
                    Me.m_nInitDenkuIdx = _
                        FK07.FK07_GetDenkuIdx(m_Denku, "680")

                Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                    Me.m_nInitDenkuIdx = _
                        FK07.FK07_GetDenkuIdx(m_Denku, "689")

                Case Else
                    Me.m_nInitDenkuIdx = _
                        FK07.FK07_GetDenkuIdx(m_Denku, "610")
            End Select

            ' A negative index means the initial code was not among the loaded slip types, which
            ' is reported as missing master data.
            If Me.m_nInitDenkuIdx < 0 Then
                PO_ErrMsg = "システムエラーです。" + vbCrLf + "（伝区マスタのデータが不足しています。）"
                Return iRtn
            End If

            '181-- START ---
            '-----------------------------------------------------------------------
            ' 伝区610(一般入金）が存在すること
            '-----------------------------------------------------------------------
            Select Case Me.m_Target.NYUDEN_SYU_FL
                ' Only the general group has the extra requirement that 610 be present.
                Case FKDef.genmNyuShaDenSyuFl.Maeuke, FKDef.genmNyuShaDenSyuFl.MaeFuri
                    'nop
                Case Else
                    ' For the general group 610 is also the initial code, so it is looked up again
                    ' in the same m_Denku list.
                    If FK07.FK07_GetDenkuIdx(m_Denku, "610") < 0 Then
                        PO_ErrMsg = "システムエラーです。" + vbCrLf + "（伝区マスタのデータが不足しています。）"
                        Return iRtn
                    End If
            End Select
            '181-- END ---

            iRtn = 0
        Catch ex As Exception
            ' Frame 0 of this StackTrace is this method; the text replaces any message from the
            ' master load.
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        End Try

        ' 0 only when the combo list and the initial index are both set.
        Return iRtn

    End Function

    ''' <summary>
    '''　データ入力項目クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()

        '-----------------------------------------------------------------------------
        'ARGUMENT  :なし
        'RETURN    :なし
        '機能      :
        '-----------------------------------------------------------------------------

        Dim ErrMsg As String = ""

        ' Every mode method calls this first, so anything it resets must be set again afterwards.
        Try
            '入力項目のクリア
            Me.SetChildCtrlEnabled(CType(Me.HeaderPanel, Control), True)
            ' Header controls are re-enabled and Modified flags cleared in HeaderPanel and
            ' pnlBd_Total, so later edits start from a clean state.
            Me.InitChildCtrlModified(New Control() {Me.HeaderPanel, Me.pnlBd_Total})

            ' -1 for both row and column marks that no spread cell is current.
            m_curRow = -1               '行番号初期化
            m_curCol = -1               '列番号初期化
            ' Any floating cell editor is hidden and released before the spread rows it belongs to
            ' are removed.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If
            ' Setting RowCount to 0 removes all detail rows at once.
            Me.spd1_Main.RowCount = 0   'スプレッドクリア
            ' Permissions return to their initial state; callers apply their mode's restrictions
            ' after this call.
            m_GamenKyoka.Initialize()   '画面処理許可の初期化

            '各種機能構造体クリア
            '
            Me.m_NykNew.Initialize()
            ' Detail totals are reset along with the new slip structure.
            Me.m_BdTotal.Initialize()

            ' The shared sales-slip selection is emptied, with currency blank, totals zero and
            ' IsOkClick False.
            With g_UriDenSelect

                .Seqsk.Initialize(False)
                .TUKA_CD = ""
                .SelLst.Clear()

                .UriGokei_Yen = 0
                .UriGokei_Gaika = 0

                ' Cleared so a confirmation from an earlier selection is not reused.
                .IsOkClick = False

            End With

            ' ReDim to 0 leaves one element at index 0, not an empty array.
            ReDim m_DoujiSousai(0)

            ' Copy-add sets this again later only when the copy crosses customers.
            m_bCopyAddExMode = False


            ' Uses m_Toksk as it stands when this runs; in copy-add that is before GetTokskStruct
            ' loads the target customer.
            Me.SetHdDateDisplayFormat(Me.m_Toksk.SIME_TYPE)


        Catch ex As Exception
            ' Frame 0 of this StackTrace is this method, so the message names its class and
            ' method.
            Dim st As New System.Diagnostics.StackTrace(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally

            ' The error is shown here and not returned, so callers continue even if clearing
            ' failed.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets the date display pattern of the slip date and closing date boxes from the closing type.
    ''' </summary>
    Private Sub SetHdDateDisplayFormat(PI_SimeType As FKDef.genmSimeType)

        ' Both lists are cleared first so repeated calls replace the pattern rather than add to
        ' it.
        Me.txtDenYmd.DisplayFields.Clear()
        Me.txtSimeYmd.DisplayFields.Clear()

        '週締めの場合は曜日も表示
        If PI_SimeType = FKDef.genmSimeType.Syu Then
            ' Weekly closing (Syu) adds the weekday in parentheses after the date; every other
            ' closing type shows the date alone.
            Me.txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
            Me.txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd(ddd)")
        Else
            Me.txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd")
            Me.txtSimeYmd.DisplayFields.AddRange("yyyy/MM/dd")
        End If
    End Sub

End Class
