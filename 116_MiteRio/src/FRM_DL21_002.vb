''' <summary>
''' Lets the user edit the order-slip print conditions held in MDL_DL21_Main.m_Joken, pick a
''' printer, and commit both on OK. The constructor loads m_Joken into the controls through
''' InitControl and fills the printer combo through InitPrinter from the INI choice or a default. It
''' then collapses the first condition group through DispJoken1, and btnKyouyu toggles that group
''' afterwards by shifting the later groups and the form height. OK (or F5) normalizes the
''' order-number and date ranges and validates them in ErrCheck; SetJoken then copies the controls
''' back into m_Joken, and the printer choice is saved to the INI before
''' OrderSlipReport.WriteUnyo_Kyoyu is called. The helpers return -255 until they reach their
''' success point and 0 there, passing exception text out through a ByRef message that the caller
''' shows.
''' </summary>
Public Class FRM_DL21_002
    ''' <summary>
    ''' Read once in the constructor from the designer layout, before the first DispJoken1 call;
    ''' DispJoken1 derives its shift from this value, so it must be set before any collapse or
    ''' expand.
    ''' </summary>
    Private m_Height_Joken1 As Integer                      '共有設定追加時にサイズ拡張するために必要
    ''' <summary>
    ''' Tracks which state DispJoken1 last applied; it starts False, so the constructor's call
    ''' collapses the group from its designer height.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False               '共有設定の表示非表示に必要

    ''' <summary>
    ''' 更新時に利用
    ''' </summary>
    Private m_cboPrinter(0) As Ctl_GcColorCombo

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    Sub New()
        InitializeComponent()

        ' Collects the message from either a failed init helper or the Catch below; the Finally
        ' shows it, since Exit Sub inside Try still runs Finally.
        Dim strErrMsg As String = ""
        Try

            'ショートカットキーを設定する
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The combo is kept in a one-element array so the 0 To 0 loops in InitPrinter and
            ' btnOk_Click can pair it by index with MDL_DL21_Main.m_iniKeyPrinterNm.
            m_cboPrinter(0) = Me.cboPrinter_Chumon

            '初期処理
            If InitControl(strErrMsg) < 0 Then Exit Sub
            ' InitControl runs before InitPrinter; a negative result from either skips the layout
            ' steps below, and the Finally reports the error text.
            If InitPrinter(strErrMsg) < 0 Then Exit Sub

            'サイズを保持
            m_Height_Joken1 = Me.grpJoken1.Height
            ' The height is captured first because collapsing sets grpJoken1 to 20; e.g. a
            ' 120-high group becomes 20 and everything below it moves up 100.
            Call DispJoken1(m_IsDispJoken1)


            'フォーカス設定
            Me.ActiveControl = Me.txtDenYmdFr

        Catch ex As Exception
            ' GetFrame(0) is the frame of the current method, so the message names this class and,
            ' for the constructor, the method name .ctor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            'エラーがある場合はメッセージを表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks the form as failed to initialize, after the message has been shown.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

#Region "ボタンクリック"
    ''' <summary>
    ''' Escキー押下時処理
    ''' </summary>
    Private Sub FRM_DL21_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'コンボボックスがドロップダウンしていない場合に、Escキー押下で親画面に戻る
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            ' Esc cancels and F5 acts as OK, but only while the form is enabled and the active
            ' control is not an open drop-down, so Esc on an open combo list is left to the combo.
            If Me.Enabled Then
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Both click handlers are called with Nothing arguments, which is harmless
                        ' because neither reads its sender or event args.
                        e.Handled = True
                        Call btnCancel_Click(Nothing, Nothing)
                    Case Keys.F5
                        e.Handled = True
                        Call btnOk_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' OKクリック処理
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Empty means no message to show; ErrCheck reports its own range errors directly and
        ' leaves this empty, so a failed check shows one dialog only.
        Dim strErrMsg As String = ""
        Try
            '項目の再設定
            txtJyuNoTo_Validated(Nothing, Nothing)
            ' The Validated handlers are rerun because OK or F5 may be pressed without leaving the
            ' field; To is padded before From so that From's To-below-From comparison sees both
            ' values at width 9.
            txtJyuNoFr_Validated(Nothing, Nothing)
            txtDenYmdFr_Validated(Nothing, Nothing)

            '範囲チェック
            If ErrCheck(strErrMsg) < 0 Then Exit Sub

            '項目の再設定
            If SetJoken(strErrMsg) < 0 Then Exit Sub

            Dim intCnt As Integer

            ' One pass per element of m_cboPrinter; when nothing is selected the stored INI value
            ' is left as it was.
            For intCnt = 0 To 0
                '印刷の入力された選択項目をINIファイルに保持する
                If m_cboPrinter(intCnt).SelectedItem IsNot Nothing Then
                    ' The section is the form name with 002 replaced by 001 (FRM_DL21_001 for a
                    ' form named FRM_DL21_002), the same section and key InitPrinter reads, so the
                    ' next opening preselects this printer.
                    Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath,
                                            Replace(Me.Name, "002", "001"),
                                            MDL_DL21_Main.m_iniKeyPrinterNm(intCnt),
                                            m_cboPrinter(intCnt).SelectedItem.Text)
                End If
            Next

            ' Reached only after ErrCheck and SetJoken both returned 0 and the printer choice was
            ' saved.
            Call OrderSlipReport.WriteUnyo_Kyoyu()

            ' OK is set before Close so a confirmed run can be told apart from Esc or Cancel,
            ' which close without setting a result.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ｷｬﾝｾﾙクリック処理
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without touching m_Joken or the INI, so edits made in the dialog are discarded.
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Returns 0 when both ranges are ordered; otherwise it focuses the To box, shows its own
    ''' message and returns -255 with PO_ErrMsg left empty. It also trims the free-text filters in
    ''' place, so SetJoken copies trimmed values.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ErrCheck = -255
        Try
            PO_ErrMsg = ""

            '空白を除去
            txtSirskNm.Text = Trim(txtSirskNm.Text)
            txtChokusoNm.Text = Trim(txtChokusoNm.Text)
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            '受注No範囲チェック
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                ' A blank on either side skips the check. This is a plain string comparison, which
                ' orders numbers correctly because the Validated handlers right-align both values
                ' to width 9, e.g. seven spaces plus 99 sorts before six spaces plus 100.
                If txtJyuNoFr.Text > txtJyuNoTo.Text Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If

            '発注日範囲チェック
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' Also compared as text, so the check relies on both date boxes producing their
                ' text in the same format.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("発注日の範囲指定が不正です", "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally

        End Try

    End Function

