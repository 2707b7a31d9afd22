' Handles the interactive parts of the operation settings form. Four radio buttons switch which
' settings panel is shown, and the accounting-software combo box shows or hides the group tied to
' one software choice. A background worker tests a database connection and reports the outcome.
' The connection in _bugyoConnection is opened on the worker thread and is closed, disposed and
' cleared when the worker completes, so it must be assigned again before each run. Elsewhere,
' enmCol column indexes feed the description label from spdMain, the FAQ text boxes rebuild an
' openable link, and Opedetail turns change lists into operation log entries.
Imports FarPoint.Win.Spread.CellType

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

#Region "変数定義"
    Private Enum MyMode
        InitErr
        Init
        Kakutei
    End Enum

    ''' <summary>
    ''' Column indexes of the spdMain sheet; ColEnd is 8, one past the last real column (Caption 5
    ''' to HyojiOk 7).
    ''' </summary>
    Public Enum enmCol
        UnyoKey = 0
        KeyNm = 1
        UnyoVal = 2
        UnyoValHyoji = 3
        UnyoValNew = 4

        Caption = 5
        HenkoOk = 6
        HyojiOk = 7

        ColEnd = 8

    End Enum

#End Region

#Region "ラジオボタン -CheckChanged"
    ''' <summary>
    ''' One handler serves all four buttons, so it runs for both the button being unchecked and the
    ''' one being checked; it rebuilds the whole state from the Checked flags each time, so running
    ''' twice gives the same result. Exactly one panel ends up visible, with its button painted
    ''' m_colorSelected.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged

        If RadioButton1.Checked Then        '奉行手入力
            pnlDefault.Visible = True
            RadioButton1.BackColor = Me.m_colorSelected
            pnlSonota.Visible = False
            RadioButton4.BackColor = gcolorButtonBack
            pnlKaikei.Visible = False
            RadioButton2.BackColor = gcolorButtonBack
            pnlHyoji.Visible = False
            RadioButton3.BackColor = gcolorButtonBack
            Me.ActiveControl = Me.spdMain
            lblSetumei.Visible = True
        ElseIf RadioButton2.Checked Then    '会計ソフト
            pnlDefault.Visible = False
            RadioButton1.BackColor = gcolorButtonBack
            pnlSonota.Visible = False
            RadioButton4.BackColor = gcolorButtonBack
            pnlKaikei.Visible = True
            RadioButton2.BackColor = Me.m_colorSelected
            pnlHyoji.Visible = False
            RadioButton3.BackColor = gcolorButtonBack
            Me.ActiveControl = Me.cboKAIKEI_SOFT
            lblSetumei.Visible = False
        ElseIf RadioButton4.Checked Then    'その他
            pnlDefault.Visible = False
            RadioButton1.BackColor = gcolorButtonBack
            pnlSonota.Visible = True
            RadioButton4.BackColor = Me.m_colorSelected
            pnlKaikei.Visible = False
            RadioButton2.BackColor = gcolorButtonBack
            pnlHyoji.Visible = False
            RadioButton3.BackColor = gcolorButtonBack
            Me.ActiveControl = Me.chkNykFuriDenku_Siyo_1
            lblSetumei.Visible = False
        Else                                '表示設定
            pnlDefault.Visible = False
            RadioButton1.BackColor = gcolorButtonBack
            pnlSonota.Visible = False
            RadioButton4.BackColor = gcolorButtonBack
            pnlKaikei.Visible = False
            RadioButton2.BackColor = gcolorButtonBack
            pnlHyoji.Visible = True
            RadioButton3.BackColor = Me.m_colorSelected
            Me.ActiveControl = Me._displaySpread
            lblSetumei.Visible = False
        End If
    End Sub
#End Region

#Region "機能：コンボボックス「cboKAIKEI_SOFT」 - KeyDown"
    Private Sub cboKAIKEI_SOFT_KeyDown(sender As Object, e As KeyEventArgs) Handles cboKAIKEI_SOFT.KeyDown
        ' This key makes the combo editable and reveals RadioButton3; nothing in this class hides
        ' it again.
        If e.KeyCode = Keys.Oemtilde Then       '半角/全角キーを開放する
            cboKAIKEI_SOFT.ReadOnly = False
            RadioButton3.Visible = True
        End If
    End Sub

#End Region

#Region "機能：コンボボックス「cboKAIKEI_SOFT」 - SelectedIndexChanged"
    '-- 機能   : 選択した場合にイベントが発生します.
    Private Sub cboKAIKEI_SOFT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKAIKEI_SOFT.SelectedIndexChanged

        Dim intRet As FKDef.genmKaikeiSoft

        ' The item's Tag holds the software code as a value convertible to an integer.
        intRet = CInt(cboKAIKEI_SOFT.SelectedItem.Tag)

        If intRet = FKDef.genmKaikeiSoft.Bugyo_i Then  ' i の場合は奉行連動ごとのグループを表示しないようにする
            ' 2014/07/18 勘定奉行i10/23お急ぎ対応バックアップ該当バージョン表示　start　-----
            _bugyoGroup.Visible = True
            ' Department21Panel is hidden and DepartmentIPanel docked to the top only in this
            ' branch; the Else branch hides the group but leaves both panels as they were.
            Department21Panel.Visible = False
            DepartmentIPanel.Visible = True
            DepartmentIPanel.Dock = DockStyle.Top
            ' 2014/07/18 勘定奉行i10/23お急ぎ対応バックアップ該当バージョン表示　end　-----
        Else
            _bugyoGroup.Visible = False    ' それ以外は奉行連動ごとのグループを非表示にする
        End If
        Exit Sub
    End Sub
#End Region

#Region "普通にオープン"
    '-- 機能   :  その他で奉行データベースに接続できるかどうかを調べる
    Private Sub bgWorkerBugyo_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerBugyo.DoWork
        Dim strMessage As String = ""
        Dim lngRet As Long
        Try

            ' Preset to -255 so that an early Return or an exception leaves a failure code; 0 is
            ' set only after Open succeeds.
            e.Result = -255

            lngRet = _bugyoConnection.Open
            ' Any non-zero return from Open counts as failure, and the connection's ErrorMessage
            ' is appended to the warning.
            If lngRet <> 0 Then
                strMessage = "奉行データベースに接続できませんでした " & vbNewLine & _bugyoConnection.ErrorMessage
                Return
            End If

            MessageBox.Show("奉行データベースに接続できました", "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Result = 0


        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message ends with this class's type name and the
            ' handler's name; the same pattern recurs in the other handlers.
            Dim sf As StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                sf.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerBugyo_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerBugyo.ProgressChanged
    End Sub

    Private Sub bgWorkerBugyo_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerBugyo.RunWorkerCompleted
        Dim strMessage As String = ""

        Try

            ' Brings the form back to the front before the result is read; the result code is
            ' converted but not acted on here.
            Call FK01_FncToTopGamenEx(Me.Handle, strMessage)

            Dim lngRet As Integer = CInt(e.Result)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                sf.GetMethod().Name
        Finally
            ' Runs on success or failure: the form is re-enabled, the cursor reset and the
            ' progress animation stopped.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            ' The connection is released after every run, and the field is set to Nothing so a
            ' later run needs a fresh connection.
            If Not (_bugyoConnection Is Nothing) Then
                _bugyoConnection.Close()
                _bugyoConnection.Dispose()
                _bugyoConnection = Nothing
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region "説明出力"
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Builds the label as the key name in 【】 brackets followed by the caption, e.g. KeyNm "A"
        ' and Caption "B" give "【A】B"; the column argument is not used.
        lblSetumei.Text = String.Format("【{0}】", spdMain.ActiveSheet.Cells(PI_Row, CInt(enmCol.KeyNm)).Text) & spdMain.ActiveSheet.Cells(PI_Row, CInt(enmCol.Caption)).Text
    End Sub
#End Region

#Region "FAQ"
    Private Sub txtFAQ_VerNo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFAQ_UserId.TextChanged, txtFAQ_VerNo.TextChanged
        ' Either text box changing recomputes the link text from both current values.
        lblFAQ_Url.Text = FK01.GetFAQ_Url(txtFAQ_VerNo.Text, txtFAQ_UserId.Text)
    End Sub

#Region "機能: ラベル 「lblFAQ_Url」 - LinkClicked"
    Private Sub lblFAQ_Url_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lblFAQ_Url.LinkClicked

        Dim strMessage As String = ""
        Try
            ' The link label's text is passed as is; any failure to open it is shown as a warning
            ' instead of propagating.
            COM08_OpenFile(lblFAQ_Url.Text)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                sf.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#End Region

#Region "操作ログ"
    '-- 機能   : 操作ログ用に変更データを取得する(連動確定）
    '-- 返り値 : なし
    Private Sub Opedetail(ByVal PI_list As List(Of String), ByVal PI_Kbn As Integer)


        Dim lngRet As Long
        Dim strOpetext As String = ""

        Try
            ' Kind 1 packs items into entries of up to seven, joined by ", ". With nine items, the
            ' first entry holds items 0 to 6; after RemoveRange(0, 7) two remain, and the second
            ' entry holds those two. The caller's list is emptied by this loop. An empty list
            ' throws on the first index, and the Catch ends the method with nothing written.
            If PI_Kbn = 1 Then
                Do
                    strOpetext = "導入/規定値設定: "
                    For COL As Integer = 0 To 6
                        strOpetext = strOpetext & PI_list(COL)

                        ' Stops after the last remaining item or the seventh item, whichever comes
                        ' first, so no trailing comma is added.
                        If COL = PI_list.Count - 1 Or COL = 6 Then
                            Exit For
                        Else
                            strOpetext = strOpetext & ", "
                        End If
                    Next COL
                    If PI_list.Count >= 7 Then
                        PI_list.RemoveRange(0, 7)
                    Else
                        PI_list.RemoveRange(0, PI_list.Count)
                    End If
                    lngRet = FK01_WriteOpeLog("更新", strOpetext)
                Loop While PI_list.Count <> 0
            ElseIf PI_Kbn = 2 Then
                strOpetext = "会計連動: "
                ' Kinds 2 and other values write one log entry per item, each item's text logged
                ' on its own.
                For COL As Integer = 0 To PI_list.Count - 1
                    lngRet = FK01_WriteOpeLog("更新", PI_list(COL))
                Next COL
            Else
                strOpetext = "オプション: "
                For COL As Integer = 0 To PI_list.Count - 1
                    lngRet = FK01_WriteOpeLog("更新", PI_list(COL))
                Next COL
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

End Class
