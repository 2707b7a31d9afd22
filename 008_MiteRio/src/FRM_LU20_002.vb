''' <summary>
''' Modal dialog for editing the collection-schedule report conditions held in MDL_LU20_Main.m_Joken
''' and for choosing the printer. The constructor copies m_Joken into the controls through
''' InitControl, fills the printer combo and preselects a printer. OK (also F5) checks the
''' closing-date range and the printer, writes the controls back through SetJoken, saves the printer
''' name to the ini file and closes with DialogResult.OK. Escape or Cancel closes without writing
''' anything back. A constructor error shows a warning and sets DialogResult to Abort.
''' </summary>
Public Class FRM_LU20_002
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msgText As String = ""              'エラーメッセージ
        Dim WANPrinterName As String = ""
        Dim rtnCD As String

        Try

            'ショートカット設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '得意先区分ラベルセット
            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

            '初期化
            If InitControl(msgText) < 0 Then
                ' InitControl returns -255 and fills msgText on failure; Exit Sub still runs
                ' Finally, which shows that message and sets Abort.
                Exit Sub
            End If


            'プリンタリスト取得
            Dim strDefPrinter As String = ""
            Dim arrPrinteList() As String
            Dim WANPrinterInfName As String = ""

            '前回選択プリンタ取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", WANPrinterName) = 0 And WANPrinterName <> "" Then
                WANPrinterInfName = Trim(WANPrinterName)
            End If

            'WANプリンタキー再確認
            rtnCD = Com02.Com02_CheckWanPrinter(WANPrinterInfName, "", False)

            'プリンタ一覧取得
            arrPrinteList = FK04.FK04_GetPrinter(strDefPrinter)

            'コンボ設定
            For ii As Integer = 0 To arrPrinteList.Length - 1
                ' Each printer name serves as both the display text and the value of its entry.
                cboPrinter.AddList(arrPrinteList(ii), arrPrinteList(ii))
            Next

            '規定プリンタを選択（前回印刷時のプリンタキーではない時）
            If rtnCD <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, rtnCD, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                ' If the default printer is not in the list, the first entry is selected so the
                ' combo is not left empty while it has items.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = txtSimeYmdFr

            ' Leaving here with msgText still empty makes Finally show nothing and keeps the
            ' DialogResult unchanged.
            Exit Sub

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            msgText = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LU20_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom control's dropdown is open or the form is disabled, so
        ' Escape and F5 act on the form only when nothing is dropped down.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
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

    '-----------------------------------------------------------------------------------------------
    ' ボタンイベント
    '-----------------------------------------------------------------------------------------------
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim msgText As String = ""               'エラーメッセージ

        Try

            '締日
            If Trim(txtSimeYmdFr.Text) <> "" And Trim(txtSimeYmdTo.Text) <> "" Then
                ' The dates are compared as text, not as dates. This orders them correctly only
                ' while both use the same fixed-width digit layout. The check is skipped when
                ' either end is blank.
                If txtSimeYmdFr.Text > txtSimeYmdTo.Text Then
                    Me.ActiveControl = txtSimeYmdFr
                    MessageBox.Show("請求締日の範囲指定が不正です", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The conditions are written back before the printer is saved, so a failure here
            ' leaves the form open, the printer unsaved and the error shown by Finally.
            If SetJoken(msgText) < 0 Then
                Exit Sub
            End If

            '前回印刷プリンタの格納
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' OK signals the caller that m_Joken now holds the edited conditions.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Return

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            msgText = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No condition is written back, so m_Joken keeps the values it had when the form opened.
        Me.Close()
    End Sub

    '-----------------------------------------------------------------------------------------------
    ' 詳細設定からコントロール設定
    ' 
    ' PO_ErrMsg:エラーメッセージ格納領域 
    '-----------------------------------------------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every assignment completes; callers treat any negative
        ' value as failure.
        InitControl = -255

        Try

            With MDL_LU20_Main.m_Joken

                '請求締日
                txtSimeYmdFr.Text = .SimeYmdFr
                txtSimeYmdTo.Text = .SimeYmdTo

                '分類コード1
                txtTokskBnrCd.Text = .TokBnrCd1
                txtTokskBnrCd.CdCheck()

                txtTanCd.Text = .TokTanCd
                txtTanCd.CdCheck()

                '得意先区分
                txtTokskKbn1.Text = .TokskKbn1
                txtTokskKbn2.Text = .TokskKbn2
                txtTokskKbn3.Text = .TokskKbn3
                txtTokskKbn4.Text = .TokskKbn4
                txtTokskKbn5.Text = .TokskKbn5

                chkJogai_All0.Checked = .Jogai_All0
            End With

            ' 0 is returned only after all fields have been loaded.
            InitControl = 0

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------
    ' 詳細設定再設定
    ' 
    ' PO_ErrMsg:エラーメッセージ格納領域 
    '-----------------------------------------------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Same pattern as InitControl: -255 stays on any exception, and PO_ErrMsg carries the
        ' text.
        SetJoken = -255

        Try

            '都度指定条件と固定条件を再設定
            With MDL_LU20_Main.m_Joken

                ' Only the dates are trimmed; the code and category texts are stored as typed.
                .SimeYmdFr = txtSimeYmdFr.Text.Trim
                .SimeYmdTo = txtSimeYmdTo.Text.Trim

                .TokBnrCd1 = txtTokskBnrCd.Text
                .TokTanCd = txtTanCd.Text

                .TokskKbn1 = txtTokskKbn1.Text
                .TokskKbn2 = txtTokskKbn2.Text
                .TokskKbn3 = txtTokskKbn3.Text
                .TokskKbn4 = txtTokskKbn4.Text
                .TokskKbn5 = txtTokskKbn5.Text

                '全て0除外
                .Jogai_All0 = chkJogai_All0.Checked
            End With

            SetJoken = 0

        Catch ex As Exception
            Dim objStack As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------
    '   請求締日(Fr)・(To)の大小チェック
    '-----------------------------------------------------------------------------------------------
    Private Sub txtSimeYmdFr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSimeYmdFr.Validated
        ' When focus leaves the From box, To is raised to From if it is lower as text. For
        ' example, From "0005" and To "0003" gives To "0005". An empty To is also lower than any
        ' non-empty From, so it is filled with From.
        If txtSimeYmdTo.Text < txtSimeYmdFr.Text Then
            txtSimeYmdTo.Text = txtSimeYmdFr.Text
        End If

    End Sub


End Class
