''' <summary>
''' Login dialog where the user picks a company, enters a person code and a password, and confirms.
''' Load fills the company combo from garrKaisya, loading that list from the company master when no
''' company is set yet, and preselects the saved company. OK runs FncErrCheck, logs the attempt and
''' stamps this terminal's C01_TANMATU row inside a transaction. It then copies the choices into
''' globals and the ini file and closes with DialogResult.OK. gstrKaiCd is rewritten by selection
''' changes and by the input check, not only after a successful login.
''' </summary>
Public Class frmKaisyaSet
    '-----------------------------------------------------------------------------------------------------
    '　定数定義
    '-----------------------------------------------------------------------------------------------------
    Const C_MSGBOX_TITLE As String = "会社設定"
    Const C_MODULE_NAME As String = "frmKaisyaSet"

    ''' <summary>
    ''' Counts clicks on Label1; only the fifteenth click has an effect, so later clicks add nothing
    ''' more.
    ''' </summary>
    Dim m_click As Integer = 0
    Private Sub frmKaisyaSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The return code is ignored here; on failure FncInitialize has already shown the message
        ' and disabled btnOK.
        Call FncInitialize()
    End Sub

    '''=========================================================================
    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Function FncInitialize() As Integer

        Dim i As Integer
        Dim w_rtn As Integer
        Dim w_KaiCd As String
        Dim w_TanCd As String
        Dim w_odsTmp As DataSet = Nothing
        ' -255 is the generic failure code; it only becomes 0 once every step has run.
        Dim intRtn As Integer = -255
        Dim w_ErrMsg As String = ""

        Try
            intRtn = -255
            w_ErrMsg = ""

            StartPosition = FormStartPosition.CenterScreen      '画面中央表示

            ' An empty gstrKaiCd marks the first login of the session, so the company list and
            ' default codes come from the database and gusrRegInfo instead of the values kept from
            ' an earlier login.
            If Trim(gstrKaiCd) = "" Then
                Dim clsM02 As New CompanyRepository(gcnnMain)
                w_odsTmp = New DataSet
                w_rtn = clsM02.GetKaisya(w_odsTmp, "", w_ErrMsg)
                If w_rtn <> 0 Then
                    ' Returns -255 without a message of its own; the Finally block shows whatever
                    ' GetKaisya put into w_ErrMsg and disables OK.
                    Return intRtn
                End If
                '会社マスタの件数文ループ
                For i = 0 To w_odsTmp.Tables(0).Rows.Count - 1
                    ' Each entry is "code:name", for example "0001:Tokyo"; later code cuts the
                    ' code with Left(…, 4) and the name with Mid(…, 6), so codes are assumed to be
                    ' four characters.
                    garrKaisya.Add(CType(w_odsTmp.Tables(0).Rows(i).Item("KAISYA_CD"), String) & ":" & CType(w_odsTmp.Tables(0).Rows(i).Item("KAISYA_NM"), String))
                Next
                w_odsTmp.Dispose()
                w_odsTmp = Nothing
                With gusrRegInfo
                    w_KaiCd = .KaiCd    '会社コード
                    w_TanCd = .InpMan       '入力者
                    ' Only Nothing falls back to 9999; an empty string is kept as it is.
                    If w_TanCd Is Nothing = True Then
                        w_TanCd = "9999"    '規定の担当者コード（9999）を設定する
                    End If
                End With
            Else
                w_KaiCd = gstrKaiCd    '会社コード
                w_TanCd = gstrInpMan    '入力者
            End If

            SetTitleColor_FromIni(Label1)          'ログイン時のタイトル色

            With cboKaisya
                .Clear()
                ' If no entry matches w_KaiCd, the first company stays selected.
                Dim w_SelIndex As Integer = 0
                For i = 0 To garrKaisya.Count - 1
                    'ログイン時、colKaiCdをgarrKaisya(会社コード:会社名)に置き換える
                    .Items.Add(garrKaisya(i))
                    ' An entry shorter than four characters makes Substring throw, which ends in
                    ' the Catch block and disables OK.
                    If garrKaisya(i).Substring(0, 4) = w_KaiCd Then
                        w_SelIndex = i
                    End If
                Next
                ' Setting SelectedIndex raises cboKaisya_SelectedIndexChanged, which overwrites
                ' gstrKaiCd with the selected code; an empty list makes this assignment throw.
                .SelectedIndex = w_SelIndex
            End With

            txtTanCd.Text = w_TanCd
            txtTanCd.CdCheck()              '入力されていれば担当者マスタから担当者名を取得

            ' The password is always cleared, even when a person code is prefilled.
            txtPassword.Text = ""

            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                ' The label shows the connection kind and, on a second line, m_VerChkFileNm
                ' without its ".txt" extension.
                lblInformation.Text = "Connection : SQL Azure" & vbCrLf & m_VerChkFileNm.Replace(".txt", "")
            ElseIf gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                lblInformation.Text = "Connection : SQL Azure(Self)" & vbCrLf & m_VerChkFileNm.Replace(".txt", "")
            Else
                lblInformation.Text = "Connection : LAN" & vbCrLf & m_VerChkFileNm.Replace(".txt", "")
            End If


            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' GetFrame(0) of a trace built here is this method, so the message ends with the class
            ' and method name.
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.btnOK.Enabled = False
            End If
        End Try
        Return intRtn

    End Function

    Private Sub frmKaisyaSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus forward through tab-stop controls, including nested ones, and
                ' wraps from the last control to the first.
                SelectNextControl(Me.ActiveControl, True, True, True, True)
            Case Keys.Escape                    'Esc
                e.Handled = True
                ' Closes without setting DialogResult to OK, which the caller can tell apart from
                ' a confirmed login.
                Call Me.Close()
        End Select

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim w_ErrMsg As String = ""

        Try
            w_ErrMsg = ""
            '入力エラーチェック
            If FncErrCheck() <> 0 Then
                Exit Sub
            End If
            '処理中カーソル表示
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The attempt is logged before the terminal row is updated, so a log entry exists even
            ' when that update later fails.
            FK01_WriteOpeLog("ログイン", "会社コード: " & Strings.Left(Me.cboKaisya.Text, 4) _
                                                & ", 担当者コード: " & Me.txtTanCd.Text _
                                                & ", PC名: " & gstrTanmatuName _
                                                & ", 端末ID: " & Trim(gstrTanmatu))

            'ログインする担当者の端末内容をC01_TANMATUに登録する
            If m_noLicenceLogin = False Then
                If FncUpdate_C01_TANMATU(gstrTanmatu, Strings.Left(cboKaisya.Text, 4), txtTanCd.Text, w_ErrMsg) <> 0 Then
                    'エラーメッセージは呼出先で表示済み
                    w_ErrMsg = ""
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            gstrKaiCd = Strings.Left(cboKaisya.Text, 4)              '会社コード設定
            ' Position 6 skips the four-character code and the colon, so "0001:Tokyo" gives
            ' "Tokyo".
            gstrKaiMei = Mid(cboKaisya.Text, 6)          '会社名設定
            gstrInpMan = txtTanCd.Text
            m_InpManNm = lblTanNm.Text      'MDI画面に表示する担当者名を設定

            ' Saving the code and person to the ini file lets a later start prefill them.
            Com05_IniSet(gstrMyIniFullPath, "KAISYA", "CODE", gstrKaiCd)     '会社コード設定
            Com05_IniSet(gstrMyIniFullPath, "KAISYA", "TANTO", gstrInpMan)        '入力者コード設定

            gstrInpBuka = gusrFK02_Tanto.BUKA_CD            '担当者マスタより取得した部課コード設定
            gstrInpJigyou = gusrFK02_Tanto.JIGYOU_CD        '担当者マスタより取得した事業所コード設定
            m_LoginKaisya = gstrKaiCd

            'ダウンロード時の通信プロトコルを取得する（運用情報マスタより）
            If FK01_GetUnyoInfoOne("Menu", "", "DOWNLOAD_PROTOCOL", m_DlProtocol, w_ErrMsg, "", "", "") < 0 Then
                w_ErrMsg = "ダウンロード時の通信プロトコルの設定が取得できませんでした"
                'メニュー表示しない
                Exit Sub
            End If

            'フォームキャプション設定
            gstrFormCaption = gstrKaiCd & " " & Trim(gstrKaiMei) & " / " & "端末ID : " & Trim(gstrTanmatu)

            '処理中カーソル表示解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' DialogResult.OK is set only on this path; every early exit leaves the dialog open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Call Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            End If
        End Try

    End Sub

    '''========================================================================
    ''' <summary>メニュー画面のログイン用入力チェック</summary>
    ''' <returns>0:正常  0以外:エラー</returns>
    ''' <remarks></remarks>
    '''========================================================================
    Private Function FncErrCheck() As Integer

        ' Starts as -255 so that any early Exit Function reports failure; only a pass through all
        ' checks reaches the 0.
        FncErrCheck = -255
        Dim strERRMSG As String = ""

        Try

            strERRMSG = ""

            ' The typed password is trimmed and written back, so leading or trailing spaces never
            ' count.
            txtPassword.Text = Trim(txtPassword.Text)

            '会社選択チェック
            If cboKaisya.SelectedIndex < 0 Then
                cboKaisya.Focus()
                MessageBox.Show("事業所を選択して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            '会社コードセット
            gstrKaiCd = Strings.Left(cboKaisya.Text, 4).Trim

            '-------------------------------------------------------------------------------
            '担当者コードチェック
            '-------------------------------------------------------------------------------
            txtTanCd.CdCheck()

            '入力者
            If Trim(txtTanCd.Text) = "" Then
                txtTanCd.Focus()
                MessageBox.Show("担当者コードを入力して下さい。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            '-------------------------------------------------------------------------------
            'パスワードチェック
            '-------------------------------------------------------------------------------
            '担当者マスタのパスワードと照合する。
            If txtPassword.Text <> gusrFK02_Tanto.PASS Then
                MessageBox.Show("パスワードが不正です。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPassword.Focus()
                Exit Function
            End If

            FncErrCheck = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strERRMSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            If strERRMSG <> "" Then
                MessageBox.Show(strERRMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Points the C01_TANMATU row whose trimmed RISID equals PI_RisId at the chosen company and
    ''' person, and clears PG_ID and PG_NM to a single space. Returns 0 on success, -20 after three
    ''' lock errors and -255 otherwise, and shows its own message.
    ''' </summary>
    Private Function FncUpdate_C01_TANMATU(ByVal PI_RisId As String, ByVal PI_KaisyaCd As String, ByVal PI_InpMan As String, ByRef PO_ErrMsg As String) As Integer

        Dim w_rtn As Integer
        Dim w_Tran As Boolean
        Dim w_com01Err As Com01Def.Com01Err
        Dim w_sqlstr As String
        Dim w_retryCnt As Integer
        Dim intRtn As Integer = -255

        Try
            w_Tran = False
            PO_ErrMsg = ""
            'トランザクションの開始
            w_com01Err = gcnnMain.BeginTrans()
            If w_com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return intRtn
            End If
            ' From here on, any early Return or exception leaves w_Tran True, so the Finally block
            ' rolls back.
            w_Tran = True
            '-------------------------------------------------------------------------------
            ' C01_TANMATUにレコード（端末ID）が存在するのに、ログインしていない状態で強制終了すると
            ' プログラムIDが残る　誤ってF4キーでアプリケーションの強制終了処理をすると
            ' end taskではなく、強制終了を選択してしまう   14.02.17
            '-------------------------------------------------------------------------------
            ' C01_TANMATUを更新する
            '-------------------------------------------------------------------------------
            w_sqlstr = ""
            w_sqlstr = w_sqlstr & "UPDATE"
            w_sqlstr = w_sqlstr & " C01_TANMATU "
            w_sqlstr = w_sqlstr & "SET"
            w_sqlstr = w_sqlstr & " PG_ID = ' ',"
            w_sqlstr = w_sqlstr & " PG_NM = ' ',"
            ' Single quotes are doubled because the values are built straight into the SQL text.
            w_sqlstr = w_sqlstr & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "',"
            w_sqlstr = w_sqlstr & " INPMAN = '" & Replace(PI_InpMan, "'", "''") & "' "
            w_sqlstr = w_sqlstr & "WHERE"
            ' RTRIM on the column and Trim on the argument let stored padding and stray spaces
            ' still match.
            w_sqlstr = w_sqlstr & " RTRIM(RISID) = '" & Replace(Trim(PI_RisId), "'", "''") & "'"
            w_retryCnt = 0
            ' Lock errors rerun the same statement; the third lock in a row, for example lock,
            ' lock, lock, gives count 3 and returns -20.
            Do While w_retryCnt < 3     'ロックの場合3回までリトライ
                w_com01Err = gcnnMain.RunSql(w_sqlstr, w_rtn)
                If w_com01Err = Com01Def.Com01Err.LockErr Then
                    w_retryCnt = w_retryCnt + 1
                    If w_retryCnt >= 3 Then
                        intRtn = -20
                        PO_ErrMsg = "他の端末で処理中のため、端末マスタを更新できません。"
                        Return intRtn
                    End If
                    Continue Do
                ElseIf w_com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "端末マスタの更新に失敗しました。"
                    Return intRtn
                End If
                ' Exactly one affected row is required: 0 means no row for this terminal ID and
                ' more than one means duplicates, and both fail with -255.
                If w_rtn = 1 Then   '１件ならOK
                    Exit Do
                Else            '１件でない場合
                    PO_ErrMsg = "端末マスタの更新に失敗しました。"
                    Return intRtn
                End If
            Loop
            w_com01Err = gcnnMain.Commit()
            If w_com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                Return intRtn
            End If
            w_Tran = False
            ' After a successful commit w_Tran is False, so the Finally block does not roll back.
            gcnnMain.Close()

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name

        Finally
            ' Every failure path sets PO_ErrMsg, so the message is shown here; the caller does not
            ' show it again.
            If PO_ErrMsg <> ("") Then
                MessageBox.Show(PO_ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If w_Tran = True Then
                gcnnMain.RollBack()
                w_Tran = False
            End If
        End Try
        Return intRtn

    End Function

    Private Sub cboKaisya_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKaisya.SelectedIndexChanged
        '事業所名の置き換え
        gstrKaiCd = Strings.Left(cboKaisya.Text, 4)
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

        m_click += 1

        If m_click = 15 Then
            ' Adds a "9999:規定値" entry to the company list; Load never adds it, because it is not
            ' in garrKaisya.
            cboKaisya.Items.Add("9999:規定値")
        End If

    End Sub
End Class
