''' <summary>
''' Dialog that edits the report conditions held in m_Joken for the monthly ledger ("月次元帳"). The
''' constructor sets captions by VoucherKind, copies m_Joken into the controls through InitControl,
''' then fills the printer list and preselects the printer saved last time. OK runs FncErrCheck,
''' copies the controls back into m_Joken through SetJoken, saves the chosen printer and closes with
''' DialogResult.OK. Cancel closes without touching m_Joken. InitControl and SetJoken mirror each
''' other field for field, so the values round-trip between openings.
''' </summary>
Public Class FRM_LU33_002
 
    ''' ************************************************************************************************
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    ''' ************************************************************************************************
    Public Sub New()
        ' strMsg doubles as the failure flag: Finally warns and sets Abort only when it is
        ' non-empty, so any failing step must fill it.
        Dim strMsg As String = ""           'エラーメッセージ
        Dim strPrinter As String = ""
        Dim strPrinterName As String = ""
        Dim strDefPrinter As String = ""
        Dim ArrPrinter() As String
        Dim ii As Integer

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Try
            'ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'ラベル設定
            If m_Joken.VoucherKind = 0 Then
                ' VoucherKind 0 gets the billing-side captions, and the five category labels take
                ' the gstrTOKSK_KBN texts.
                lblTanTitle.Text = "請求先の担当者"
                lblTikuTitle.Text = "請求先の地区"
                lblKbnTitle.Text = "請求先区分"
                chkKaiPage.Text = "請求先別に改ページする"
                lblTokskKbnNm1.Text = gstrTOKSK_KBN1
                lblTokskKbnNm2.Text = gstrTOKSK_KBN2
                lblTokskKbnNm3.Text = gstrTOKSK_KBN3
                lblTokskKbnNm4.Text = gstrTOKSK_KBN4
                lblTokskKbnNm5.Text = gstrTOKSK_KBN5
            Else
                ' Every other VoucherKind value, e.g. 1 or -1, gets the payment-side captions with
                ' the gstrSIRSK_KBN texts.
                lblTanTitle.Text = "支払先の担当者"
                lblTikuTitle.Text = "支払先の地区"
                lblKbnTitle.Text = "支払先区分"
                chkKaiPage.Text = "支払先別に改ページする"
                lblTokskKbnNm1.Text = gstrSIRSK_KBN1
                lblTokskKbnNm2.Text = gstrSIRSK_KBN2
                lblTokskKbnNm3.Text = gstrSIRSK_KBN3
                lblTokskKbnNm4.Text = gstrSIRSK_KBN4
                lblTokskKbnNm5.Text = gstrSIRSK_KBN5
            End If

            'コントロール初期表示
            If InitControl(strMsg) < 0 Then Exit Sub

            ' Reaching here means InitControl returned 0. On -255 the Exit Sub still runs Finally,
            ' which shows InitControl's message and sets Abort. strDefPrinter is then handed to
            ' FK04_GetPrinter, and whatever it holds afterwards is what the default branch
            ' searches for.
            strDefPrinter = ""
            strPrinterName = ""

            '直前プリンタ名取得
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinter) = 0 And strPrinter <> "" _
            Then
                ' The ini section is this form's name with "002" replaced by "001", e.g.
                ' FRM_LU33_002 becomes FRM_LU33_001. A value is kept, trimmed, only when the read
                ' returns 0 and is non-empty. btnOk_Click writes the same key back.
                strPrinterName = Trim(strPrinter)
            End If

            ' The result of Com02_CheckWanPrinter replaces the name even when it was empty. An
            ' empty result sends the code to the default-printer branch below.
            strPrinterName = Com02.Com02_CheckWanPrinter(strPrinterName, "", False)

            'プリンタ一覧取得
            ArrPrinter = FK04.FK04_GetPrinter(strDefPrinter)
            'プリンター設定ComboBox
            For ii = 0 To ArrPrinter.Length - 1
                ' Each printer name is passed as both arguments of AddList.
                Me.cboPrinter.AddList(ArrPrinter(ii), ArrPrinter(ii))
            Next

            '前回起動名がある場合は、そのプリンタ名を設定
            If strPrinterName <> "" Then
                ' Unlike the default branch, nothing falls back to index 0 here. If the saved name
                ' is not matched, the selection stays as FK04_GetComboSelectIndex leaves it, and
                ' an empty printer is caught by FncErrCheck at OK.
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinterName, True, 0, 1)
            Else
            '前回起動名がない場合はデフォルト設定のプリンタ名を設定
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                'プリンター番号マイナスの場合（既定のプリンタで設定がない場合）は０にセットする
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    ' A default printer missing from the list leaves index -1, so the first entry
                    ' is chosen. With an empty list the index stays -1.
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            'フォーカスセット
            Me.ActiveControl = txtTanCd
        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method running this Catch, so the message ends
            ' with this class's type and that method's name. The same pattern recurs in each
            ' handler below.
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "月次元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort marks that construction failed, so the caller can tell it apart from OK or
                ' Cancel.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub


    ''' ************************************************************************************************
    ''' <summary>
    ''' ファンクションボタン設定処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' ************************************************************************************************
    Private Sub FRM_LU33_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'コントロールがドロップダウンされている場合は終了
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            ' While a drop-down is open, keys belong to that control and are not treated as
            ' shortcuts.
            Exit Sub
        End If
        '使用可でない場合、終了
        If Not Me.Enabled Then
            Exit Sub
        End If

        ' Esc cancels and F5 confirms, calling the handlers with Nothing, which they do not use.
        ' Handled = True keeps the key from being processed further.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub


#Region "OK、キャンセルボタン"
    ''' ************************************************************************************************
    ''' <summary>
    ''' OKボタンの押下処理を行います。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' ************************************************************************************************

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Only SetJoken errors or exceptions reach strMsg here, because FncErrCheck shows its own
        ' warnings.
        Dim strMsg As String = ""        'エラーメッセージ
        Try
            'コントロールエラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already warned and set focus, so this leaves silently and the
                ' dialog stays open.
                Exit Sub
            End If

            'パラメータ設定
            If SetJoken(strMsg) < 0 Then Exit Sub


            ' The printer is saved only after SetJoken succeeds, under the same section and key
            ' the constructor reads, so the next opening preselects it.
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)


            ' Only this path returns OK, and by then m_Joken holds the new conditions.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "月次元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' ************************************************************************************************
    ''' <summary>
    ''' キャンセルボタンの押下処理を行います。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' ************************************************************************************************

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No DialogResult is set and SetJoken is not called, so m_Joken keeps its previous values.
        Me.Close()
    End Sub

