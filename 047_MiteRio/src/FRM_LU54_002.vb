' A modal dialog that sets the conditions for the slip relay list report (伝票リレー一覧表). The
' constructor hides the printer controls, fills the customer and supplier category labels from
' FK01, then calls InitControl. InitControl retitles the delivery panel and decides which inputs
' are editable from MDL_LU54_Main.m_Joken.Tyohyo. OK or F5 runs SetJoken and closes with
' DialogResult.OK, while Escape or Cancel just closes. Each routine turns an exception into a
' message naming the failing method, and the constructor also returns Abort.
Option Explicit On

Public Class FRM_LU54_002

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Stays empty unless InitControl fails or an exception is caught; the Finally block uses
        ' it to decide whether to report and abort.
        Dim strErrMsg As String = ""

        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            lblNoUsed14.Visible = False
            lblPrinter.Visible = False
            cboPrinter.Visible = False

            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5
            lblSirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            lblSirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbnNm5.Text = FK01.gstrSIRSK_KBN5

            'コントロールの初期設定
            If InitControl(strErrMsg) < 0 Then
                ' Exit Sub inside Try still runs Finally, so an InitControl failure is shown and
                ' the dialog gets DialogResult Abort.
                Exit Sub
            End If

            Me.ActiveControl = pnlNouhin

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message carries this
            ' class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票リレー一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The dialog is not closed here; the caller must check for Abort, because the form
                ' may already be partly set up.
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#Region "イベント処理"

    '-------------------------------------------------------------------------
    '    フォームキーダウンイベント
    '-------------------------------------------------------------------------
    Private Sub FRM_LU54_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '　フォーカスがコンボボックスの時はスルー
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        ' A disabled form ignores the shortcut keys, so Escape and F5 cannot run while input is
        ' blocked.
        If Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' Escape takes the same path as the Cancel button, and F5 takes the same path as
                ' OK; e.Handled stops the key from reaching the focused control.
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
            Case Else

        End Select

    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try

            '条件をセット
            If SetJoken(strErrMsg) < 0 Then
                ' On failure the error is shown by Finally and the dialog stays open without a
                ' DialogResult.
                Exit Sub
            End If

            DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "伝票リレー一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "その他処理"
    '-------------------------------------------------------------------------
    '  Name:   InitControl()
    '  Desc:   コントロールの初期設定
    ' returns  0 : 正常終了  負 : 異常終了
    '-------------------------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code; only reaching the end of the Try sets 0, so any exception
        ' returns -255 with PO_ErrMsg filled.
        InitControl = -255

        Try

            '帳票区分で見出し変更
            With MDL_LU54_Main.m_Joken
                ' Jyu and Uri get sales wording, Htu and Sir get purchase wording; any other
                ' Tyohyo value keeps the designer text.
                If .Tyohyo = MDL_LU54_001.TaisyoSyu.Jyu Or .Tyohyo = MDL_LU54_001.TaisyoSyu.Uri Then
                    '売り
                    lblNouhin_Title.Text = "納品状況"
                    radNouhinZan.Text = "受注残"
                    radNouhinSumi.Text = "売上済み"
                ElseIf .Tyohyo = MDL_LU54_001.TaisyoSyu.Htu Or .Tyohyo = MDL_LU54_001.TaisyoSyu.Sir Then
                    '納品状況から、納入状況に変更
                    lblNouhin_Title.Text = "納入状況"
                    radNouhinZan.Text = "発注残"
                    radNouhinSumi.Text = "仕入済み"
                End If

                ' For Uri and Sir the delivery-state filter is forced to All and the panel is
                ' locked with the locked back color.
                If .Tyohyo = MDL_LU54_001.TaisyoSyu.Uri Or .Tyohyo = MDL_LU54_001.TaisyoSyu.Sir Then
                    radNouhinAll.Checked = True
                    pnlNouhin.Enabled = False
                    pnlNouhin.BackColor = CtlDef.lockedBackColor
                End If

                lblNoukiYmdTitle.Text = "明細納期"

                ' The detail due-date range is editable only for Jyu and Htu; for every other
                ' value both ends are cleared and read-only.
                If .Tyohyo = MDL_LU54_001.TaisyoSyu.Jyu Or .Tyohyo = MDL_LU54_001.TaisyoSyu.Htu Then
                    txtNoukiYmdFr.ReadOnly = False
                    txtNoukiYmdTo.ReadOnly = False
                Else
                    txtNoukiYmdFr.ReadOnly = True
                    txtNoukiYmdTo.ReadOnly = True
                    txtNoukiYmdFr.Text = ""
                    txtNoukiYmdTo.Text = ""
                End If
                ' The customer category and class inputs are editable for Jyu and Uri, and the
                ' supplier ones are locked and cleared. Any other Tyohyo, not only Htu and Sir,
                ' takes the Else branch and does the reverse.
                If .Tyohyo = MDL_LU54_001.TaisyoSyu.Jyu Or .Tyohyo = MDL_LU54_001.TaisyoSyu.Uri Then
                    txtTokskKbn1.ReadOnly = False
                    txtTokskKbn2.ReadOnly = False
                    txtTokskKbn3.ReadOnly = False
                    txtTokskKbn4.ReadOnly = False
                    txtTokskKbn5.ReadOnly = False
                    txtTokBnr.ReadOnly = False
                    txtSirskKbn1.ReadOnly = True
                    txtSirskKbn2.ReadOnly = True
                    txtSirskKbn3.ReadOnly = True
                    txtSirskKbn4.ReadOnly = True
                    txtSirskKbn5.ReadOnly = True
                    txtSirBnr.ReadOnly = True
                    txtSirskKbn1.Text = ""
                    txtSirskKbn2.Text = ""
                    txtSirskKbn3.Text = ""
                    txtSirskKbn4.Text = ""
                    txtSirskKbn5.Text = ""
                    txtSirBnr.Text = ""
                Else
                    txtTokskKbn1.ReadOnly = True
                    txtTokskKbn2.ReadOnly = True
                    txtTokskKbn3.ReadOnly = True
                    txtTokskKbn4.ReadOnly = True
                    txtTokskKbn5.ReadOnly = True
                    txtTokBnr.ReadOnly = True
                    txtSirskKbn1.ReadOnly = False
                    txtSirskKbn2.ReadOnly = False
                    txtSirskKbn3.ReadOnly = False
                    txtSirskKbn4.ReadOnly = False
                    txtSirskKbn5.ReadOnly = False
                    txtSirBnr.ReadOnly = False
                    txtTokskKbn1.Text = ""
                    txtTokskKbn2.Text = ""
                    txtTokskKbn3.Text = ""
                    txtTokskKbn4.Text = ""
                    txtTokskKbn5.Text = ""
                    txtTokBnr.Text = ""
                End If
            End With
            ' All six item-class code boxes are editable whatever the report type.
            txtHinBnrCd1.ReadOnly = False
            txtHinBnrCd2.ReadOnly = False
            txtHinBnrCd3.ReadOnly = False
            txtHinBnrCd4.ReadOnly = False
            txtHinBnrCd5.ReadOnly = False
            txtHinBnrCd6.ReadOnly = False

            InitControl = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try
    End Function


    '-------------------------------------------------------------------------
    '  Name:   SetJoken()
    '  Desc:   条件設定
    '  returns  0 : 正常終了  負 : 異常終了
    '-------------------------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Same return contract as InitControl: -255 unless the Try completes, then 0.
        SetJoken = -255

        Try
            With MDL_LU54_Main.m_Joken

            End With

            SetJoken = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        End Try

    End Function
