' Dialog for editing report print conditions and choosing a printer. The constructor copies the
' current conditions from m_Joken into the controls through InitControl, fills the printer combo,
' and preselects the printer saved in the INI file. On OK, from the button or F5, SetJoken writes
' the controls back into m_Joken, the chosen printer is saved under the same INI key, and the form
' closes with DialogResult OK. The CheckedChanged and Validated handlers keep the completion
' checkbox, its date range and the from/to pairs consistent while the user edits.
Option Strict On
Option Explicit On
Option Infer Off

Imports MiteRio.CtlDef
Imports MiteRio.FK01
Imports MiteRio.MDL_LU51_001
Imports GrapeCity.Win.Editors

Public Class FRM_LU51_002
    ' 
    ' 項目   : 受注No別原価表の印刷設定
    ' 
    ' 履歴   : 2018.08.10 Mod FK用に修正
    ' 
    '========================================================
    '  処理概要：コンストラクタ（初期処理）
    '  返り  値：Nothing
    '========================================================
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' strMsg collects error text from this constructor and from InitControl; the Finally block
        ' shows it and marks the dialog as aborted.
        Dim strMsg As String = ""
        ' strErr is the output buffer that Com05_IniGet fills with the stored printer name read
        ' below.
        Dim strErr As String = ""

        Try
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

            '画面項目初期値取得
            If InitControl(strMsg) < 0 Then
                ' Exit Sub still runs Finally, so InitControl's message is shown and DialogResult
                ' becomes Abort; the printer combo stays empty.
                Exit Sub
            End If

            '前回使用プリンタ取得
            Dim strDefaultPrinerName As String = ""
            Dim strZenkaiPrinterName As String = ""
            ' The section is this form's name with "002" replaced by "001" (FRM_LU51_001). The
            ' value is used only when the call returns 0 and the text is non-empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                  Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strErr) = 0 And _
                    strErr <> "" Then
                strZenkaiPrinterName = Trim(strErr)
            End If

            Dim strWanPrinterName As String = ""
            Dim isWanPrinterFind As Boolean = False
            ' A non-empty name returned here takes priority over the default printer when the
            ' combo selection is made below.
            strWanPrinterName = Com02.Com02_CheckWanPrinter(strZenkaiPrinterName, strWanPrinterName, isWanPrinterFind)
            Dim arrPrinterName() As String = FK04.FK04_GetPrinter(strDefaultPrinerName)
            Dim s As Integer
            ' Each printer name serves as both the display text and the value of its combo item.
            For s = 0 To arrPrinterName.Length - 1
                Me.cboPrinter.AddList(arrPrinterName(s), arrPrinterName(s))
            Next
            If strWanPrinterName <> "" Then
                ' The extra parentheses pass the combo reference by value, so the method can
                ' change its selection but cannot replace the field itself.
                FK04.FK04_GetComboSelectIndex((cboPrinter), strWanPrinterName, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex((cboPrinter), strDefaultPrinerName, True, 0, 1)
                ' If no item matched the default name, the first printer is selected. With an
                ' empty list, SelectedIndex stays -1 and OK will ask for a printer.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '最初のフォーカス
            Me.ActiveControl = pnlData

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & _
                       sf.GetMethod.ReflectedType.ToString() & vbNewLine & _
                       sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "受注No別原価表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when an error message exists, so a successful constructor
                ' leaves DialogResult untouched.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームキー押下(KeyDown)イベントハンドラー
    ''' </summary>
    Private Sub FRM_LU51_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Form-level keys are ignored while the active control's list is dropped down, so Escape
        ' and F5 do not cancel or confirm the dialog in that state.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        ' The button handlers are called directly with Nothing arguments, which neither of them
        ' reads. F5 follows the full OK path, including validation.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select

    End Sub


    '========================================================
    '  処理概要：条件を保持して画面を閉じる
    '========================================================
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""

        Try
            ' Conditions are written into m_Joken before the printer check. A blank printer
            ' therefore keeps the form open but leaves the edited conditions already stored.
            If SetJoken(strMsg) < 0 Then
                Exit Sub
            End If

            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "受注No別原価表",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'プリンタ情報を保持
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                                      Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", _
                                      cboPrinter.SelectedItem.Text)
            ' Only this path sets DialogResult OK, and it does so after the printer has been saved
            ' under the same section and key the constructor reads.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & _
                       sf.GetMethod.ReflectedType.ToString() & vbNewLine & _
                       sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "受注No別原価表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    '========================================================
    '  処理概要：画面を閉じる
    '========================================================
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel writes nothing to m_Joken or the INI file, so any edits that SetJoken has not
        ' already stored are discarded.
        Me.Close()
    End Sub


#Region "関数"

    '========================================================
    '  処理概要：画面項目の初期値設定
    '  返り  値：0：正常
    '          -255：エラー
    '========================================================
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' The function result is preset to -255, so an exception caught below returns the error
        ' code; only full completion reaches Return 0.
        InitControl = -255

        Try

            With m_Joken

                If .UriTiahi = True Then
                    radTaihiUri.Checked = True
                Else
                    radTaihiJyu.Checked = True
                End If

                ' Any status other than Zan or Sumi, including All, checks the All radio.
                Select Case .NouhinStatus
                    Case NohinStatus.Zan
                        radNouhinZan.Checked = True
                    Case NohinStatus.Sumi
                        radNouhinSumi.Checked = True
                    Case Else
                        radNouhinAll.Checked = True
                End Select

                ' The completion checkbox is cleared and locked for either line-number report
                ' type, or whenever the status is not Sumi. Otherwise it is enabled and mirrors
                ' NouhinKanno. Example: Tyohyo JyuLineNoMeisai with status Sumi still locks it.
                If .Tyohyo = TyohyoSyu.JyuLineNoGokei Or
                   .Tyohyo = TyohyoSyu.JyuLineNoMeisai Or
                   .NouhinStatus <> NohinStatus.Sumi Then
                    ' When Checked actually changes, this raises chkeKanno_CheckedChanged, which
                    ' clears and locks the completion dates. Those dates are assigned later in
                    ' this method, so they still receive m_Joken's values.
                    chkKanno.Checked = False
                    chkKanno.Enabled = False
                    chkKanno.BackColor = lockedBackColor
                Else
                    chkKanno.Enabled = True
                    chkKanno.BackColor = Color.Transparent
                    If .NouhinKanno = True Then
                        chkKanno.Checked = True
                    Else
                        chkKanno.Checked = False
                    End If
                End If

                '得意先の担当者
                txtTanCd.Text = .TokTanCd
                txtTanCd.CdCheck()

                '得意先分類１
                txtTokBnr.Text = .TokBnrCd1
                txtTokBnr.CdCheck()

                '完納日
                txtSumiYmdFr.Text = .SumiYmdFr
                txtSumiYmdTo.Text = .SumiYmdTo

                '納期
                Select Case .Tyohyo
                    ' Both line-number report types show the heading for line-level delivery
                    ' dates; every other type uses the plain delivery-date heading.
                    Case TyohyoSyu.JyuLineNoGokei,
                         TyohyoSyu.JyuLineNoMeisai
                        lblNoukiYmdTitle.Text = "明細納期"
                    Case Else
                        lblNoukiYmdTitle.Text = "納期"
                End Select
                txtNoukiYmdFr.Text = .NoukiYmdFr
                txtNoukiYmdTo.Text = .NoukiYmdTo

                '                得意先区分1
                txtTokskKbn1.Text = .TokskKbn1
                '                得意先区分2
                txtTokskKbn2.Text = .TokskKbn2
                '                得意先区分3
                txtTokskKbn3.Text = .TokskKbn3
                '                得意先区分4
                txtTokskKbn4.Text = .TokskKbn4
                '                得意先区分5
                txtTokskKbn5.Text = .TokskKbn5

                ' Product class codes are editable and loaded only for the two line-number types.
                ' For other types they are locked and cleared together with their name labels, so
                ' SetJoken later stores empty strings for them.
                If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or
                   m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                    '行No別の時のみ制限解除
                    txtHinBnrCd1.ReadOnly = False
                    txtHinBnrCd2.ReadOnly = False
                    txtHinBnrCd3.ReadOnly = False
                    txtHinBnrCd4.ReadOnly = False
                    txtHinBnrCd5.ReadOnly = False
                    txtHinBnrCd6.ReadOnly = False
                    txtHinBnrCd1.Text = .HinBnrCd1
                    txtHinBnrCd1.CdCheck()
                    txtHinBnrCd2.Text = .HinBnrCd2
                    txtHinBnrCd2.CdCheck()
                    txtHinBnrCd3.Text = .HinBnrCd3
                    txtHinBnrCd3.CdCheck()
                    txtHinBnrCd4.Text = .HinBnrCd4
                    txtHinBnrCd4.CdCheck()
                    txtHinBnrCd5.Text = .HinBnrCd5
                    txtHinBnrCd5.CdCheck()
                    txtHinBnrCd6.Text = .HinBnrCd6
                    txtHinBnrCd6.CdCheck()
                Else
                    'その他を選択した時は入力値クリア
                    txtHinBnrCd1.ReadOnly = True
                    txtHinBnrCd1.Text = ""
                    txtHinBnrCd2.ReadOnly = True
                    txtHinBnrCd2.Text = ""
                    txtHinBnrCd3.ReadOnly = True
                    txtHinBnrCd3.Text = ""
                    txtHinBnrCd4.ReadOnly = True
                    txtHinBnrCd4.Text = ""
                    txtHinBnrCd5.ReadOnly = True
                    txtHinBnrCd5.Text = ""
                    txtHinBnrCd6.ReadOnly = True
                    txtHinBnrCd6.Text = ""
                    lblHinBnrNm1.Text = ""
                    lblHinBnrNm2.Text = ""
                    lblHinBnrNm3.Text = ""
                    lblHinBnrNm4.Text = ""
                    lblHinBnrNm5.Text = ""
                    lblHinBnrNm6.Text = ""
                End If
            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' コントロールの値をクエリー条件へセット
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' The same -255 preset is used as in InitControl; btnOk_Click stops on any negative
        ' result.
        SetJoken = -255

        Try
            With m_Joken

                '売上：仕入
                .UriTiahi = radTaihiUri.Checked
                ' NouhinKanno is reset first and taken from the checkbox only when Sumi is chosen,
                ' so selecting Zan or All always stores False.
                .NouhinKanno = False

                '納品状況
                Select Case True
                    Case radNouhinZan.Checked
                        .NouhinStatus = NohinStatus.Zan
                    Case radNouhinSumi.Checked
                        .NouhinStatus = NohinStatus.Sumi
                        .NouhinKanno = chkKanno.Checked
                    Case Else
                        .NouhinStatus = NohinStatus.All
                End Select

                '得意先の担当者
                .TokTanCd = txtTanCd.Text

                '得意先分類１
                .TokBnrCd1 = txtTokBnr.Text

                '完納日
                .SumiYmdFr = txtSumiYmdFr.Text.Trim
                ' Date fields are trimmed before storing, while the code and class fields are
                ' stored exactly as typed.
                .SumiYmdTo = txtSumiYmdTo.Text.Trim

                '納期
                .NoukiYmdFr = txtNoukiYmdFr.Text.Trim
                .NoukiYmdTo = txtNoukiYmdTo.Text.Trim

                '                得意先区分1
                .TokskKbn1 = txtTokskKbn1.Text
                '                得意先区分2
                .TokskKbn2 = txtTokskKbn2.Text
                '                得意先区分3
                .TokskKbn3 = txtTokskKbn3.Text
                '                得意先区分4
                .TokskKbn4 = txtTokskKbn4.Text
                '                得意先区分5
                .TokskKbn5 = txtTokskKbn5.Text

                '商品分類
                .HinBnrCd1 = txtHinBnrCd1.Text
                .HinBnrCd2 = txtHinBnrCd2.Text
                .HinBnrCd3 = txtHinBnrCd3.Text
                .HinBnrCd4 = txtHinBnrCd4.Text
                .HinBnrCd5 = txtHinBnrCd5.Text
                .HinBnrCd6 = txtHinBnrCd6.Text


            End With

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        sf.GetMethod.Name
        End Try

    End Function
#End Region

    ''' <summary>
    ''' 受注No別で売上済みが選択された時のみ完納チェックを有効にする
    ''' </summary>
    Private Sub radNouhinSumi_CheckedChanged(sender As Object, e As EventArgs) Handles radNouhinAll.CheckedChanged, radNouhinSumi.CheckedChanged, radNouhinSumi.CheckedChanged
        ' Only Enabled and the colour change here, and Checked is left as it is. SetJoken ignores
        ' the checkbox unless Sumi is selected, so a stale check has no effect for other statuses.
        If (m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai) And radNouhinSumi.Checked = True Then
            chkKanno.Enabled = True
            chkKanno.BackColor = Color.Transparent
        Else
            chkKanno.Enabled = False
            chkKanno.BackColor = lockedBackColor
        End If
    End Sub

    ''' <summary>
    ''' 完納日・納期の入力チェック
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtSumiYmdFr.Validated, txtNoukiYmdFr.Validated

        '開始入力後に、発生するイベント
        Dim objFrom As Ctl_GcColorDate
        Dim objTo As Ctl_GcColorDate
        ' The sender selects the pair: the completion From box pairs with its To box, and any
        ' other sender uses the delivery-date pair.
        If DirectCast(sender, Control) Is txtSumiYmdFr Then
            objFrom = txtSumiYmdFr
            objTo = txtSumiYmdTo
        Else
            objFrom = txtNoukiYmdFr
            objTo = txtNoukiYmdTo
        End If

        ' Trimmed text is compared as strings, and a To value below From is raised to From. A
        ' blank To is filled as well, because an empty string sorts before any text.
        If Trim(objTo.Text) < Trim(objFrom.Text) Then
            objTo.Text = objFrom.Text
        End If

    End Sub

    ''' <summary>
    ''' 商品分類の入力チェック
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs)
        Dim objFr As Ctl_GcCdBox
        Dim objLaFr As Label
        Dim objTo As Ctl_GcCdBox
        Dim objLaTo As Label

        ' The sender selects the pair: box 1 with 2, box 3 with 4, and any other sender with 5 and
        ' 6. The name label is copied along with the code.
        If DirectCast(sender, Control) Is txtHinBnrCd1 Then
            objFr = txtHinBnrCd1
            objTo = txtHinBnrCd2
            objLaFr = lblHinBnrNm1
            objLaTo = lblHinBnrNm2
        ElseIf DirectCast(sender, Control) Is txtHinBnrCd3 Then
            objFr = txtHinBnrCd3
            objTo = txtHinBnrCd4
            objLaFr = lblHinBnrNm3
            objLaTo = lblHinBnrNm4
        Else
            objFr = txtHinBnrCd5
            objTo = txtHinBnrCd6
            objLaFr = lblHinBnrNm5
            objLaTo = lblHinBnrNm6
        End If

        ' Example: From "200" and To "150" gives "150" < "200", so To becomes "200" and its label
        ' copies From's label. Because the comparison is by string, "9" counts as greater than
        ' "10".
        If Trim(objTo.Text) < Trim(objFr.Text) Then
            objTo.Text = objFr.Text
            objLaTo.Text = objLaFr.Text
        End If

    End Sub

    ''' <summary>
    ''' 完納チェックを外したら完納日をクリア
    ''' </summary>
    Private Sub chkeKanno_CheckedChanged(sender As Object, e As EventArgs) Handles chkKanno.CheckedChanged
        ' Checking unlocks the completion date range. Unchecking clears both dates and locks them,
        ' so SetJoken then stores empty completion dates.
        If chkKanno.Checked = True Then
            txtSumiYmdFr.ReadOnly = False
            txtSumiYmdTo.ReadOnly = False
        Else
            txtSumiYmdFr.Text = ""
            txtSumiYmdFr.ReadOnly = True
            txtSumiYmdTo.Text = ""
            txtSumiYmdTo.ReadOnly = True
        End If
    End Sub

End Class