#End Region

#Region "コントロール制御"
    ''' ************************************************************************************************
    ''' <summary>
    ''' コントロール初期表示
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' ************************************************************************************************

    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' -255 remains unless every assignment completes. Callers treat any negative result as
        ' failure and read PO_ErrMsg.
        Dim FRtn As Integer = -255


        Try
            With m_Joken
                '担当者
                txtTanCd.Text = .TanCd
                ' CdCheck runs on each code box right after its text is loaded from m_Joken.
                txtTanCd.CdCheck()
                '地区
                txtTikuCd.Text = .AreaCode
                txtTikuCd.CdCheck()
                '請求先区分
                txtKbn1.Text = .Category1
                txtKbn2.Text = .Category2
                txtKbn3.Text = .Category3
                txtKbn4.Text = .Category4
                txtKbn5.Text = .Category5


                'チェックボックス
                chkJogai_Hassei0.Checked = .Jogai_Hassei0        '発生０円除外
                chkJogai_StartZan0.Checked = .Jogai_StartZan0    '開始残高０円除外
                chkJogai_EndZan0.Checked = .Jogai_EndZan0        '終了残高０円除外
                chkJogai_All0.Checked = .Jogai_All0        '同時に全０円除外

                'ラジオボタン
                '自社出力
                If .SelfIssue = LedgerQueries.JisyaSyuturyoku.Include Then       '自社含めて出力()
                    ' Any SelfIssue other than Include or Nasi, e.g. Nomi, selects radJisyaNomi.
                    ' SetJoken maps the three buttons back to the same three values.
                    radJisyaKomi.Checked = True
                ElseIf .SelfIssue = LedgerQueries.JisyaSyuturyoku.Nasi Then  '自社を出力しない()
                    radJisyaNasi.Checked = True
                Else                                                    '自社のみを出力()
                    radJisyaNomi.Checked = True
                End If

                'チェックボックス
                chkKaiPage.Checked = .KaiPage '請求先別に改ページする
            End With
            ' Success is reported only after all of m_Joken has been copied to the screen.
            FRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return FRtn

    End Function

#End Region

    ''' ************************************************************************************************
    ''' <summary>
    ''' 条件をメイン画面に引き渡す
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' ************************************************************************************************
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim FRtn As Integer = -255

        Try
            ' Assignments follow InitControl's order and fields exactly, so reopening the dialog
            ' shows what was confirmed.
            With m_Joken
                '画面レイアウト通り設定する
                '担当者
                .TanCd = txtTanCd.Text
                '地区
                .AreaCode = txtTikuCd.Text

                '請求先区分
                .Category1 = txtKbn1.Text
                .Category2 = txtKbn2.Text
                .Category3 = txtKbn3.Text
                .Category4 = txtKbn4.Text
                .Category5 = txtKbn5.Text

                'チェックボックス
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked        '発生０円除外
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked    '開始残高０円除外
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked        '終了残高０円除外
                ' The four exclusion flags are copied independently. Nothing here links Jogai_All0
                ' to the other three.
                .Jogai_All0 = chkJogai_All0.Checked

                'ラジオボタン
                '自社出力
                If radJisyaKomi.Checked Then       '自社含めて出力()
                    .SelfIssue = LedgerQueries.JisyaSyuturyoku.Include
                ElseIf radJisyaNasi.Checked Then   '自社を出力しない()
                    .SelfIssue = LedgerQueries.JisyaSyuturyoku.Nasi
                Else                                '自社のみを出力()
                    ' Nomi is also chosen if neither of the first two buttons is checked.
                    .SelfIssue = LedgerQueries.JisyaSyuturyoku.Nomi '自社のみ
                End If

                .KaiPage = chkKaiPage.Checked '請求先別に改ページする
            End With

            ' m_Joken may be partly updated if an exception interrupts the block above, though
            ' -255 is still returned.
            FRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return FRtn
    End Function

#Region "コントロールエラーチェック"
    ''' ************************************************************************************************
    ''' <summary>
    ''' コントロールエラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' ************************************************************************************************

    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""           'エラーメッセージ
        Dim FRtn As Integer = -255

        ' On success 0 is returned from inside Try. Finally still runs, but strMsg is empty, so
        ' nothing is shown.
        Try
            'プリンタ
            If Trim(cboPrinter.Text) = "" Then
                ' Because of Trim, a whitespace-only printer text counts as empty. Focus moves to
                ' the combo so the user can pick one.
                Me.ActiveControl = cboPrinter
                strMsg = "プリンタを選択してください"
            Else
                FRtn = 0
                Return FRtn
            End If

            MessageBox.Show(strMsg, "月次元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Cleared after showing so Finally does not display the same warning twice. FRtn stays
            ' -255.
            strMsg = ""
        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "月次元帳", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        ' Reached only on an empty printer or an exception, both returning -255.
        Return FRtn
    End Function

#End Region


End Class
