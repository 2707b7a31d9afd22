' Handles the order entry that is launched from another screen with a given supplier, order number
' and order line numbers. It also handles discarding input, resetting the working state, the slip
' date display format and the first-stage checks for a new order. SubModeJyuDoujiHtu clears state
' with HensuuClear_On_DataInput, validates the passed values, fills m_HtuNew from the supplier in
' m_Sirsk and shows it through SetHd_FromStruct before switching mode. ErrCheck_Add_1 loads
' m_Sirsk, sets m_Target and m_FK08SirTnkArg, and may build m_HtuNew from an order slip, which
' later display steps read. Functions return 0 on success and -255 or a callee's code on failure,
' with details in a ByRef message.
Option Explicit On
Option Strict On

Imports MiteRio.CtlDef

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '----- メンバー変数（データ受け渡し用）-----

    '----- メンバー変数（画面遷移に関するもの）-----

    '----- メンバー変数（入出力制御に関するもの）-----

    '----- メンバー変数（排他制御に関するもの）-----

    '----- メンバー変数（処理中データを保持するもの）-----
    'データの入出力中のみ使用（Mode中は使用禁止）

    ' 関連データの存在チェック（修正・削除時に関連データの登録がある場合、その時点の状態を確認しておく)

#Region "各Sub/Function"

