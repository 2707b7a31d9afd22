''' <summary>
''' 請求一覧表　詳細設定
''' </summary>
''' <remarks></remarks>
Public Class FRM_LU11_002

    'コントロール定義
#Region "Initialize"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'ショートカットキーの設定
        Dim strMsg As String = ""
        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ''得意先区分
            lblTokskKbnNm1.Text = gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = gstrTOKSK_KBN5
            'コントロール初期化
            If InitControl(strMsg) < 0 Then Exit Sub
            If InitPrinter(strMsg) < 0 Then Exit Sub
            'アクティブコントロール変更
            ActiveControl = txtTokskBnr
        Catch ex As Exception
            ' GetFrame(0) is the frame of the method that is running, so the message ends with
            ' this form's type name and "New" under the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                     st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                     st.GetMethod().Name
        Finally
            ' A non-empty message means a step threw or an init function failed. The form then
            ' shows the warning and marks its result as Abort, so a caller can tell that the
            ' dialog did not set up.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

    'イベント
#Region "フォームイベント"

    ''' <summary>
    ''' キー押下処理
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub FRM_LU11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        'ドロップダウン表示中は無視
        If CtlDef.GetCustomControlIsDroppedDown(ActiveControl) Then Exit Sub
        'フォームが入力可能な状態で操作している時のみ機能
        If Not Me.Enabled Then Exit Sub

        'ファンクションキー操作
        Select Case e.KeyCode
            ' Escape and F5 call the same handlers as the Cancel and OK buttons, passing Nothing
            ' for both arguments. Setting Handled first keeps the key from being processed any
            ' further.
            Case Keys.Escape    'ESC(キャンセル)の動作
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5        'OK
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region

