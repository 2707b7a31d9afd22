''' <summary>
''' Dialog for setting the 見積書 print conditions and choosing its two printers, loading from and
''' saving to MDL_DL01_Main.m_Joken. The constructor fills the screen with InitControl, fills both
''' printer combos with InitPrinter, then collapses the Joken1 group. OK (or F5) first copies
''' 見積日From into an earlier or blank To, then runs ErrCheck and SetJoken. It then saves each
''' selected printer name to the ini section of the sibling "001" form and calls
''' MDL_DL01_001.WriteUnyo_Kyoyu before closing with OK. Cancel (or Esc) closes without writing
''' anything back.
''' </summary>
Public Class FRM_DL01_002

#Region "変数"
    ''' <summary>
    ''' Holds the designer height of grpJoken1, read before the first collapse; DispJoken1 derives
    ''' both the collapsed size and the shift distance from it.
    ''' </summary>
    Private m_Height_Joken1 As Integer                    'Joken1パネルの初期の高さ
    ''' <summary>
    ''' Starts False, so the constructor's DispJoken1 call opens the form with the group collapsed.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False             'Joken1の表示状態
    ''' <summary>
    ''' The index also picks the ini key MDL_DL01_Main.m_iniKeyPrinterNm(i), so element 0 and key 0
    ''' belong together.
    ''' </summary>
    Private m_cboPrinter(1) As Ctl_GcColorCombo           '0：見積書　1：見積書控え用

#End Region

#Region "コンストラクタ"

    Sub New()

        ' この呼び出しはデザイナに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        Try

            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'プリンタコンボをコントロール配列にセット
            m_cboPrinter(0) = cboPrinter_Sei
            ' The array must be filled before InitPrinter, which reaches the combos only through
            ' it.
            m_cboPrinter(1) = cboPrinter_Hikae

            '画面に初期値セット
            If InitControl(strErrMsg) < 0 Then
                ' Exit Sub still runs Finally, which shows any message and sets DialogResult to
                ' Abort.
                Exit Sub
            End If

            'プリンタコンボにセット
            If InitPrinter(strErrMsg) < 0 Then
                Exit Sub
            End If

            'Joken1パネルの実際の高さを保持
            m_Height_Joken1 = grpJoken1.Height
            'Joken1パネル初期表示
            DispJoken1(m_IsDispJoken1)

            '初期フォーカスセット
            Me.ActiveControl = txtDenYmdFr

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the running method, so the message ends with this
            ' class name and the constructor's method name.
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + stk.GetMethod().ReflectedType.ToString + vbCrLf _
                            + stk.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the dialog as failed so the caller can tell a broken setup from a user
                ' cancel.
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

#Region "キーダウン"

    Private Sub FRM_DL01_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'ドロップダウンを開いていなければ
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then

            ' Esc and F5 are acted on only while the form is enabled, and only when no dropdown is
            ' open, so those keys still reach an open dropdown.
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.Escape 'ESCキーが押された場合
                        ' Setting Handled suppresses the beep, and the button handler is called
                        ' directly with Nothing arguments.
                        e.Handled = True 'ビープ音を鳴らさないようにする

                        'キャンセルボタンと同じ
                        btnCancel_Click(Nothing, Nothing)

                    Case Keys.F5 'F5キーが押された場合
                        ' Marked handled so the key goes no further once the OK path has run.
                        e.Handled = True '本当にそこでフォーカスが移動しては困る場合

                        'OKボタンと同じ
                        btnOk_Click(Nothing, Nothing)

                End Select
            End If

        End If

    End Sub

#End Region

#Region "OKボタンクリック" '============================================================================

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""
        Try

            ' Runs the From/To sync before validation, so a blank or earlier To is replaced by
            ' From before ErrCheck compares the two.
            txtDenYmdFr_Validated(Nothing, Nothing)
            If ErrCheck(strErrMsg) < 0 Then
                ' On a range error ErrCheck has already shown its own message and left strErrMsg
                ' empty, so Finally shows no second box.
                Exit Sub
            End If

            If SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If

            'プリンタ名称を共有設定に書き込み
            Dim i As Integer = 0
            For i = 0 To 1
                ' A combo with no selection leaves the value already stored under its key
                ' untouched.
                If m_cboPrinter(i).SelectedItem IsNot Nothing Then
                    ' Replace maps this form's name FRM_DL01_002 to FRM_DL01_001, so printer names
                    ' are kept in that form's ini section.
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                                               Replace(Me.Name, "002", "001"), _
                                               MDL_DL01_Main.m_iniKeyPrinterNm(i), _
                                               m_cboPrinter(i).SelectedItem.Text)
                End If

            Next

            '画面の内容を共有設定に書き込み
            MDL_DL01_001.WriteUnyo_Kyoyu()

            ' This line runs only after SetJoken has copied the screen into m_Joken and
            ' WriteUnyo_Kyoyu has been called.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Exit Sub

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + stk.GetMethod().ReflectedType.ToString + vbCrLf _
                            + stk.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "見積書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "キャンセルボタンクリック" '============================================================================

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without changing m_Joken or the ini file.
        Me.Close()
    End Sub

#End Region

#Region "エラーチェック"
    ''' <summary>
    ''' Returns 0 when the input passes, or -255 when it fails. On an exception the message goes to
    ''' PO_ErrMsg; on a range error the message is shown here and PO_ErrMsg stays empty.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ErrCheck = -255

        Try

            PO_ErrMsg = ""

            ' The four free-text boxes are trimmed in place, so both the screen and SetJoken see
            ' the trimmed text.
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            ' The range is checked only when both ends are filled; a blank end means an open
            ' range.
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' This is a plain text comparison, so the order is right only when both boxes hold
                ' text of the same fixed-width layout.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("見積日の範囲指定が不正です", "見積書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Exit Try skips the success assignment, so the function returns -255.
                    Exit Try
                End If
            End If

            ErrCheck = 0

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + stk.GetMethod().ReflectedType.ToString + vbCrLf _
                            + stk.GetMethod.Name
        End Try

    End Function