#Region "同時発注入力"

    '----- 起動時（発注画面内）-----
    Private Sub SubModeJyuDoujiHtu(ByRef PI_AddParam() As String)
        Dim ErrNo As Integer
        Dim ErrMsg As String = ""
        Dim Ctl As Control = Nothing    '再初期化時の移動先コントロール
        Dim wSirskCd As String = ""         '引き渡された仕入先コード
        Dim wJyuNo As Integer = 0           '引き渡された受注No
        Dim wJyuSkSeq As New List(Of Integer)   '引き渡された受注明細通番
        ' Stays False until the very last step, so any early Exit Sub below still reaches Finally
        ' and takes the failure branch.
        Dim bInit As Boolean = False        '初期化時エラーの有無（エラー発生時はSubChangeModeでModeを初期化モードに戻す必要あり）
        Dim bJyuUnique As Boolean = True    '関連受注が特定できたかどうか

        Try
            'ヘッダー部のラベルとデータの初期化に時間がかかるため、とりあえず入力操作を禁止しておく
            lblFrmTitle.Text = "同時発注入力"
            Me.Enabled = False
            HensuuClear_On_DataInput()
            ' The old-slip buffer is reset because this mode only creates a new slip and there is
            ' no previous version to compare against.
            m_HtuOld.Initialize()

            '-----受け渡し値のExtract（値の設定は新規登録から行う）-----
            wSirskCd = PI_AddParam(3)
            ' Fixed layout: index 3 is the supplier code, index 4 the order number, and index 5
            ' onward the order line numbers. An index 4 that is not numeric makes CInt throw,
            ' which the Catch turns into an error message.
            wJyuNo = CInt(PI_AddParam(4))
            wJyuSkSeq.Clear()
            For ii As Integer = 5 To PI_AddParam.Length - 1
                ' Non-numeric entries are skipped rather than failing, so parameters {.., .., ..,
                ' "S1", "12", "", "7"} give the line list {12, 7}.
                If IsNumeric(PI_AddParam(ii)) Then
                    wJyuSkSeq.Add(CInt(PI_AddParam(ii)))
                End If
            Next ii

            'エラーチェック（中）
            ErrNo = ErrCheck_JyuDoujiHtu_1(wSirskCd, wJyuNo, wJyuSkSeq, ErrMsg)
            If ErrNo <> 0 Then
                ' Code 15 marks the case where the related order could not be pinned down; the
                ' failure message then leaves out the guidance about entering the order number and
                ' supplier by hand.
                If ErrNo = 15 Then bJyuUnique = False
                Exit Sub
            End If

            With m_HtuNew
                '担当者コード
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Sirsk.EIG_TNT_CD)
                End If
                .GOTANTOU = m_Sirsk.GOTANTOU.Trim
                '地区
                .TIKU_CD = m_Sirsk.TIKU_CD
                .TUKA_CD = m_Sirsk.TUKA_CD
                ' Yen always uses rate 1. Other currencies look up a rate for the currency and the
                ' slip date already held in m_HtuNew.
                If .TUKA_CD = "JPY" Then
                    .RATE = 1
                Else
                    .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If

            End With

            'ヘッダー部の初期表示
            ErrNo = SetHd_FromStruct(m_HtuNew, ErrMsg)
            ' Each display step's failure leaves bInit False, so Finally reports the error and
            ' switches to the InitErr mode.
            If ErrNo <> 0 Then Exit Sub

            'チェックボックスによる自動アップロードの表示
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                chkDenchoUpload.Visible = True
                chkDenchoUpload.Checked = False
                ' The upload checkbox is always unchecked and disabled here; the setting only
                ' decides whether it is visible.
                chkDenchoUpload.Enabled = False
            Else
                chkDenchoUpload.Visible = False
                chkDenchoUpload.Checked = False
                chkDenchoUpload.Enabled = False
            End If

            '伝区コンボボックスの表示可否を設定する。
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
            ' The initial slip-type index follows the cash/credit flag: cash selects "020", Mae
            ' selects "030", and anything else selects "010".
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "020")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "030")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "010")

            End Select

            '伝票・明細の初期表示
            ErrNo = SetSpdFromList(m_HtuNew.Bd, ErrMsg)
            If ErrNo <> 0 Then Exit Sub

            'フッター部（金額部）初期表示
            ErrNo = SetFooterPropaties(ErrMsg)
            If ErrNo <> 0 Then Exit Sub

            RefreshTotal(-1)  '合計欄更新

            'ここまで来ればデータ登録確定
            '（以降のエラーはSubChangeMode中で対処するため、bInit は強制的にTrueにする）
            SubChangeMode(MyMode.JyuDoujiHtu)
            ' Set only after SubChangeMode, because from this point errors are handled inside the
            ' new mode.
            bInit = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name
        Finally
            ' Ctl is only read here; when it is Nothing or disabled, focus moves to the next
            ' control in the header panel.
            If bInit Then
                '初期化終了→正常終了
                Me.Enabled = True
                Me.Show()
                Try
                    If Ctl IsNot Nothing AndAlso Ctl.Enabled Then
                        Ctl.Focus()
                    Else
                        Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                    End If
                    Ctl = Nothing
                Catch ex As Exception

                End Try
            Else
                '初期化失敗
                Dim MsgBody As String = ""
                SubChangeMode(MyMode.InitErr)
                MsgBody = "受注同時発注入力を開始できませんでした。" & vbCrLf &
                          "（仕入先コード＝ " & wSirskCd & "）"
                If bJyuUnique Then
                    MsgBody = MsgBody & vbCrLf &
                              vbCrLf &
                              "この仕入先に対する発注入力を行うには、" & vbCrLf &
                              "受注入力画面の終了後に、メニューから発注入力を開き、" & vbCrLf &
                              "発注入力の新規登録で、受注Noと仕入先コードを入力して下さい。"
                End If
                ' The technical details are appended only when an exception or a callee supplied a
                ' message; a failed check with no message still shows the basic notice.
                If ErrMsg <> "" Then MsgBody = MsgBody & vbCrLf & vbCrLf & vbCrLf & "【 -------- エラーの詳細 -------- 】" _
                & vbCrLf & vbCrLf & ErrMsg
                Me.Enabled = True
                Me.Show()       'ProcessModeでHideしているため、ここで再表示
                Try
                    btnF12.Focus()      'メニューへ戻る
                Catch ex As Exception

                End Try
                ' Checked after the focus attempt, because the user may have closed the form with
                ' the window's close button.
                If Me.Visible = False Then Me.Show()     'ユーザの操作（×ボタン）で終了した時用のチェック
                MessageBox.Show(MsgBody, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' CLSから取得したデータを画面項目に設定する
    ''' </summary>
    ''' <param name="PI_HdNew">設定する発注伝票データ</param>
    ''' <param name="PO_ErrMsg">処理失敗時のエラーメッセージ</param>
    ''' <returns>正常時=0, 異常時=-255</returns>
    ''' <remarks>ヘッダー入力部への設定</remarks>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D21_Htu.gtypHtuHd, ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes 0 only after every assignment succeeds, so an Exit Try leaves
        ' the error value.
        Dim ErrNo As Integer = -255    '処理結果

        Try
            PO_ErrMsg = ""

            txtDenYmd.Text = PI_HdNew.DEN_YMD
            ' Modified flags are cleared after each programmatic load so that change detection
            ' only reacts to later edits by the user.
            txtDenYmd.Modified = False
            txtNoukiYmd.Text = PI_HdNew.NOUKI_YMD
            txtNoukiYmd.Modified = False
            ' If the person-in-charge lookup fails, the function returns -255 with an empty
            ' message and the header is left only partly filled.
            If FK02.FK02_Search_Tanto(PI_HdNew.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then Exit Try
            m_Tanto = FK02.gusrFK02_Tanto
            txtTanCd.Text = m_Tanto.TAN_CD.Trim
            txtTanCd.Modified = False
            lblTanRm.Text = m_Tanto.TAN_RM.Trim
            lblJigyouRm.Text = m_Tanto.JIGYOU_RM

            txtGotantou.Text = PI_HdNew.GOTANTOU

            '発注は「直送先」のクリア
            txtChokusoCd.Text = ""
            txtChokusoCd.Modified = False
            txtChokusoNm1.Text = ""
            txtChokusoNm2.Text = ""
            txtPostNo.Text = ""
            txtAdr1.Text = ""
            txtAdr2.Text = ""
            txtAdr3.Text = ""
            txtAdr4.Text = ""
            txtTelNo.Text = ""
            txtFaxNo.Text = ""

            txtChokusoCd.Text = PI_HdNew.CHOKUSO_CD
            txtChokusoCd.Modified = False
            txtChokusoNm1.Text = PI_HdNew.CHOKUSO_NM1
            txtChokusoNm2.Text = PI_HdNew.CHOKUSO_NM2
            txtPostNo.Text = PI_HdNew.POST_NO
            txtAdr1.Text = PI_HdNew.ADR1
            txtAdr2.Text = PI_HdNew.ADR2
            txtTelNo.Text = PI_HdNew.TELNO
            txtFaxNo.Text = PI_HdNew.FAXNO

            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                txtAdr3.Text = PI_HdNew.ADR3
                txtAdr4.Text = PI_HdNew.ADR4
            End If
            txtTikuCd.Text = PI_HdNew.TIKU_CD
            lblTikuNm.Text = PI_HdNew.TIKU_NM
            txtKenmei.Text = PI_HdNew.KENMEI

            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                m_Target.SHIP_VIA = PI_HdNew.SHIP_VIA
                ' The label shows the ship-via text on one line, for example "A" & vbCrLf & "B"
                ' becomes "A B"; the full text is kept in m_Target.
                lblShipVia.Text = PI_HdNew.SHIP_VIA.Replace(vbCrLf, " ")
            Else
                m_Target.SHIP_VIA = ""
                lblShipVia.Text = ""
            End If
            '通貨
            cboTuka.SelectedIndex = MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PI_HdNew.TUKA_CD)
            ' The change handler is called directly so that its side effects run for this
            ' programmatic selection.
            Call cboTuka_SelectedIndexChanged(Nothing, Nothing)
            ' Domestic suppliers cannot change the currency. The rate box is locked based on
            ' m_Target's currency, as it stands after the handler call.
            cboTuka.ReadOnly = (m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti)
            txtRate.Value = PI_HdNew.RATE
            txtRate.ReadOnly = (m_Target.TUKA_CD = "JPY")    '円の場合はレートを入力不可にする。

            txtTekiCd.Text = PI_HdNew.TEKI_CD
            txtTekiCd.Modified = False
            txtTekiNm1.Text = PI_HdNew.TEKI_NM1
            txtTekiNm2.Text = PI_HdNew.TEKI_NM2
            '現金・掛区分
            SetRadGenkakeFl(m_Target.GENKAKE_FL)  '現金区分
            '備考
            m_Target.MEMO = PI_HdNew.MEMO
            If m_Target.MEMO.Trim = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = btnColorMemoOn
            End If
            ' CR and LF are replaced separately, so one CRLF becomes two spaces: "a" & vbCrLf &
            ' "b" shows as "a  b".
            lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            'upload pdf path
            lblFilePath.Text = PI_HdNew.FILE_PATH
            ' The path is stored in Tag as well as Text, so code can read it without depending on
            ' the displayed label text.
            lblFilePath.Tag = PI_HdNew.FILE_PATH

            ErrNo = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        End Try

        Return ErrNo
    End Function

    ''' <summary>
    ''' Copies the lump-sum tax from m_TaxLineOldData(PI_idx) into the first g_TotalByZeirit entry
    ''' with the same tax code and tax rate. When no entry matches, or the list is empty, nothing
    ''' changes. PI_idx must be a valid index whenever the list is not empty.
    ''' </summary>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)

        If g_TotalByZeirit.Count > 0 Then
            Dim objCurrent As typTotalByZeirit
            objCurrent = New typTotalByZeirit
            For ii As Integer = 0 To g_TotalByZeirit.Count - 1
                objCurrent = g_TotalByZeirit(ii)
                If objCurrent.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso objCurrent.ZEIRIT = m_TaxLineOldData(PI_idx).ZEIRIT Then
                    objCurrent.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI
                    ' The changed element is assigned back to the list, because a list indexer
                    ' returns a copy when the element type is a structure.
                    g_TotalByZeirit(ii) = objCurrent
                    Exit For
                End If
            Next
        End If

    End Sub
