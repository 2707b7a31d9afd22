''' <summary>
''' A filter dialog collects customer, supplier, department, staff, product, mark, transaction-type
''' and tax options plus a printer for a report. The constructor copies the current values of
''' m_Joken into the controls through InitControl, then fills the printer list and selects the
''' printer saved in the ini file. OK checks the ranges and the printer, writes the controls back
''' into m_Joken through SetJoken, saves the chosen printer and closes with DialogResult.OK. Escape
''' and F5 route to Cancel and OK. Errors are built into a ByRef or local message string and shown
''' in each Finally block.
''' </summary>
Public Class FRM_LU07_002

#Region "フォームLOAD"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim G_ERR_MSG As String = ""            '例外メッセージ格納
        ' Holds the raw ini value first, then the name returned by Com02_CheckWanPrinter, which
        ' becomes the preferred selection.
        Dim varPrinterName As String = ""

        ' If InitControl fails, Exit Try skips the printer setup, and Finally shows the message
        ' and sets DialogResult to Abort.
        Try
            'ショートカットキー設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1)

            '画面の初期化
            If InitControl(G_ERR_MSG) < 0 Then
                Exit Try
            End If

            Dim strPrinterName As String = ""
            ' The ini section is the form's Name with "002" replaced by "001", so if Name is
            ' FRM_LU07_002 the key is read under FRM_LU07_001. The value is kept only when the
            ' read returns 0 and is non-empty.
            Dim m_varPrinterName As String = ""

            'iniファイル取得
            If COM05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", varPrinterName) = 0 And varPrinterName <> "" Then
                m_varPrinterName = Trim(varPrinterName) '初期値
            End If
            ' Overwriting with m_varPrinterName discards anything COM05_IniGet left in
            ' varPrinterName when the read failed or gave an empty string.
            varPrinterName = m_varPrinterName
            'ネットワークプリンタのドライバインストール確認 2019/01/11
            varPrinterName = Com02_CheckWanPrinter(varPrinterName)

            ' strPrinterName is passed in here and is used later as the fallback selection when no
            ' saved printer name exists.
            Dim lp As String() = FK04_GetPrinter(strPrinterName)
            Dim cnt As Integer
            ' Each printer name is added as both the text and the value of its item.
            For cnt = 0 To lp.Length - 1
                'プリンタの追加
                cboPrinter.AddList(lp(cnt), lp(cnt))
            Next
            ' The saved name takes precedence. Otherwise strPrinterName is tried, and if nothing
            ' matches, the first item is chosen. With an empty list the index stays -1 and the OK
            ' check stops the user.
            If varPrinterName <> "" Then
                FK04_GetComboSelectIndex(cboPrinter, varPrinterName)
            Else
                FK04_GetComboSelectIndex(cboPrinter, strPrinterName)
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = txtTokskCd_F

        Catch ex As Exception
            ' Frame 0 is the executing method, so the message names this class and the
            ' constructor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            G_ERR_MSG = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                        & vbCrLf & st.GetMethod().Name
        Finally
            'エラーが発生した時

            If G_ERR_MSG <> "" Then
                MessageBox.Show(G_ERR_MSG, "日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort signals to the caller that setup failed, even though the form object
                ' already exists.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' キーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU20_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are handled only while the form is enabled and CtlDef.GetCustomControlIsDroppedDown
        ' returns False for the active control. The handlers are called with Nothing because
        ' neither one reads its arguments.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    Call btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    Call btnOk_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' ［OK］押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim G_ERR_MSG As String = ""                '例外メッセージ格納
        Try
#Region "事前に入力内容をチェックする"

            ' -- ★自前での入力チェック★ --
            If Trim(txtTokskCd_F.Text) <> "" And Trim(txtTokskCd_T.Text) <> "" Then  '得意先       
                ' This compares strings, not numbers: with From "20" and To "100", "20" > "100" is
                ' True and the range is rejected. The check runs only when both ends are
                ' non-blank.
                If txtTokskCd_F.Text > txtTokskCd_T.Text Then
                    Me.ActiveControl = txtTokskCd_F
                    MessageBox.Show("得意先の範囲指定が不正です", "日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
            ' -- ★自前での入力チェック★ --
            If Trim(txtSiireCd_F.Text) <> "" And Trim(txtSiireCd_T.Text) <> "" Then  '仕入先       
                If txtSiireCd_F.Text > txtSiireCd_T.Text Then
                    Me.ActiveControl = txtSiireCd_F
                    MessageBox.Show("仕入先の範囲指定が不正です", "日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            ' A printer is required because its name is saved to the ini file after the conditions
            ' are stored.
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

#End Region


            ' m_Joken is updated only after every check passes. If SetJoken fails, the dialog
            ' stays open and Finally shows the error.
            If SetJoken(G_ERR_MSG) < 0 Then
                'エラーが発生した時
                Exit Try
            End If

            ' Writes to the same section and key the constructor reads, so the next opening
            ' preselects this printer.
            COM05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' The caller sees OK only on this path. Closing by Cancel or Escape never calls
            ' SetJoken, so m_Joken keeps its earlier values.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            G_ERR_MSG = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                        & vbCrLf & st.GetMethod().Name
        Finally
            'エラーが発生した時

            If G_ERR_MSG <> "" Then
                MessageBox.Show(G_ERR_MSG, "日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 画面初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' -255 is returned only when an exception skips the Return 0 at the end of the Try block.
        InitControl = -255

        Try


            ' Each code box gets its text from m_Joken and then CdCheck is called on it. The
            ' product-name text is assigned without a CdCheck call.
            With m_Joken
                '得意先(Form)
                Me.txtTokskCd_F.Text = .TokskCdFr
                Me.txtTokskCd_F.CdCheck()
                '得意先(To)
                Me.txtTokskCd_T.Text = .TokskCdTo
                Me.txtTokskCd_T.CdCheck()
                '仕入先(Form)
                Me.txtSiireCd_F.Text = .SirskCdFr
                Me.txtSiireCd_F.CdCheck()
                '仕入先(To)
                Me.txtSiireCd_T.Text = .SirskCdTo
                Me.txtSiireCd_T.CdCheck()

                '部課
                Me.txtBukaCd.Text = .BukaCd
                Me.txtBukaCd.CdCheck()
                '担当者
                Me.txtDenTanto.Text = .TanCd
                Me.txtDenTanto.CdCheck()

                '商品
                Me.txtShohinCd.Text = .HinCd
                Me.txtShohinCd.CdCheck()
                '商品名
                Me.txtHinNm.Text = .Hinmei_Like

                'マーク
                Select Case .Mark
                    ' "0" and "1" select Off and On. Any other value, including the "" that
                    ' SetJoken writes for All, selects All.
                    Case "0"
                        Me.rdoMarkOff.Checked = True
                    Case "1"
                        Me.rdoMarkOn.Checked = True
                    Case Else
                        Me.rdoMarkAll.Checked = True
                End Select

                '取引対象
                Select Case .Torihiki
                    ' Any Torihiki value not listed here falls back to All, which SetJoken writes
                    ' back as enmJokenTorihiki.All.
                    Case enmJokenTorihiki.Kake
                        radTorihikiKake.Checked = True
                    Case enmJokenTorihiki.Cash
                        radTorihikiCash.Checked = True
                    Case enmJokenTorihiki.Mae
                        radTorihikiMae.Checked = True
                    Case Else
                        radTorihikiAll.Checked = True
                End Select


                '消費税
                Me.chkTax.Checked = .Zeikomi
                ' Row tax is kept only when tax-inclusive is on. When it is off, the row-tax box
                ' is cleared and disabled, matching what chkTax_CheckedChanged does.
                If chkTax.Checked = False Then
                    chkRowTax.Checked = False
                Else
                    chkRowTax.Checked = .GyoZei
                End If
                If chkTax.Checked = False Then
                    chkRowTax.Checked = False
                    chkRowTax.Enabled = False
                End If

            End With

            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                        & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データのセット
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' The same -255 convention as InitControl applies. Callers test only for a value below 0.
        SetJoken = -255
        Try
            ' Every code is stored trimmed, so a blank box becomes an empty string in m_Joken.
            With m_Joken

                '得意先(Form)
                .TokskCdFr = txtTokskCd_F.Text.Trim
                '得意先(To)
                .TokskCdTo = txtTokskCd_T.Text.Trim
                '仕入先(Form)
                .SirskCdFr = txtSiireCd_F.Text.Trim
                '仕入先(To)
                .SirskCdTo = txtSiireCd_T.Text.Trim
                .BukaCd = Me.txtBukaCd.Text.Trim
                .TanCd = Me.txtDenTanto.Text.Trim
                '商品
                .HinCd = Me.txtShohinCd.Text.Trim
                '商品名
                .Hinmei_Like = Me.txtHinNm.Text.Trim

                'マーク
                If rdoMarkAll.Checked = True Then
                    ' "" stands for All, and InitControl maps it back to rdoMarkAll on the next
                    ' load.
                    .Mark = ""
                ElseIf rdoMarkOn.Checked = True Then
                    .Mark = "1"
                ElseIf rdoMarkOff.Checked = True Then
                    .Mark = "0"
                End If

                '取引対象
                Select Case True
                    ' Select Case True takes the first checked button. If none is checked, All is
                    ' stored.
                    Case radTorihikiKake.Checked
                        .Torihiki = enmJokenTorihiki.Kake
                    Case radTorihikiCash.Checked
                        .Torihiki = enmJokenTorihiki.Cash
                    Case radTorihikiMae.Checked
                        .Torihiki = enmJokenTorihiki.Mae
                    Case Else
                        .Torihiki = enmJokenTorihiki.All
                End Select

                '消費税
                .Zeikomi = chkTax.Checked
                ' This is False whenever chkTax is unchecked, because chkTax_CheckedChanged clears
                ' the row-tax box in that case.
                .GyoZei = chkRowTax.Checked

            End With

            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString _
                        & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 得意先(単一)Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_F_Validated(sender As Object, e As EventArgs) Handles txtTokskCd_F.Validated
        ' Uses the same string order as the OK check. A blank To is less than any non-blank From,
        ' so From "500" with To "" copies "500" into To. From "200" with To "1000" also copies,
        ' because "1000" < "200" as strings. The name label is copied along with the code.
        If Trim(txtTokskCd_T.Text) < Trim(txtTokskCd_F.Text) Then
            txtTokskCd_T.Text = txtTokskCd_F.Text
            lblTokskNm_T.Text = lblTokskNm_F.Text
        End If
    End Sub

    ''' <summary>
    ''' 仕入先(単一)Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSirskCd_F_Validated(sender As Object, e As EventArgs) Handles txtSiireCd_F.Validated
        ' Same rule for the supplier range: To takes the From code and its name label when To
        ' sorts below From.
        If Trim(txtSiireCd_T.Text) < Trim(txtSiireCd_F.Text) Then
            txtSiireCd_T.Text = txtSiireCd_F.Text
            lblSiireNm_T.Text = lblSiireNm_F.Text
        End If
    End Sub

    ''' <summary>
    ''' 税込チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkTax_CheckedChanged(sender As Object, e As EventArgs) Handles chkTax.CheckedChanged

        ' Checking the box only re-enables row tax and does not restore its earlier state.
        ' Unchecking it clears row tax before disabling it.
        If chkTax.Checked = True Then
            chkRowTax.Enabled = True
        Else
            chkRowTax.Checked = False
            chkRowTax.Enabled = False
        End If
    End Sub

#End Region
End Class
