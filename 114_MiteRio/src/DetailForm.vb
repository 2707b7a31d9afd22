' A dialog edits the shared print conditions in MDL_DL11_Main.m_Joken and picks a printer for each
' of four outputs. The constructor loads the controls from m_Joken, fills the four printer combos
' from the ini file, and then collapses the first condition group. OK, by button or F5, pads the
' order-number range, validates it, and copies every control back into m_Joken. It then writes the
' printer names to the ini section whose name has "002" replaced by "001", calls
' SalesPrintData.WriteUnyo_Kyoyu, and closes with DialogResult OK. Each helper returns 0 on
' success and -255 on failure, passing its error text out ByRef to the caller, which shows it.
Option Explicit On

Public Class DetailForm

    ''' <summary>
    ''' Holds the expanded height of grpJoken1. It is read in the constructor before the first
    ''' DispJoken1 call shrinks the group, and DispJoken1 then uses it both as the height to restore
    ''' and as the base of the shift amount.
    ''' </summary>
    Private m_Height_Joken1 As Integer      '条件１のフルの高さ
    ''' <summary>
    ''' Starts False, so the constructor's DispJoken1 call collapses the group. After that, only
    ''' DispJoken1 changes it, keeping it in step with the real layout.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False   '条件１を表示するかどうか
    ''' <summary>
    ''' The four printer combos. Index i pairs with ini key MDL_DL11_Main.m_iniKeyPrinterNm(i) in
    ''' both InitPrinter and btnOk_Click.
    ''' </summary>
    Private m_cboPrinter(3) As Ctl_GcColorCombo

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' Any non-empty text left here when Finally runs shows a message box and marks the form
        ' Abort. Helpers report failure by filling it through their ByRef parameter.
        Dim strErrMsg As String = ""

        Try

            '短縮キー取得
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'プリンタ一コンボボックスセット
            m_cboPrinter(0) = Me.cboPrinter_Nouhin
            ' The order of these assignments fixes which ini key each combo reads and writes.
            ' Reordering them would swap the saved printers between outputs.
            m_cboPrinter(1) = Me.cboPrinter_NouhinHikae
            m_cboPrinter(2) = Me.cboPrinter_Seikyu
            m_cboPrinter(3) = Me.cboPrinter_3ren

            ' Exit Sub inside Try still runs Finally, so the helper's error text is shown and
            ' DialogResult becomes Abort before the constructor returns.
            If Me.InitControl(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' InitPrinter walks m_cboPrinter, so the array must be filled before this call.
            If Me.InitPrinter(strErrMsg) < 0 Then
                Exit Sub
            End If

            'Panel1の初期化
            Me.m_Height_Joken1 = Me.grpJoken1.Height
            ' The height must be captured on the line above before this call. Because
            ' m_IsDispJoken1 starts False, this call shrinks grpJoken1 to 20 and pulls the later
            ' groups up.
            Me.DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = Me.txtJyuNoFr

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            ' Builds the message from the exception text, then the declaring type and name taken
            ' from stack frame 0, which is this method. The other catch blocks in this form use
            ' the same pattern.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Sets DialogResult to Abort so that a failed setup can be told apart from a
                ' completed OK.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キー操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_DL11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a custom control's dropdown is open, or the form is disabled, F5 and Escape are
        ' left alone so the dropdown can use them.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True OrElse Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.F5
                e.Handled = True
                ' F5 acts as the OK button. Passing Nothing is harmless because btnOk_Click never
                ' reads its arguments.
                btnOk_Click(Nothing, Nothing)

            Case Keys.Escape
                e.Handled = True
                ' Escape closes the form without SetJoken or any ini write, so m_Joken and the
                ' saved printers stay as they were.
                btnCancel_Click(Nothing, Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' OKボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try

            ' Both Validated handlers are run directly so the range is padded even if focus never
            ' left the boxes. From runs first because it may copy its value into To, which To's
            ' handler then pads again.
            Me.txtJyuNoFr_Validated(Nothing, Nothing)
            Me.txtJyuNoTo_Validated(Nothing, Nothing)

            ' A range error is shown inside ErrCheck and leaves strErrMsg empty, so Finally adds
            ' no second message and the form stays open for correction.
            If Me.ErrCheck(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' Writes the controls into m_Joken. This must come before WriteUnyo_Kyoyu so that the
            ' call sees the new values.
            If Me.SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' Me.Name is "FRM_DL11_002", so these values go under the "FRM_DL11_001" section.
            ' m_Joken has already been updated by SetJoken at this point. A combo with nothing
            ' selected (no printer listed) leaves its printer name unwritten.
            If Me.cboPrinter_Nouhin.SelectedItem IsNot Nothing Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter_Nouhin.SelectedItem.Text)
            End If

            'それぞれのプリンタ名を書き込み
            For i As Integer = 0 To 3
                ' A combo with no selected item writes nothing, and any earlier value under that
                ' key is left in place.
                If m_cboPrinter(i).SelectedItem IsNot Nothing Then
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), MDL_DL11_Main.m_iniKeyPrinterNm(i), m_cboPrinter(i).SelectedItem.Text)
                End If
            Next

            ' Runs only after every ini write has succeeded. An exception before this point skips
            ' it and keeps the form open.
            Call SalesPrintData.WriteUnyo_Kyoyu()    '共通ファイルに書き込み

            ' DialogResult is set before Close so the caller receives OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' DialogResult is not set here, and nothing is saved.
        Me.Close()

    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">O  :エラーメッセージ</param>
    ''' <returns>0:正常、0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255, so any Exit Function or exception returns an error. Only reaching the
        ' end sets 0.
        ErrCheck = -255

        Try

            PO_ErrMsg = ""

            ' The trimmed text is written back into each box, so the user sees the values that
            ' will be saved.
            Me.txtTokskNm.Text = Trim(Me.txtTokskNm.Text)       '得意先名
            Me.txtNonyuNm.Text = Trim(Me.txtNonyuNm.Text)       '納入先名
            Me.txtTokskTno.Text = Trim(Me.txtTokskTno.Text)     '先方注文No
            Me.txtTekiyo.Text = Trim(Me.txtTekiyo.Text)         '摘要文
            Me.txtHinNm.Text = Trim(Me.txtHinNm.Text)           '商品名
            Me.txtKenmei.Text = Trim(Me.txtKenmei.Text)         '件名
            Me.txtBikou.Text = Trim(Me.txtBikou.Text)           '備考


            ' The range is compared only when both ends are filled. Trim is needed because an
            ' empty box has already been padded to nine spaces by its Validated handler.
            If Trim(Me.txtJyuNoFr.Text) <> "" And Trim(Me.txtJyuNoTo.Text) <> "" Then
                ' This is an ordinal string comparison, and it matches numeric order only because
                ' both values are right-aligned to width 9. Example: "     1200" against "
                ' 500" differs first at the sixth character, '1' against ' ', so From is greater
                ' and the error is raised. Unpadded, "1200" would compare less than "500".
                If Me.txtJyuNoFr.Text > Me.txtJyuNoTo.Text Then
                    Me.ActiveControl = Me.txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The message has already been shown and focus moved to the To box. The
                    ' function leaves PO_ErrMsg empty and returns -255.
                    Exit Function
                End If
            End If


            ErrCheck = 0

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' プリンター関連の条件のコンボボックス初期化
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 unless all four combos finish without an exception.
        InitPrinter = -255
        Dim strRet As String = ""

        Try

            For i As Integer = 0 To 3

                Dim cboControl As Ctl_GcColorCombo = m_cboPrinter(i)
                Dim selPrinterIni As String = ""
                Dim defaultPrinter As String = ""

                'プリンタ名を取得
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), MDL_DL11_Main.m_iniKeyPrinterNm(i), strRet) = 0 And strRet <> "" Then
                    selPrinterIni = Trim(strRet)
                End If

                Dim selPrinter As String
                Dim printerList As String()

                'wanファイルに書かれているかチェック
                selPrinter = Com02.Com02_CheckWanPrinter(selPrinterIni, "", False)

                ' defaultPrinter is passed to FK04_GetPrinter and then used as the selection
                ' fallback when selPrinter is empty.
                printerList = FK04.FK04_GetPrinter(defaultPrinter)
                For index As Integer = 0 To printerList.Length - 1
                    ' Items are appended without clearing the combo first, so this runs once per
                    ' form, from the constructor.
                    cboControl.AddList(printerList(index), printerList(index))
                Next

                If selPrinter <> "" Then
                    FK04.FK04_GetComboSelectIndex(CObj(cboControl), selPrinter, True, 0, 1)
                Else
                    FK04.FK04_GetComboSelectIndex(CObj(cboControl), defaultPrinter, True, 0, 1)

                    ' If the default cannot be matched, the first listed printer is selected. An
                    ' empty list leaves no selection, and btnOk_Click then writes nothing for that
                    ' combo.
                    If cboControl.SelectedIndex = -1 And cboControl.Items.Count > 0 Then
                        cboControl.SelectedIndex = 0
                    End If
                End If
            Next

            InitPrinter = 0

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 初期表示セット
    ''' </summary>
    ''' <param name="PO_ErrMsg">O  :エラーメッセージ</param>
    ''' <returns>0:正常、0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        InitControl = -255

        Try

            ' This is the reverse of SetJoken: each m_Joken field sets one control. Enum values
            ' that match no case fall to the "none" or "all" radio button.
            With MDL_DL11_Main.m_Joken
                '数量小数点印字指定
                Select Case .SurInjiDecZero
                    Case SalesPrintData.enmInjiDecimalZero.Zero
                        Me.radSurDecInjiZero.Checked = True
                    Case SalesPrintData.enmInjiDecimalZero.Space
                        Me.radSurDecInjiSpace.Checked = True
                    Case Else
                        Me.radSurDecInjiNasi.Checked = True
                End Select

                '重さ小数点印字指定
                Select Case .JurInjiDecZero
                    Case SalesPrintData.enmInjiDecimalZero.Zero
                        Me.radJurDecInjiZero.Checked = True
                    Case SalesPrintData.enmInjiDecimalZero.Space
                        Me.radJurDecInjiSpace.Checked = True
                    Case Else
                        Me.radJurDecInjiNasi.Checked = True
                End Select

                '単価
                Select Case .TankaInjiDecZero
                    Case SalesPrintData.enmInjiDecimalZero.Zero
                        Me.radTankaDecInjiZero.Checked = True
                    Case SalesPrintData.enmInjiDecimalZero.Space
                        Me.radTankaDecInjiSpace.Checked = True
                    Case Else
                        Me.radTankaDecInjiNasi.Checked = True
                End Select

                '商品コード印字する
                Me.chkInjiHinCd.Checked = .InjiHinCd

                '品名２印字する
                Me.chkInjiHinNm2.Checked = .InjiHinNm2

                ' Only the caption of the check box changes here; its checked state comes from
                ' .InjiHinNm2.
                Me.chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE

                '区分記載請求書等保存方式で印刷する
                Me.chkInjiKubunKisai.Checked = .injiKubunKisai

                '登録番号を印刷する
                Me.chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNo


                '納品書を表示する
                Me.chkWrOn_Nouhin.Checked = .WrOn_Nouhin

                '納品書（控）を表示する
                Me.chkWrOn_NouhinHikae.Checked = .WrOn_NouhinHikae

                '請求書を表示する
                Me.chkWrOn_Seikyu.Checked = .WrOn_Seikyu

                '３連形式を表示する
                Me.chkWrOn_3ren.Checked = .WrOn_3ren

                '納品書を表示する
                Me.chkWrOn_Nouhin_Sd.Checked = .WrOn_Nouhin_Sd

                '納品書（控）を表示する
                Me.chkWrOn_NouhinHikae_Sd.Checked = .WrOn_NouhinHikae_Sd

                '請求書を表示する
                Me.chkWrOn_Seikyu_Sd.Checked = .WrOn_Seikyu_Sd

                '３連形式を表示する
                Me.chkWrOn_3ren_Sd.Checked = .WrOn_3ren_Sd

                '受注No
                Me.txtJyuNoFr.Text = .JyuNoFr
                ' The range values are loaded as stored. They are padded again only when
                ' validation or OK runs.
                Me.txtJyuNoTo.Text = .JyuNoTo

                '得意先名
                Me.txtTokskNm.Text = .TokskNm_Like
                '納入先コード
                Me.txtNonyuCd.Text = .NounyuCd
                Me.txtNonyuCd.CdCheck()
                '納入先名
                Me.txtNonyuNm.Text = .NounyuNm_Like

                '部課
                Me.txtBukaCd.Text = .BukaCd
                Me.txtBukaCd.CdCheck()
                '担当者
                Me.txtTantoCd.Text = .TanCd
                Me.txtTantoCd.CdCheck()
                '摘要文
                Me.txtTekiyo.Text = .Tekiyou_Like
                '先方注文No
                Me.txtTokskTno.Text = .TokskTno_Like
                '商品コード
                Me.txtHinCd.Text = .HinCd
                Me.txtHinCd.CdCheck()
                '品名
                Me.txtHinNm.Text = .HinNm_Like
                '件名
                Me.txtKenmei.Text = .Kenmei_Like
                '備考
                Me.txtBikou.Text = .Bikou_Like


                'マーク
                Select Case .Mark
                    Case SalesPrintData.enmMark.MarkOn
                        Me.radMarkOn.Checked = True
                    Case SalesPrintData.enmMark.MarkOff
                        Me.radoMarkOff.Checked = True
                    Case Else
                        Me.radMarkAll.Checked = True
                End Select

                '入力者
                Me.txtInpman.Text = .Inpman
                Me.txtInpman.CdCheck()

                '宛先を納入先で印字する
                Me.chkPrintAtesaki.Checked = .printAtesaki
                '金額を印字する
                Me.chkPrintKin.Checked = .printKin
                '売上日を印字する
                Me.chkPrintDenYmd.Checked = .printDenYmd

                '得意先コード順
                Me.chkSortTokskCd.Checked = .SortTokskCd
                '即伝時にプレビューを表示する
                Me.chkSokudenPreviewOn.Checked = .SokudenPreviewOn

                'WebReport対象
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    ' The WebReport check boxes are shown only when the WebReport option is Ari.
                    ' Hidden boxes still keep their loaded values, and SetJoken saves them.
                    Me.lblWebReport.Visible = True
                    Me.chkWrOn_Nouhin.Visible = True
                    Me.chkWrOn_NouhinHikae.Visible = True
                    Me.chkWrOn_Seikyu.Visible = True
                    Me.chkWrOn_3ren.Visible = True

                    Me.lblWebReport_Sd.Visible = True
                    Me.chkWrOn_Nouhin_Sd.Visible = True
                    Me.chkWrOn_NouhinHikae_Sd.Visible = True
                    Me.chkWrOn_Seikyu_Sd.Visible = True
                    Me.chkWrOn_3ren_Sd.Visible = True
                Else
                    Me.lblWebReport.Visible = False
                    Me.chkWrOn_Nouhin.Visible = False
                    Me.chkWrOn_NouhinHikae.Visible = False
                    Me.chkWrOn_Seikyu.Visible = False
                    Me.chkWrOn_3ren.Visible = False

                    Me.lblWebReport_Sd.Visible = False
                    Me.chkWrOn_Nouhin_Sd.Visible = False
                    Me.chkWrOn_NouhinHikae_Sd.Visible = False
                    Me.chkWrOn_Seikyu_Sd.Visible = False
                    Me.chkWrOn_3ren_Sd.Visible = False
                End If

            End With

            InitControl = 0

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 条件をセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">O  :エラーメッセージ</param>
    ''' <returns>0:正常、0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 unless every field is copied without an exception.
        SetJoken = -255

        Try

            With MDL_DL11_Main.m_Joken

                '数量小数点印字指定
                Select Case True
                    ' Select Case True takes the first checked radio button. If none is checked,
                    ' the result is Nasi here, and All for the mark below.
                    Case Me.radSurDecInjiZero.Checked
                        .SurInjiDecZero = SalesPrintData.enmInjiDecimalZero.Zero
                    Case Me.radSurDecInjiSpace.Checked
                        .SurInjiDecZero = SalesPrintData.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = SalesPrintData.enmInjiDecimalZero.Nasi
                End Select

                '重さ小数点印字指定
                Select Case True
                    Case Me.radJurDecInjiZero.Checked
                        .JurInjiDecZero = SalesPrintData.enmInjiDecimalZero.Zero
                    Case Me.radJurDecInjiSpace.Checked
                        .JurInjiDecZero = SalesPrintData.enmInjiDecimalZero.Space
                    Case Else
                        .JurInjiDecZero = SalesPrintData.enmInjiDecimalZero.Nasi
                End Select

                '単価
                Select Case True
                    Case Me.radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = SalesPrintData.enmInjiDecimalZero.Zero
                    Case Me.radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = SalesPrintData.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = SalesPrintData.enmInjiDecimalZero.Nasi
                End Select

                '商品コード印字する
                .InjiHinCd = Me.chkInjiHinCd.Checked

                '品名２印字する
                .InjiHinNm2 = Me.chkInjiHinNm2.Checked


                '区分記載請求書等保存方式で印刷する
                .injiKubunKisai = Me.chkInjiKubunKisai.Checked

                '登録番号を印刷する
                .injiTaxInvoiceNo = Me.chkInjiTaxInvoiceNo.Checked


                'WebReport対象
                .WrOn_Nouhin = Me.chkWrOn_Nouhin.Checked
                .WrOn_NouhinHikae = Me.chkWrOn_NouhinHikae.Checked
                .WrOn_Seikyu = Me.chkWrOn_Seikyu.Checked
                .WrOn_3ren = Me.chkWrOn_3ren.Checked
                'WebReport対象(即伝)
                .WrOn_Nouhin_Sd = Me.chkWrOn_Nouhin_Sd.Checked
                .WrOn_NouhinHikae_Sd = Me.chkWrOn_NouhinHikae_Sd.Checked
                .WrOn_Seikyu_Sd = Me.chkWrOn_Seikyu_Sd.Checked
                .WrOn_3ren_Sd = Me.chkWrOn_3ren_Sd.Checked


                '受注No
                .JyuNoFr = Me.txtJyuNoFr.Text
                ' Both range values are saved exactly as padded to width 9, without Trim, unlike
                ' the text fields below.
                .JyuNoTo = Me.txtJyuNoTo.Text

                '得意先名
                .TokskNm_Like = Me.txtTokskNm.Text.Trim
                '納入先コード
                .NounyuCd = Me.txtNonyuCd.Text.Trim
                '納入先名
                .NounyuNm_Like = Me.txtNonyuNm.Text.Trim

                '部課
                .BukaCd = Me.txtBukaCd.Text.Trim
                '担当者
                .TanCd = Me.txtTantoCd.Text.Trim
                '摘要文
                .Tekiyou_Like = Me.txtTekiyo.Text.Trim
                '先方注文No
                .TokskTno_Like = Me.txtTokskTno.Text.Trim
                '商品コード
                .HinCd = Me.txtHinCd.Text.Trim
                '品名
                .HinNm_Like = Me.txtHinNm.Text.Trim
                '件名
                .Kenmei_Like = Me.txtKenmei.Text.Trim
                '備考
                .Bikou_Like = Me.txtBikou.Text.Trim


                'マーク
                Select Case True
                    ' Maps back to the same three enum values that InitControl reads.
                    Case Me.radMarkOn.Checked
                        .Mark = SalesPrintData.enmMark.MarkOn
                    Case Me.radoMarkOff.Checked
                        .Mark = SalesPrintData.enmMark.MarkOff
                    Case Else
                        .Mark = SalesPrintData.enmMark.All
                End Select

                '入力者
                .Inpman = Me.txtInpman.Text.Trim


                '宛先を納入先で印字する
                .printAtesaki = Me.chkPrintAtesaki.Checked
                '金額を印字する
                .printKin = Me.chkPrintKin.Checked
                '売上日を印字する
                .printDenYmd = Me.chkPrintDenYmd.Checked

                '得意先コード順
                .SortTokskCd = Me.chkSortTokskCd.Checked
                '即伝時にプレビューを表示する
                .SokudenPreviewOn = Me.chkSokudenPreviewOn.Checked
            End With

            SetJoken = 0

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        End Try

    End Function

    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        Me.txtJyuNoFr.Text = Trim(Me.txtJyuNoFr.Text)
        ' Right-aligns the text to width 9 with the "{0, 9}" composite format. "123" becomes six
        ' spaces plus "123", and an empty box becomes nine spaces.
        Me.txtJyuNoFr.Text = String.Format("{0, " & CStr(9) & "}", Me.txtJyuNoFr.Text)
        ' If To sorts below From, it is raised to match From. An empty or blank To, such as nine
        ' spaces against "      123", therefore takes From's value.
        If Me.txtJyuNoTo.Text < Me.txtJyuNoFr.Text Then
            Me.txtJyuNoTo.Text = Me.txtJyuNoFr.Text
        End If
    End Sub

    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        Me.txtJyuNoTo.Text = Trim(Me.txtJyuNoTo.Text)
        ' Padding only: this handler never changes From, so a To below From is caught later by
        ' ErrCheck.
        Me.txtJyuNoTo.Text = String.Format("{0, " & CStr(9) & "}", Me.txtJyuNoTo.Text)
    End Sub

    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' Toggles the group relative to its current state, which m_IsDispJoken1 tracks.
        Call Me.DispJoken1(Not m_IsDispJoken1)
    End Sub

    ''' <summary>
    ''' Moves grpJoken2 to grpJoken4 and Panel1 by the same amount the form's height changes.
    ''' Because it shifts by a fixed delta, each call must flip the state; a call with the current
    ''' state would shift the layout twice. Example: a full height of 180 gives h = 160, so
    ''' collapsing shrinks the group to 20, the form by 160, and raises the groups by 160.
    ''' </summary>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        '条件１が表示されている場合と、非表示の場合のパネル負担
        Dim h As Integer = Me.m_Height_Joken1 - 20

        If PI_IsDisp = True Then
            Me.grpJoken1.Height = Me.m_Height_Joken1
            Me.btnKyouyu.Text = "非表示"
            Me.Height += h
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + h)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + h)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + h)
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + h)
            Me.m_IsDispJoken1 = True
        Else
            ' 20 is the collapsed height. It is also the 20 subtracted when h is computed, so
            ' expanding and then collapsing returns to the same layout.
            Me.grpJoken1.Height = 20
            Me.btnKyouyu.Text = "表示"
            Me.Height -= h
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - h)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - h)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - h)
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - h)
            Me.m_IsDispJoken1 = False
        End If
    End Sub

    ''' <summary>
    ''' 区分記載請求書等保存方式がチェックされた場合、印刷区分を非活性にする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkInjiKubunKisai_CheckedChanged(sender As Object, e As EventArgs) Handles chkInjiKubunKisai.CheckedChanged

        Dim strErrMsg As String = ""

        Try

            ' Both branches leave chkPrintKin checked; only Enabled differs. Unchecking this box
            ' therefore also re-checks the amount box. In InitControl this fires only when the
            ' stored flag is True, and the later load of .printKin still sets the checked state.
            If Me.chkInjiKubunKisai.Checked = True Then

                Me.chkPrintKin.Checked = True
                Me.chkPrintKin.Enabled = False

            Else

                Me.chkPrintKin.Checked = True
                Me.chkPrintKin.Enabled = True

            End If

        Catch ex As Exception
            Dim st2 As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st2.GetMethod.ReflectedType.ToString & vbCrLf & st2.GetMethod.Name
        Finally
            ' An exception here shows its message and sets DialogResult to Abort.
            If strErrMsg <> "" Then
                'メッセージを表示
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '強制終了
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

End Class