#End Region

#Region "プリンタ初期化"
    ''' <summary>
    ''' For each of the two combos, the printer is chosen in this order: the WAN-option printer from
    ''' Com02_CheckWanPrinter (given the user's saved name), then strDefaultPrinter, then the first
    ''' list entry. Returns 0 on success, -255 on an exception.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        InitPrinter = -255

        Dim strErrMsg As String = ""
        Try

            'プリンタコンボにプリンタをセット
            Dim i As Integer = 0
            For i = 0 To 1

                'プリンタコンボへの参照をセット
                Dim cbo As Ctl_GcColorCombo = m_cboPrinter(i)
                ' strErrMsg is reused below as the by-ref output of Com05_IniGet, so it holds the
                ' ini value, not an error.
                Dim strUserPrinter As String = ""
                Dim strDefaultPrinter As String = ""

                'ユーザー設定のプリンタがあれば取得
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                    , Replace(Me.Name, "002", "001") _
                                    , MDL_DL01_Main.m_iniKeyPrinterNm(i) _
                                    , strErrMsg) = 0 _
                            And strErrMsg <> "" Then
                    ' A saved name counts only when the call returns 0 and the value is not blank.
                    strUserPrinter = Trim(strErrMsg)
                End If

                'WANオプションでのプリンタ指定の取得
                Dim strOptionPrinter As String = Com02.Com02_CheckWanPrinter(strUserPrinter, "", False)

                'プリンタ一覧取得
                Dim outPrintList() As String = FK04.FK04_GetPrinter(strDefaultPrinter)

                'プリンタ一覧セット
                Dim l As Integer = 0
                ' Every combo gets the full printer list, with the name used as both display text
                ' and value.
                For l = 0 To outPrintList.Length - 1
                    cbo.AddList(outPrintList(l), outPrintList(l))
                Next

                '初期表示するプリンタの決定
                'プリンタの選択
                If strOptionPrinter <> "" Then
                    ' When the WAN-option printer is given, there is no fallback to the first
                    ' entry here.
                    FK04.FK04_GetComboSelectIndex(cbo, strOptionPrinter, True, 0, 1)
                Else
                    ' The default printer is whatever strDefaultPrinter holds after the
                    ' FK04_GetPrinter call.
                    FK04.FK04_GetComboSelectIndex(cbo, strDefaultPrinter, True, 0, 1)

                    If cbo.SelectedIndex = -1 And cbo.Items.Count > 0 Then
                        ' If the default printer is not in the list, the first printer is
                        ' selected; an empty list leaves no selection.
                        cbo.SelectedIndex = 0
                    End If
                End If

            Next

            InitPrinter = 0

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + stk.GetMethod().ReflectedType.ToString + vbCrLf _
                            + stk.GetMethod.Name

        End Try

    End Function