#Region "初期処理　関連"
    ''' <summary>
    ''' プリンターの初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">メッセージ（I/O)</param>
    ''' <returns>0:成功、-1:失敗、-255:その他エラー</returns>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the loop finishes; an exception leaves it there, with the text in
        ' PO_ErrMsg.
        InitPrinter = -255

        Dim strBuf As String = ""

        Try

            '各プリンターをループ
            Dim cboWork As Ctl_GcColorCombo
            Dim strPrinterListBuf() As String
            Dim strNearPrinter As String

            Dim intLoopCnt As Integer
            Dim idx As Integer

            For intLoopCnt = 0 To 0
                cboWork = m_cboPrinter(intLoopCnt)
                Dim strDefaultPrinter As String = ""
                Dim strIniPrinter As String = ""

                '印刷の選択項目が保持されてるINIファイルを読込プリンター選択項目を行い
                '読込NG（該当プリンターがないなど）の場合は従来のシステムデフォルトプリンター
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath,
                                      Replace(Me.Name, "002", "001"),
                                      MDL_DL21_Main.m_iniKeyPrinterNm(intLoopCnt),
                                      strBuf) = 0 And strBuf <> "" Then
                    ' The INI value is used only when the read returns 0 and gives a non-empty
                    ' string; otherwise strIniPrinter stays empty.
                    strIniPrinter = Trim(strBuf)
                End If

                'ワンパスプリンタであればそのプリンター、なければ、近いプリンターを取得
                strNearPrinter = Com02.Com02_CheckWanPrinter(strIniPrinter, "", False)

                '現在指定されているプリンター一覧を取得
                strPrinterListBuf = FK04.FK04_GetPrinter(strDefaultPrinter)

                ' Each printer name returned is added with the same text as both display and
                ' value.
                For idx = 0 To strPrinterListBuf.Length - 1
                    cboWork.AddList(strPrinterListBuf(idx), strPrinterListBuf(idx))
                Next

                ' A non-empty result from Com02_CheckWanPrinter is selected first; otherwise
                ' strDefaultPrinter is matched, and if that selects nothing the first entry is
                ' taken, so in this branch a non-empty list always ends with a selection.
                If strNearPrinter <> "" Then
                    FK04.FK04_GetComboSelectIndex(cboWork, strNearPrinter, True, 0, 1)   '過去の設定があれば引き継ぐ
                Else
                    FK04.FK04_GetComboSelectIndex(cboWork, strDefaultPrinter, True, 0, 1)
                    If cboWork.SelectedIndex = -1 And cboWork.Items.Count > 0 Then
                        cboWork.SelectedIndex = 0
                    End If
                End If
            Next

            InitPrinter = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally

        End Try
    End Function

    ''' <summary>
    ''' コントロールの初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">メッセージ（I/O)</param>
    ''' <returns>0:成功、-1:失敗、-255:その他エラー</returns>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Copies each m_Joken field into its control; SetJoken is the counterpart that writes the
        ' same fields back.
        InitControl = -255

        Try
            With MDL_DL21_Main.m_Joken

                'コメント
                txtComment.Text = .Comment

                '注文書の単価、金額を印字しない
                chkTyumonInji.Checked = .Chumon_NotPrint_TnkKin

                '集約する
                chkShuyaku.Checked = .SummaryOn

                '数量の小数点以下がすべて0の場合、0表示しない、0表示する
                Select Case .SurInjiDecZero
                    ' Any value other than Zero or Space checks the Nasi radio, so after a save
                    ' through SetJoken such a value comes back as Nasi.
                    Case OrderSlipReport.enmInjiDecimalZero.Zero
                        'ゼロを印字
                        radSurDecInjiZero.Checked = True
                    Case OrderSlipReport.enmInjiDecimalZero.Space
                        'ｽﾍﾟｰｽ埋め
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select

                '単価の小数点以下がすべて0の場合、0表示しない、0表示する
                Select Case .TankaInjiDecZero
                    Case OrderSlipReport.enmInjiDecimalZero.Zero
                        'ゼロを印字
                        radTankaDecInjiZero.Checked = True
                    Case OrderSlipReport.enmInjiDecimalZero.Space
                        'ｽﾍﾟｰｽ埋め
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                '重量の小数点以下がすべて0の場合、0表示しない、0表示する
                Select Case .JurInjiDecZero
                    Case OrderSlipReport.enmInjiDecimalZero.Zero
                        'ゼロを印字
                        radJurDecInjiZero.Checked = True
                    Case OrderSlipReport.enmInjiDecimalZero.Space
                        'ｽﾍﾟｰｽ埋め
                        radJurDecInjiSpace.Checked = True
                    Case Else
                        radJurDecInjiNasi.Checked = True
                End Select

                '商品コードを印字する
                chkInjiHinCd.Checked = .PrintItemCode

                '品名２を印字する
                chkInjiHinNm2.Checked = .PrintItemName2
                ' The caption of the item-name-2 check box comes from FK01.gstrKIKAKU_TITLE rather
                ' than from the designer.
                chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE

                '受注NO：自
                txtJyuNoFr.Text = .OrderNoFrom
                '受注NO：至
                txtJyuNoTo.Text = .OrderNoTo

                '発注日：自
                txtDenYmdFr.Text = .DispatchDateFrom
                '発注日：至
                txtDenYmdTo.Text = .DispatchDateTo
                '仕入先名：含む
                txtSirskNm.Text = .SirskNm_Like
                '直送先名：含む
                txtChokusoNm.Text = .ChokusoNm_Like
                '部課CD
                txtBukaCd.Text = .BukaCd
                ' Each code box gets its text first, so CdCheck runs on the loaded code.
                txtBukaCd.CdCheck()
                '担当者CD
                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()
                '納期：自
                txtNoukiYmdFr.Text = .DeliveryDateFrom
                '納期：至
                txtNoukiYmdTo.Text = .DeliveryDateTo
                '摘要らいく
                txtTekiyo.Text = .Tekiyou_Like
                '商品CD
                txtHinCd.Text = .ItemCode
                txtHinCd.CdCheck()
                '商品名：含む
                txtHinNm.Text = .HinNm_Like
                '件名：含む
                txtKenmei.Text = .Kenmei_Like
                '備考：含む
                txtBikou.Text = .Bikou_Like
                'マーク
                Select Case .Mark
                    Case OrderSlipReport.enmMark.MarkOn
                        radMarkOn.Checked = True
                    Case OrderSlipReport.enmMark.MarkOff
                        radoMarkOff.Checked = True
                    ' Values other than MarkOn or MarkOff select radMarkAll, which SetJoken saves
                    ' as All.
                    Case Else
                        radMarkAll.Checked = True
                End Select
                '入力者CD
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                'ヘッダー内容
                '仕入先CD順ソート
                chkSortSirskCd.Checked = .SortSirskCd

                '即伝時にプレビューを表示する
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn

                '納期を印字する
                chkKoteiInjiNoukiYmd.Checked = .FixedPrintDeliveryDate

            End With
            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '処理なし
        End Try
    End Function