#End Region

    '-------------------------------------------------------------------------
    '    納期開始日付フォーカスアウト時、納期終了日付がFrを下回る場合Frに合わせる。
    '-------------------------------------------------------------------------
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As System.EventArgs) Handles txtNoukiYmdFr.Validated
        With Me.txtNoukiYmdFr
            With Me.txtNoukiYmdTo
                ' The comparison is on trimmed strings, not dates, so it works for fixed-width
                ' digit text. For example, To "0105" is less than From "0312", so To becomes
                ' "0312". An empty To is less than any non-empty From, so it is also filled in.
                If Trim(.Text) < Trim(txtNoukiYmdFr.Text) Then
                    .Text = txtNoukiYmdFr.Text
                End If
            End With
        End With
    End Sub
    '-------------------------------------------------------------------------
    '    品分類開始コードフォーカスアウト時、品分類終了コードがFrを下回る場合Frに合わせる。
    '-------------------------------------------------------------------------
    Private Sub txtHinCdFr_Validated(sender As Object, e As System.EventArgs)
        Dim fromCd As Ctl_GcCdBox
        Dim toCd As Ctl_GcCdBox
        Dim fromNm As Label
        Dim toNm As Label

        ' Picks the From/To pair by sender: box 1 pairs with 2 and box 3 with 4. Any other sender
        ' falls to the Else branch and uses pair 5/6.
        If sender Is txtHinBnrCd1 Then
            fromCd = Me.txtHinBnrCd1
            toCd = Me.txtHinBnrCd2
            fromNm = lblHinBnrNm1
            toNm = lblHinBnrNm2
        ElseIf sender Is txtHinBnrCd3 Then
            fromCd = Me.txtHinBnrCd3
            toCd = Me.txtHinBnrCd4
            fromNm = lblHinBnrNm3
            toNm = lblHinBnrNm4
        Else
            fromCd = Me.txtHinBnrCd5
            toCd = Me.txtHinBnrCd6
            fromNm = lblHinBnrNm5
            toNm = lblHinBnrNm6
        End If

        With fromCd
            With toCd
                ' The same trimmed string rule as the due date applies: From "0010" and To "0005"
                ' sets To to "0010". The name label is copied too, so To's label matches its new
                ' code.
                If Trim(.Text) < Trim(fromCd.Text) Then
                    .Text = fromCd.Text
                    toNm.Text = fromNm.Text
                End If
            End With
        End With
    End Sub
End Class