#End Region

#Region "画面コントロール初期値セット"
    ''' <summary>
    ''' Copies MDL_DL01_Main.m_Joken onto the screen; SetJoken is its reverse. Returns 0 on success,
    ''' -255 on an exception.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        InitControl = -255

        Try

            With MDL_DL01_Main.m_Joken

                '小数点以下が全てのゼロ
                '数量
                Select Case .SurInjiDecZero
                    ' Any value other than Zero or Space shows the Nasi radio, the same value
                    ' SetJoken writes back when neither of the other two is checked.
                    Case MDL_DL01_001.enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case MDL_DL01_001.enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select

                '重量
                Select Case .JurInjiDecZero
                    Case MDL_DL01_001.enmInjiDecimalZero.Zero
                        radJurDecInjiZero.Checked = True
                    Case MDL_DL01_001.enmInjiDecimalZero.Space
                        radJurDecInjiSpace.Checked = True
                    Case Else
                        radJurDecInjiNasi.Checked = True
                End Select

                '単価
                Select Case .TankaInjiDecZero
                    Case MDL_DL01_001.enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case MDL_DL01_001.enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                '商品コード
                chkInjiHinCd.Checked = .InjiHinCd

                '品名2(規格)
                chkInjiHinNm2.Checked = .InjiHinNm2
                ' The checkbox caption comes from the global FK01.gstrKIKAKU_TITLE, not from the
                ' designer.
                chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE

                '区分記載請求書保存方式で印刷する
                chkInjiKubunKisai.Checked = .injiKubunKisai

                'インボイスの登録番号を印刷する
                chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNo

                '見積書(正)をWeb即伝する
                chkWrOn_Mitumori_Sd.Checked = .WrOn_Mitumori_Sd

                '見積日From
                txtDenYmdFr.Text = .DenYmdFr

                '見積日To
                txtDenYmdTo.Text = .DenYmdTo

                '部課
                txtBukaCd.Text = .BukaCd
                ' CdCheck is run on the restored code straight after loading, as it also is for
                ' the other code boxes below.
                txtBukaCd.CdCheck()

                '担当者
                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()

                '摘要を含む
                txtTekiyo.Text = .Tekiyou_Like

                '商品コード
                txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()

                '品名を含む
                txtHinNm.Text = .HinNm_Like

                '件名を含む
                txtKenmei.Text = .Kenmei_Like

                '備考を含む
                txtBikou.Text = .Bikou_Like

                'マーク
                Select Case .Mark
                    Case MDL_DL01_001.enmMark.MarkOn
                        radMarkOn.Checked = True
                    Case MDL_DL01_001.enmMark.MarkOff
                        radoMarkOff.Checked = True
                    ' Unknown values show the All radio, matching SetJoken's Else branch.
                    Case Else
                        radMarkAll.Checked = True
                End Select

                '入力者
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                '即伝時にプレビューを表示する
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn

            End With

            ' This only changes visibility; the checkbox is still loaded above and saved by
            ' SetJoken even while hidden.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                '見積書(正)即伝
                lblWebReport_Sd.Visible = True
                chkWrOn_Mitumori_Sd.Visible = True
            Else
                '見積書(正)即伝
                lblWebReport_Sd.Visible = False
                chkWrOn_Mitumori_Sd.Visible = False
            End If

            InitControl = 0

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + stk.GetMethod().ReflectedType.ToString + vbCrLf _
                            + stk.GetMethod.Name
        End Try

    End Function
#End Region

#Region "条件セット"
    ''' <summary>
    ''' Writes the screen into MDL_DL01_Main.m_Joken, trimming every text value. Returns 0 on
    ''' success, -255 on an exception.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try

            With MDL_DL01_Main.m_Joken

                '小数点以下が全てのゼロ
                '数量
                Select Case True
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Nasi
                End Select

                '重量
                Select Case True
                    Case radJurDecInjiZero.Checked
                        .JurInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Zero
                    Case radJurDecInjiSpace.Checked
                        .JurInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Space
                    Case Else
                        .JurInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Nasi
                End Select

                '単価
                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = MDL_DL01_001.enmInjiDecimalZero.Nasi
                End Select

                '商品コード
                .InjiHinCd = chkInjiHinCd.Checked

                '品名2(規格)
                .InjiHinNm2 = chkInjiHinNm2.Checked

                '区分記載請求書保存方式で印刷する
                .injiKubunKisai = chkInjiKubunKisai.Checked

                'インボイスの登録番号を印刷する
                .injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked

                '見積書(正)をWeb即伝する
                .WrOn_Mitumori_Sd = chkWrOn_Mitumori_Sd.Checked

                '見積日From
                .DenYmdFr = txtDenYmdFr.Text.Trim()

                '見積日To
                .DenYmdTo = txtDenYmdTo.Text.Trim()

                '部課
                .BukaCd = txtBukaCd.Text.Trim()

                '担当者
                .TanCd = txtTantoCd.Text.Trim()

                '摘要を含む
                .Tekiyou_Like = txtTekiyo.Text.Trim()

                '商品コード
                .HinCd = txtHinCd.Text.Trim()

                '品名を含む
                .HinNm_Like = txtHinNm.Text.Trim()

                '件名を含む
                .Kenmei_Like = txtKenmei.Text.Trim()

                '備考を含む
                .Bikou_Like = txtBikou.Text.Trim()

                'マーク
                Select Case True
                    Case radMarkOn.Checked
                        .Mark = MDL_DL01_001.enmMark.MarkOn
                    Case radoMarkOff.Checked
                        .Mark = MDL_DL01_001.enmMark.MarkOff
                    Case Else
                        .Mark = MDL_DL01_001.enmMark.All
                End Select

                '入力者
                .Inpman = txtInpman.Text.Trim()

                '即伝時にプレビューを表示する
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked

            End With

            SetJoken = 0

        Catch ex As Exception
            Dim stk As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                            + stk.GetMethod().ReflectedType.ToString + vbCrLf _
                            + stk.GetMethod.Name
        End Try

    End Function