#End Region

    ''' <summary>
    ''' 入力値をフィールドに設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg">メッセージ（I/O)</param>
    ''' <returns>0:成功、-1:失敗、-255:その他エラー</returns>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try

            ' Order numbers are stored untrimmed, keeping the width-9 padding from the Validated
            ' handlers, while dates, codes and text filters are trimmed.
            With MDL_DL21_Main.m_Joken
                'コメント
                .Comment = txtComment.Text

                '注文書の単価、金額を印字しない
                .Chumon_NotPrint_TnkKin = chkTyumonInji.Checked

                '集約する
                .SummaryOn = chkShuyaku.Checked

                '数量の小数点以下がすべて0の場合、0表示しない、0表示する
                Select Case True
                    ' Select Case True takes the first checked radio, and the Else still yields a
                    ' value (Nasi here, All for the mark) even when none is checked.
                    Case radSurDecInjiZero.Checked
                        'ゼロを印字
                        .SurInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        'ｽﾍﾟｰｽ埋め
                        .SurInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Nasi
                End Select

                '単価の小数点以下がすべて0の場合、0表示しない、0表示する
                Select Case True
                    Case radTankaDecInjiZero.Checked
                        'ゼロを印字
                        .TankaInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        'ｽﾍﾟｰｽ埋め
                        .TankaInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Nasi
                End Select

                '重量の小数点以下がすべて0の場合、0表示しない、0表示する
                Select Case True
                    Case radJurDecInjiZero.Checked
                        'ゼロを印字
                        .JurInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Zero
                    Case radJurDecInjiSpace.Checked
                        'ｽﾍﾟｰｽ埋め
                        .JurInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Space
                    Case Else
                        .JurInjiDecZero = OrderSlipReport.enmInjiDecimalZero.Nasi
                End Select

                '商品コードを印字する
                .PrintItemCode = chkInjiHinCd.Checked

                '品名２を印字する
                .PrintItemName2 = chkInjiHinNm2.Checked

                '受注NO：自
                .OrderNoFrom = txtJyuNoFr.Text
                '受注NO：至
                .OrderNoTo = txtJyuNoTo.Text
                '発注日：自
                .DispatchDateFrom = txtDenYmdFr.Text.Trim
                '発注日：至
                .DispatchDateTo = txtDenYmdTo.Text.Trim
                '仕入先名：含む
                .SirskNm_Like = txtSirskNm.Text.Trim()
                '直送先名：含む
                .ChokusoNm_Like = txtChokusoNm.Text.Trim()
                '部課CD
                .BukaCd = txtBukaCd.Text.Trim
                '担当者CD
                .TanCd = txtTantoCd.Text.Trim
                '納期：自
                .DeliveryDateFrom = txtNoukiYmdFr.Text.Trim
                '納期：至
                .DeliveryDateTo = txtNoukiYmdTo.Text.Trim
                '摘要らいく
                .Tekiyou_Like = txtTekiyo.Text.Trim
                '商品CD
                .ItemCode = txtHinCd.Text.Trim
                '商品名：含む
                .HinNm_Like = txtHinNm.Text.Trim()
                '件名：含む
                .Kenmei_Like = txtKenmei.Text.Trim()
                '備考：含む
                .Bikou_Like = txtBikou.Text.Trim()
                'マーク
                Select Case True
                    Case radMarkOn.Checked
                        .Mark = OrderSlipReport.enmMark.MarkOn
                    Case radoMarkOff.Checked
                        .Mark = OrderSlipReport.enmMark.MarkOff
                    Case Else
                        .Mark = OrderSlipReport.enmMark.All
                End Select
                '入力者CD
                .Inpman = txtInpman.Text.Trim()

                'ヘッダー内容
                '仕入先CD順ソート
                .SortSirskCd = chkSortSirskCd.Checked

                '即伝時にプレビューを表示する
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked

                '納期を印字する
                .FixedPrintDeliveryDate = chkKoteiInjiNoukiYmd.Checked
            End With
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name
        Finally
            '処理なし
        End Try
    End Function

    ''' <summary>
    ''' Trims, then right-aligns the order number to 9 characters; e.g. 123 becomes six spaces
    ''' followed by 123, and a blank entry becomes nine spaces.
    ''' </summary>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        Me.txtJyuNoFr.Text = Trim(Me.txtJyuNoFr.Text)
        Me.txtJyuNoFr.Text = String.Format("{0, " & CStr(9) & "}", Me.txtJyuNoFr.Text)

        ' When To sorts below From it is raised to From; an empty To sorts below any padded From,
        ' so it is filled too, e.g. To '' with From '      123' becomes '      123'.
        If Me.txtJyuNoTo.Text < Me.txtJyuNoFr.Text Then
            Me.txtJyuNoTo.Text = Me.txtJyuNoFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Applies the same width-9 padding as the From box, with no range adjustment here.
    ''' </summary>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        Me.txtJyuNoTo.Text = Trim(Me.txtJyuNoTo.Text)
        Me.txtJyuNoTo.Text = String.Format("{0, " & CStr(9) & "}", Me.txtJyuNoTo.Text)
    End Sub

    ''' <summary>
    ''' One handler serves both From date boxes; the sender decides the pair, using the order-date
    ''' boxes when it is txtDenYmdFr and the delivery-date boxes otherwise.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated, txtNoukiYmdFr.Validated

        Dim txtFr As Ctl_GcColorDate
        Dim txtTo As Ctl_GcColorDate

        If CType(sender, Ctl_GcColorDate) Is txtDenYmdFr Then
            txtFr = txtDenYmdFr
            txtTo = txtDenYmdTo

        Else
            txtFr = txtNoukiYmdFr
            txtTo = txtNoukiYmdTo
        End If

        ' Trimmed text is compared as strings; when To sorts below From, an empty To included, To
        ' takes From's text.
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If
    End Sub
    ''' <summary>
    ''' 共有設定欄表示非表示ボタンクリック時
    ''' </summary>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click

        ' Passing the negation keeps the calls alternating, which DispJoken1 needs because it
        ' moves controls relative to where they currently are.
        Call DispJoken1(Not m_IsDispJoken1)

    End Sub

    ''' <summary>
    ''' Collapsing sets grpJoken1 to 20, shrinks the form, and moves grpJoken2-4 and Panel1 up by
    ''' the saved height minus 20; expanding reverses the same offset. Two calls with the same value
    ''' would apply the offset twice.
    ''' </summary>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        ' Example: a saved height of 150 gives an offset of 130, so a collapse moves the lower
        ' controls up 130 and an expand moves them back down 130.
        Dim intIdou As Integer = m_Height_Joken1 - 20

        If PI_IsDisp = True Then
            Me.grpJoken1.Height = m_Height_Joken1
            Me.btnKyouyu.Text = "非表示"
            Me.Height = Me.Height + intIdou

            Me.grpJoken2.Location = New Point(Me.grpJoken2.Location.X, Me.grpJoken2.Location.Y + intIdou)
            Me.grpJoken3.Location = New Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y + intIdou)
            Me.grpJoken4.Location = New Point(Me.grpJoken4.Location.X, Me.grpJoken4.Location.Y + intIdou)
            Me.Panel1.Location = New Point(Me.Panel1.Location.X, Me.Panel1.Location.Y + intIdou)

            m_IsDispJoken1 = True
        Else
            Me.grpJoken1.Height = 20
            Me.btnKyouyu.Text = "表示"
            Me.Height = Me.Height - intIdou

            Me.grpJoken2.Location = New Point(Me.grpJoken2.Location.X, Me.grpJoken2.Location.Y - intIdou)
            Me.grpJoken3.Location = New Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y - intIdou)
            Me.grpJoken4.Location = New Point(Me.grpJoken4.Location.X, Me.grpJoken4.Location.Y - intIdou)
            Me.Panel1.Location = New Point(Me.Panel1.Location.X, Me.Panel1.Location.Y - intIdou)

            m_IsDispJoken1 = False
        End If

    End Sub
End Class