#Region "イベント"
    ''' <summary>
    ''' ボタンイベントOKボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            'フォーカス喪失チェック
            txtTokskBnr.CdCheck()
            ' Both code boxes are checked again before their text is copied, because OK may be
            ' reached by F5 while the cursor is still inside one of them.
            txtTanCd.CdCheck()
            'データ保持
            If SetJoken(strMsg) < 0 Then Exit Sub
            'ini初期値設定
            If cboPrinter.SelectedItem IsNot Nothing Then
                ' The section name is this form's name with "002" replaced by "001", so
                ' FRM_LU11_002 writes to section FRM_LU11_001. InitPrinter reads the same section
                ' and key, which is how the last chosen printer is preselected the next time the
                ' form opens.
                Call Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            End If
            ' This is reached only when SetJoken succeeds. The Exit Sub above skips it but still
            ' runs Finally, so on failure the form stays open and shows the message.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                       st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                       st.GetMethod().Name
        Finally
            ' Unlike the constructor, an error here does not set DialogResult, so the user can
            ' correct the input and press OK again.
            If strMsg <> "" Then MessageBox.Show(strMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' ボタンイベント キャンセルボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' SetJoken is not called on this path, so m_Joken keeps the values it had when the form
        ' opened and the edits are discarded.
        Me.Close()
    End Sub
#End Region
    'メソッド
#Region "メソッド"

    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' -255 is what callers get if the Try block throws before the success value is assigned.
        ErrCheck = -255
        Try
            PO_ErrMsg = ""
            ' No condition is tested here, so the function returns C_OK whenever nothing throws.
            ErrCheck = C_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                      st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                      st.GetMethod().Name
        End Try
    End Function
    ''' <summary>
    ''' プリンタ設定（プリンタ一覧の取得）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時：エラー内容</param>
    ''' <returns>0:正常終了　0以外：エラー</returns>
    ''' <remarks></remarks>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        ' The function returns -255 only when an exception occurs, and PO_ErrMsg is then filled in
        ' the Catch block.
        InitPrinter = -255
        Dim wkIniPrinterName As String = ""
        Try
            'Iniﾌｧｲﾙから取得
            Dim iniPrinterName As String = ""
            Dim defPrinterName As String = ""
            ' The saved name is used only when the read returns 0 and the value is non-empty. If
            ' the key is missing, iniPrinterName stays "" and the later lookup falls back to
            ' defPrinterName.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", wkIniPrinterName) = 0 And wkIniPrinterName <> "" Then
                iniPrinterName = Trim(wkIniPrinterName)
            End If
            'プリンタ名の存在チェック
            Dim retPrinterName As String = Com02_CheckWanPrinter(iniPrinterName, "", False)
            ' defPrinterName is passed in empty and is read again in the fallback branch below.
            ' Every printer name returned here becomes one dropdown entry, with the same string as
            ' both text and value.
            Dim prtName() As String = FK04_GetPrinter(defPrinterName)
            '- プルダウンにセット
            For i As Integer = 0 To prtName.Length - 1
                cboPrinter.AddList(prtName(i), prtName(i))
            Next
            ' The selection is chosen in order: first the checked saved printer, then
            ' defPrinterName, then the first entry in the list.
            If retPrinterName <> "" Then
                FK04_GetComboSelectIndex(cboPrinter, retPrinterName, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(cboPrinter, defPrinterName, True, 0, 1)
                'どれもなかったら1件目が選択状態に
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            InitPrinter = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                       st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                       st.GetMethod().Name
        End Try
    End Function


    ''' <summary>
    ''' コントロール初期
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時：エラー内容</param>
    ''' <returns>0:正常終了　0以外：エラー</returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255
        Try
            ' m_Joken carries the current conditions in, and SetJoken writes them back. These two
            ' functions are mirror images, so a new condition field must be added to both.
            With m_Joken
                txtTokskBnr.Text = .TokskBnrCd1
                ' The code check runs right after the text is loaded, the same way btnOk_Click
                ' runs it before saving.
                txtTokskBnr.CdCheck()

                txtTanCd.Text = .TanCd
                txtTanCd.CdCheck()
                txtTokskKbn1.Text = .TokskKbn1
                txtTokskKbn2.Text = .TokskKbn2
                txtTokskKbn3.Text = .TokskKbn3
                txtTokskKbn4.Text = .TokskKbn4
                txtTokskKbn5.Text = .TokskKbn5
                chkFuyoFukumu.Checked = .FuyoFukumu
                ' Each exclusion value checks one radio button. Any value not listed, including
                ' None, checks radJogai_None.
                Select Case .Jogai
                    Case FK26.enmFk26Jogai.Uri_Nyk_Seq_Zero : radJogai_Uri_Nyu_Sei_Zero.Checked = True
                    Case FK26.enmFk26Jogai.Uri_Seq_Zero : radJogai_Uri_Sei_Zero.Checked = True
                    Case FK26.enmFk26Jogai.Uri_Zero : radJogai_Uri_Zero.Checked = True
                    Case FK26.enmFk26Jogai.Seq_Zero : radJogai_Sei_Zero.Checked = True
                    Case Else : radJogai_None.Checked = True
                End Select

            End With
            InitControl = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                       st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                       st.GetMethod().Name
        End Try
    End Function


    ''' <summary>
    ''' パラメータセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時：エラー内容</param>
    ''' <returns>0:正常終了　0以外：エラー</returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            With m_Joken
                ' Every text value is trimmed before it is stored, so " 01 " is saved as "01".
                .TokskBnrCd1 = txtTokskBnr.Text.Trim
                .TanCd = txtTanCd.Text.Trim
                .TokskKbn1 = txtTokskKbn1.Text.Trim
                .TokskKbn2 = txtTokskKbn2.Text.Trim
                .TokskKbn3 = txtTokskKbn3.Text.Trim
                .TokskKbn4 = txtTokskKbn4.Text.Trim
                .TokskKbn5 = txtTokskKbn5.Text.Trim
                .FuyoFukumu = chkFuyoFukumu.Checked
                ' Select Case True takes the first radio button in this order that is checked. If
                ' none is checked, the value falls to None, which matches the default in
                ' InitControl.
                Select Case True
                    Case radJogai_Uri_Nyu_Sei_Zero.Checked : .Jogai = FK26.enmFk26Jogai.Uri_Nyk_Seq_Zero
                    Case radJogai_Uri_Sei_Zero.Checked : .Jogai = FK26.enmFk26Jogai.Uri_Seq_Zero
                    Case radJogai_Uri_Zero.Checked : .Jogai = FK26.enmFk26Jogai.Uri_Zero
                    Case radJogai_Sei_Zero.Checked : .Jogai = FK26.enmFk26Jogai.Seq_Zero
                    Case Else : .Jogai = FK26.enmFk26Jogai.None
                End Select

            End With
            ' C_OK is reached only when every field was copied. If an exception occurs partway,
            ' m_Joken may already hold some of the new values.
            SetJoken = C_OK
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                       st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & _
                       st.GetMethod().Name
        End Try
    End Function
#End Region


    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs)

    End Sub
End Class