#End Region


#Region " 日付のチェック"

    ''' <summary>
    ''' A blank To gives "" &lt; From, so To receives From; a blank From never triggers the copy.
    ''' Example: From "x" and To "" leave To as "x".
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated

        Dim txtFrom As Ctl_GcColorDate = txtDenYmdFr
        Dim txtTo As Ctl_GcColorDate = txtDenYmdTo

        If Trim(txtTo.Text) < Trim(txtFrom.Text) Then
            txtTo.Text = txtFrom.Text
        End If

    End Sub

#End Region

#Region "共有設定表示・非表示ボタンクリック"
    ''' <summary>
    ''' Always passes the opposite of the current state, so expand and collapse alternate and the
    ''' layout shifts stay balanced.
    ''' </summary>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click

        DispJoken1(Not m_IsDispJoken1)

    End Sub
#End Region

#Region "共有設定パネルの表示・非表示"
    ''' <summary>
    ''' The layout is moved by deltas, not set to absolute positions, so it relies on alternating
    ''' calls. Example: a designer height of 180 gives a delta of 160. Collapsing sets the group
    ''' height to 20, shrinks the form by 160 and raises grpJoken2–4 and Panel1 by 160; expanding
    ''' reverses each step.
    ''' </summary>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        ' 20 is the collapsed height of grpJoken1, so the difference is exactly the space freed or
        ' needed.
        Dim s32HeightPanelKyouyu As Integer = m_Height_Joken1 - 20

        If PI_IsDisp Then

            'グループボックスの高さを本来の高さに復元
            grpJoken1.Height = m_Height_Joken1

            '表示ボタンの文言を変更
            btnKyouyu.Text = "非表示"

            '画面全体の高さを拡張
            Me.Height = Me.Height + s32HeightPanelKyouyu

            'グループボックスの二段目の位置を下げる
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + s32HeightPanelKyouyu)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + s32HeightPanelKyouyu)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + s32HeightPanelKyouyu)

            'OKキャンセルパネルの位置を下げる
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + s32HeightPanelKyouyu)

            ' The flag is updated last, after the layout change it describes.
            m_IsDispJoken1 = True

        Else

            'グループボックスの高さを非表示状態に小さく
            grpJoken1.Height = 20

            '表示ボタンの文言を変更
            btnKyouyu.Text = "表示"

            '画面全体の高さを縮小
            Me.Height = Me.Height - s32HeightPanelKyouyu

            'グループボックスの二段目の位置を上げる
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - s32HeightPanelKyouyu)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - s32HeightPanelKyouyu)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - s32HeightPanelKyouyu)

            'OKキャンセルパネルの位置を上げる
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - s32HeightPanelKyouyu)

            m_IsDispJoken1 = False

        End If

    End Sub
#End Region

End Class
