' A condition dialog for the receivables balance list report that copies the shared condition
' object MDL_LU30_Main.m_Joken into its controls when built and writes the controls back into it
' when OK is pressed. The constructor fills the combos and labels, calls InitControl, then
' restores the printer remembered in the program's ini file. btnOk_Click calls SetJoken, checks
' that a printer is chosen, saves it to the ini and closes with DialogResult.OK so the caller can
' read the updated conditions. Errors are gathered in a message string and shown in one Finally
' block.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.Editors

Public Class FRM_LU30_002
#Region "フォームロード"
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Collects any error text; the Finally block shows it and marks the dialog Abort, so every
        ' failure path only needs to fill this string.
        Dim strRtn As String = "" 'ERRMSG

        Try
            'ショートカットセット
            Call CtlDef.SetShortcuts(Me, GcShortcut1)

            '入金グループ区分
            cboNyukinGrpKbn.Items.Clear()
            Call FK04.FK04_SetCombo_NyukinGrp(True, strRtn, cboNyukinGrpKbn)
            ' Picks the first group as a default; InitControl below then selects the saved group
            ' if it is found.
            cboNyukinGrpKbn.SelectedIndex = 0

            '請求先区分名
            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

            '各項目初期化
            If InitControl(strRtn) < 0 Then
                Exit Sub
            End If

            '前回使用プリンタ取得
            Dim strZenkaiPrinterName As String = ""
            Dim strMyPgIniFile As String = ""
            Dim strZenkaiPrinterNameWithPort As String = ""
            Dim strWanPrinter As String = ""

            strMyPgIniFile = FK01.gstrMyPgIniFullPath
            ' The section name swaps "002" for "001" in the form name, so FRM_LU30_002 reads
            ' section FRM_LU30_001. btnOk_Click writes to the same section. Only a non-empty value
            ' is kept, trimmed.
            If Com05.Com05_IniGet(strMyPgIniFile, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", _
                                  strZenkaiPrinterName) = 0 And strZenkaiPrinterName <> "" Then
                strZenkaiPrinterNameWithPort = Trim(strZenkaiPrinterName)
            End If

            '対象帳票が前回と異なる場合
            strWanPrinter = Com02.Com02_CheckWanPrinter(strZenkaiPrinterNameWithPort)

            'プリンタ名設定処理
            Dim astrPrinterNm() As String
            Dim i As Integer
            Dim strDefaultPrinterNm As String = ""

            'ローカルプリンタ名取得
            astrPrinterNm = FK04.FK04_GetPrinter(strDefaultPrinterNm)
            ' Each printer name is added as both the shown text and the value.
            For i = 0 To astrPrinterNm.Length - 1
                '全てのローカルプリンタ設定
                cboPrinter.AddList(astrPrinterNm(i), astrPrinterNm(i))
            Next

            '前回使用プリンタ（優先）が存在している場合
            If strWanPrinter <> "" Then
                ' The parentheses around cboPrinter pass it as an expression, so a ByRef parameter
                ' cannot replace the variable.
                Call FK04.FK04_GetComboSelectIndex((cboPrinter), strWanPrinter)
            Else
                Call FK04.FK04_GetComboSelectIndex((cboPrinter), strDefaultPrinterNm)
                '前回使用プリンタ無、デフォルトプリンタ無、の場合
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = txtTanCd

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message names this class
            ' and method.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            'ERRMSG
            strRtn = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "売掛残高一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Lets the caller see that setup failed before the dialog is used.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region

#Region "起動関数"
#End Region

#Region "コントロール初期化"


#End Region

#Region "フォームキーイベント"
    Private Sub FRM_LU30_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' While a custom control's dropdown is open, keys belong to it and are not treated as
        ' shortcuts.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = True Then

            Select Case e.KeyCode

                Case Keys.Escape
                    e.Handled = True
                    ' The handlers ignore sender and e, so Nothing is safe to pass; Escape acts
                    ' like the Cancel button.
                    btnCancel_Click(Nothing, Nothing)

                Case Keys.F5 '実行
                    e.Handled = True
                    ' F5 runs the same path as the OK button.
                    btnOk_Click(Nothing, Nothing)

            End Select
        End If

    End Sub

#End Region