#End Region

#Region "破棄・終了処理"
    '----- 新規作成系の破棄ボタン押下時 (発注入力新規作成,受注同時発注入力)-----
    Private Sub SubModeInit()
        Dim ErrMsg As String = ""
        Dim Ctl As Control = Nothing    '移動先コントロール

        Try
            ' Only the second stage of add, edit and delete is handled here; any other mode only
            ' has its focus reset in Finally.
            Select Case m_Mode
                Case MyMode.Add_2
                    ' Confirmation is asked only while F5 is enabled. Answering No exits the Try,
                    ' but Finally still runs with Ctl unset, so focus moves to the next header
                    ' control.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、仕入先指定へ戻ります。よろしいですか？",
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                         <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If

                    SubChangeMode(MyMode.Add_1)
                    ' With manual numbering, focus returns to the order number box; otherwise it
                    ' goes to the order number box if it is a tab stop, or else to the supplier
                    ' code box.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Ctl = txtHtuNo
                    Else
                        If txtJyuNo.TabStop Then
                            Ctl = txtJyuNo
                        Else
                            Ctl = txtSirskCd
                        End If
                    End If

                Case MyMode.Edit_2
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？",
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                                         <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End If
                    SubChangeMode(MyMode.Edit_1)
                    Ctl = txtHtuNo
                    If m_bAutoDenpyoBox Then
                        ' The F4 key handler is reused to reopen slip selection on the order
                        ' number box immediately.
                        txtHtuNo_KeyDown(txtHtuNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If

                Case MyMode.Delete_2
                    ' Delete mode returns to slip selection without asking, since no input is
                    ' discarded.
                    SubChangeMode(MyMode.Delete_1)
                    Ctl = txtHtuNo
                    If m_bAutoDenpyoBox Then
                        txtHtuNo_KeyDown(txtHtuNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name
        Finally
            Try
                If Ctl IsNot Nothing AndAlso Ctl.Enabled Then
                    Ctl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                Ctl = Nothing
            Catch ex As Exception

            End Try
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----- 発注データ新規入力・修正・削除画面の初期化処理（伝票データをクリアする）
    '          修正・削除画面では新しい伝票の表示に先立って一度だけ実行-----
    Private Sub HensuuClear_On_DataInput()
        ' Errors are shown here and not returned, so callers such as SubModeJyuDoujiHtu carry on
        ' after a failed reset.
        Dim ErrMsg As String = ""

        Try
            'Ctl_GcColorText等ユーザー定義コントロールに対する一括処理
            Call SetChildCtrlEnabled(pnlHd, True)
            ChangeEnabled_Panel(pnlGenkakeFl, True)
            txtZeiSum.Enabled = True
            ' Modified flags are cleared across the key, header and total panels so that stale
            ' edits are not treated as new input.
            Call InitChildCtrlModified(New Control() {pnlKey, pnlHd, pnlBd_Total})

            'メンバー変数
            m_curRow = -1
            m_curCol = -1
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' Removing all rows before the data structures are reset keeps the grid and its
            ' buffers in step.
            spd1_Main.RowCount = 0

            m_GamenKyoka.Initialize()
            m_HtuNew.Initialize()
            m_TaxLineOldData.Clear()
            m_BdTotal.Initialize()
            g_TotalByZeirit.Clear()
            m_NyuukaByHMeiSeq.Clear()
            m_KanrenExist.Initialize()
            m_bCopyAddExMode = False

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod.ReflectedType.ToString & vbCrLf &
                     sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "画面仕様制御"

    ''' <summary>締形式に応じた伝票日付の表示形式を設定する</summary>
    ''' <param name="PI_SimeType">締形式</param>
    ''' <remarks></remarks>
    Private Sub SetHdDateDisplayFormat(ByVal PI_SimeType As FKDef.genmSimeType)

        '表示形式は一旦クリアしてから、必要な表示形式を付け加える。
        txtDenYmd.DisplayFields.Clear()

        'データの表示フォーマットをセット
        If PI_SimeType = FKDef.genmSimeType.Syu Then
            txtDenYmd.DisplayFields.AddRange({"yyyy/MM/dd(ddd)"})
        Else
            'データの表示フォーマットをセット
            txtDenYmd.DisplayFields.AddRange({"yyyy/MM/dd"})
        End If

    End Sub
#End Region

#Region "エラーチェック"
    ''' <summary>
    ''' 新規登録時のエラーチェック（上）
    ''' </summary>
    ''' <param name="PO_FocusCtl">フォーカス設定するコントロール</param>
    ''' <param name="PO_ErrMsg">処理失敗時のエラーメッセージ</param>
    ''' <returns>0=正常処理
    '''     -255=エラー</returns>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' On failure, PO_FocusCtl tells the caller where to move focus. PO_ErrMsg may be empty
        ' when the user chose to stop or a callee gave no text.
        Dim ErrNo As Integer = -255
        Dim wErrNo As Integer
        Dim wHtuHdLst As New List(Of CLS_D21_Htu.gtypHtuHd)
        Dim wJyuHd As New CLS_D06_Jyu.gtypJyuHd

        Try
            PO_FocusCtl = Nothing       '初期値設定
            PO_ErrMsg = ""

            '採番方法が入力の場合
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                If txtHtuNo.Text = "" Then
                    PO_FocusCtl = txtHtuNo
                    PO_ErrMsg = "発注Noを入力して下さい。"
                    Exit Try
                End If

                '入力された発注Noの存在チェック
                With m_clsHtu.m_Joken
                    .Initialize()
                    .HtuNo_Fr = txtHtuNo.Text
                    .HtuNo_To = txtHtuNo.Text
                End With

                ' Result 15 means no slip with this number exists, which is the normal case.
                ' Result 0 means it exists and the user is asked, with No as the default. Any
                ' other result stops the check with the message the callee supplied.
                wErrNo = m_clsHtu.GetDenpyoLst(wHtuHdLst, PO_ErrMsg, True)
                If wErrNo <> 15 Then
                    If wErrNo = 0 Then
                        If MessageBox.Show("入力された発注Noは既に存在していますが、" & vbCrLf &
                                           "この発注Noで新規伝票の作成を続行しますか？",
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            '続行
                        Else
                            PO_FocusCtl = txtHtuNo
                            Exit Try
                        End If
                    Else
                        Exit Try
                    End If
                End If
            End If

            '仕入先コード
            If txtSirskCd.Text = "" Then
                PO_FocusCtl = txtSirskCd
                PO_ErrMsg = "仕入先コードを入力して下さい。"
                Exit Try
            End If
            '仕入先情報の取得・セット
            wErrNo = GetSirskStruct(txtSirskCd.Text, "", MstDef.defFindSiyoKbn.All)
            If wErrNo = 0 Then
                If m_Sirsk.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                Else
                    PO_ErrMsg = "指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & vbCrLf &
                                "仕入先登録で使用区分の設定を変更して下さい。"
                    PO_FocusCtl = txtSirskCd
                    Exit Try
                End If
            Else
                PO_FocusCtl = txtSirskCd
                If wErrNo = 15 Then PO_ErrMsg = "入力された仕入先コードは存在しません。"
                Exit Try
            End If

            ' The box is rewritten with the trimmed master code and marked unmodified, so a later
            ' edit check does not fire again.
            txtSirskCd.Text = Trim(m_Sirsk.CD)
            txtSirskCd.Modified = False

            '仕入先の締形式=都度支払なら、「支払時外税」の選択は不可
            If m_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                ' TAX_PROC_FL 0 is the option that suppliers with per-transaction (Tudo) closing
                ' may not use.
                If m_Target.TAX_PROC_FL = 0 Then
                    PO_FocusCtl = cboTaxProcFl
                    PO_ErrMsg = "指定された仕入先は締切形式が都度支払のため、税処理区分を支払時外税にすることはできません。"
                    Exit Try
                End If
            End If
            With m_Target
                ' With tax-process flag 0, a supplier whose default is cash is switched to credit
                ' (Kake); in every other case the supplier's own flag is copied.
                If .TAX_PROC_FL = 0 Then
                    If m_Sirsk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                        .GENKAKE_FL = FKDef.genmGenKakeFl.Kake
                    Else
                        .GENKAKE_FL = m_Sirsk.GENKAKE_FL
                    End If
                Else
                    .GENKAKE_FL = m_Sirsk.GENKAKE_FL
                End If
                .TUKA_CD = m_Sirsk.TUKA_CD
            End With

            ' Prepares the supplier price lookup arguments. Tax is treated as included (Komi) only
            ' for DenUti and as excluded (Nuki) otherwise.
            With m_FK08SirTnkArg
                .SIRSK_CD = m_Sirsk.CD
                .TKA_SYURUI = m_Sirsk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Sirsk.TKA_KAKE_RATE
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    .ZeiType = FK08.FK08ZeiType.Komi
                Else
                    .ZeiType = FK08.FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL
                .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
                .SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN
            End With

            ' JDATA_NO 0 means no linked order. It is rejected when a system setting makes the
            ' order number required; otherwise the date limits reset to the default slip date.
            If m_Target.JDATA_NO = 0 Then
                If FK01.gunyHTU_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari Then
                    PO_FocusCtl = txtJyuNo
                    PO_ErrMsg = "受注Noを入力して下さい。"
                    Exit Try
                Else
                    ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, False, False, False)
                End If
            Else
                ' Code 15 from the order fetch means the order number does not exist; other
                ' failures keep the fetch's own message.
                wErrNo = m_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, wJyuHd, PO_ErrMsg, False)
                If wErrNo <> 0 Then
                    PO_FocusCtl = txtJyuNo
                    If wErrNo = 15 Then PO_ErrMsg = "入力された受注Noは存在しません。"
                    Exit Try
                End If
                ' With a linked order, the due-date bound is taken from the order's delivery date,
                ' and the order lines are then copied into m_HtuNew.
                ResetKjnDate(m_KjnDate.DefaultDenYmd, wJyuHd.NOUKI_YMD, False, False, False)
                wErrNo = MakeHtuData_From_JyuData(wJyuHd, m_HtuNew, PO_ErrMsg, Nothing)
                If wErrNo <> 0 Then
                    PO_FocusCtl = txtJyuNo
                    ' Code 15 here means that every order line has already been ordered or already
                    ' passed on to purchasing, so nothing is left to order.
                    If wErrNo = 15 Then
                        PO_ErrMsg = "指定された受注伝票には、発注対象となる明細がありません。" & vbCrLf &
                                    "（全ての受注明細が、同時発注済みかもしくはリレー仕入済みです。）"
                    End If
                    Exit Try
                End If
            End If

            ErrNo = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        End Try
        Return ErrNo
    End Function

#End Region

#End Region

End Class