#Region "ボタンクリック処理"
    ''' <summary>
    ''' ok
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strRtn As String = "" 'ERRMSG
        Dim intRtn As Integer = -255 'Functionの戻り値      

        Try
            ' The conditions are written into m_Joken before the printer check, so they are
            ' already stored even if the printer check then stops the close.
            intRtn = SetJoken(strRtn)
            If intRtn < 0 Then
                Exit Sub
            End If

            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "売掛残高一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Saving under the section read in the constructor means the next opening preselects
            ' this printer.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            'メインフォーム側でプロパティ参照
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            'ERRMSG
            strRtn = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strRtn <> "" Then
                MessageBox.Show(strRtn, "売掛残高一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Closes without calling SetJoken, so m_Joken keeps the values it had when the dialog
        ' opened.
        Me.Close()

    End Sub
#End Region

#Region "ユーザー処理"
    ''' <summary>
    ''' インプットの値をクラステータに移行
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure code; only the path that finishes the With block returns 0.
        InitControl = -255
        Try
            With MDL_LU30_Main.m_Joken
                txtTanCd.Text = .TokTanCd
                ' CdCheck is called right after each code box gets its text.
                txtTanCd.CdCheck()
                txtTikuCd.Text = .TokTikuCd
                txtTikuCd.CdCheck()
                ' Matches the saved group text, which SetJoken stores trimmed, against the combo
                ' entries.
                FK04.FK04_GetComboSelectIndex((cboNyukinGrpKbn), .NyukinGrpKbn)
                txtTokskKbn1.Text = .TokskKbn1
                txtTokskKbn2.Text = .TokskKbn2
                txtTokskKbn3.Text = .TokskKbn3
                txtTokskKbn4.Text = .TokskKbn4
                txtTokskKbn5.Text = .TokskKbn5

                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_StartZan0.Checked = .Jogai_StartZan0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0

                ' Any value other than Ari or Nasi selects the Nomi radio button, so one of the
                ' three is always checked.
                If .Jisya = MDL_LU30_001.JisyaSyuturyoku.Ari Then
                    radJisyaKomi.Checked = True
                Else
                    If .Jisya = MDL_LU30_001.JisyaSyuturyoku.Nasi Then
                        radJisyaNasi.Checked = True
                    Else
                        radJisyaNomi.Checked = True
                    End If
                End If

                ' False selects the Nasi button, keeping the pair exclusive.
                If .DenkuSyosai = True Then
                    radDenkuSyosaiAri.Checked = True
                Else
                    radDenkuSyosaiNasi.Checked = True
                End If

            End With

            Return 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            'ERRMSG
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try
        ' Reached only after the Catch has filled PO_ErrMsg.
        Return -255
    End Function


    ''' <summary>
    ''' クラステータにインプットの値を移行
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Mirrors InitControl in reverse. Same codes: 0 for success, -255 with the message in
        ' PO_ErrMsg.
        SetJoken = -255
        Try

            With MDL_LU30_Main.m_Joken
                '都度指定
                .TokTanCd = txtTanCd.Text       '請求先の担当者
                .TokTikuCd = txtTikuCd.Text     '請求先の地区
                ' Stores the trimmed item text rather than the index, so InitControl can find it
                ' again by text.
                .NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim          '入金グループ区分
                .TokskKbn1 = txtTokskKbn1.Text  '請求先区分1
                .TokskKbn2 = txtTokskKbn2.Text  '請求先区分2
                .TokskKbn3 = txtTokskKbn3.Text  '請求先区分3
                .TokskKbn4 = txtTokskKbn4.Text  '請求先区分4
                .TokskKbn5 = txtTokskKbn5.Text  '請求先区分5

                '固定条件
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked     '発生０円除外
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked '開始残高０円除外
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked     '終了残高０円除外
                .Jogai_All0 = chkJogai_All0.Checked           '全ての金額０の場合は除外
                '自社出力
                If radJisyaKomi.Checked Then          '込み
                    .Jisya = MDL_LU30_001.JisyaSyuturyoku.Ari
                ElseIf radJisyaNasi.Checked Then      'なし
                    .Jisya = MDL_LU30_001.JisyaSyuturyoku.Nasi
                Else                                  'のみ
                    .Jisya = MDL_LU30_001.JisyaSyuturyoku.Nomi
                End If
                ' True only when the Ari button is checked; the Nasi button needs no separate
                ' test.
                .DenkuSyosai = radDenkuSyosaiAri.Checked  '伝区詳細出力 あり
            End With

            Return 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            'ERRMSG
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try
        ' Reached only when an exception was caught while copying the values.
        Return -255
    End Function

#End Region

End Class
