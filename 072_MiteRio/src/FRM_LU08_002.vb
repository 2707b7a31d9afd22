''' <summary>
''' Lets the user set and save the search conditions for the sales and receipts daily report, then
''' hands them back through the shared m_Joken structure. The constructor fills the controls from
''' m_Joken and from values saved in the program's INI file by an earlier run. btnOk_Click (also
''' reached with F5) runs ErrCheck and then SetSyosaiJoken, which must run in that order so that the
''' trimmed product name is what gets copied. It then writes the printer, grouping and zero-day
''' choices back to the INI file and closes with OK. A failure at any step is reported in a warning
''' box, and in the constructor it also sets the result to Abort.
''' </summary>
Public Class FRM_LU08_002
    Public m_selectJokenIdx As Integer

#Region "Form_Load"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErrMsg As String = ""
        Dim w_IniValue As String = ""
        Try
            Dim ii As Integer
            '組織コンボボックス作成
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' Any error text this call leaves in strErrMsg is not checked here; the Finally block
            ' shows it once construction ends.
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)
            cboJigyou.Text = ""
            txtDenTiku.Text = ""
            txtDenBuka.Text = ""
            txtDenTanto.Text = ""
            txtHinCd.Text = ""
            txtHinNm.Text = ""
            lblBukaNm.Text = ""
            lblShohinNm.Text = ""
            lblTikuNm.Text = ""
            lblTanRm.Text = ""
            chkGroup.Checked = False
            Dim strPrinter As String = ""
            Dim strPrinterWan As String = ""
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", w_IniValue) = 0 And w_IniValue <> "" Then
                strPrinterWan = Trim(w_IniValue)
            End If
            Dim strPrinterCode As String = Com02.Com02_CheckWanPrinter(strPrinterWan, "", False)
            Dim aryPrinter As String() = FK04.FK04_GetPrinter(strPrinter)
            For ii = 0 To aryPrinter.Length - 1
                cboPrinter.AddList(aryPrinter(ii), aryPrinter(ii))
            Next ii
            ' If a saved printer code was resolved, it is selected. Otherwise the code matches
            ' strPrinter, and if nothing matches, the first listed printer is selected, so a
            ' non-empty list always ends with a selection.
            If strPrinterCode <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinterCode, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinter, True, 0, 1)
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If
            ' chkGroup stays unchecked when the key is missing or holds anything other than "0" or
            ' "1". The saved group key is read only when chkGroup is "1". If rdoKey is missing,
            ' grouping is switched back off. An unknown rdoKey value falls back to the first
            ' option.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkGroup", w_IniValue) = 0 Then
                If w_IniValue = "0" Then
                    chkGroup.Checked = False
                ElseIf w_IniValue = "1" Then
                    chkGroup.Checked = True
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "rdoKey", w_IniValue) = 0 Then
                        If w_IniValue = "1" Then
                            rdoToksk.Checked = True
                        ElseIf w_IniValue = "2" Then
                            rdoTiku.Checked = True
                        ElseIf w_IniValue = "3" Then
                            rdoBuka.Checked = True
                        ElseIf w_IniValue = "4" Then
                            rdoTanto.Checked = True
                        Else
                            rdoToksk.Checked = True
                        End If
                    Else
                        chkGroup.Checked = False
                    End If
                End If
            Else
                chkGroup.Checked = False
            End If
            ' Called directly because setting Checked to the value it already holds raises no
            ' CheckedChanged event. Without this call, pnlGroupKey could stay out of step with the
            ' checkbox after loading.
            chkGroup_CheckedChanged(Nothing, Nothing)
            '全て０円の日は除外'''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkZero", w_IniValue) = 0 Then
                If w_IniValue = "0" Then
                    chkZero.Checked = False
                ElseIf w_IniValue = "1" Then
                    chkZero.Checked = True
                Else
                    chkZero.Checked = True
                End If
            Else
                chkZero.Checked = True
            End If
            ' Restores the previous run's conditions. Each code is written and then passed through
            ' CdCheck before the next one. A Torihiki value matching no case leaves the radio
            ' buttons as the designer set them.
            With m_Joken
                FK04.FK04_GetComboSelectIndex(cboJigyou, .JigyouCd, True, 0, 0)
                txtDenBuka.Text = .BukaCd
                txtDenBuka.CdCheck()
                txtDenTanto.Text = .TanCd
                txtDenTanto.CdCheck()
                txtDenTiku.Text = .TikuCd
                txtDenTiku.CdCheck()
                txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()
                txtHinNm.Text = .Hinmei_Like
                Select Case .Torihiki
                    Case enmJokenTorihiki.Kake
                        radTorihikiKake.Checked = True
                    Case enmJokenTorihiki.Cash
                        radTorihikiCash.Checked = True
                    Case enmJokenTorihiki.Mae
                        radTorihikiMae.Checked = True
                    Case enmJokenTorihiki.All
                        radTorihikiAll.Checked = True
                End Select
            End With
            SetHyojiCtrl()
            'フォーカス設定
            Me.ActiveControl = Me.cboJigyou
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上入金日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort tells the caller that the form could not be prepared, even if it is still
                ' shown.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try


    End Sub
#End Region

#Region "Form_KeyDown"
    Private Sub FRM_LU08_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' While a custom drop-down is open, Escape and F5 are left to it instead of closing or
        ' confirming the form.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If
        If Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5   'OK
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "画面項目制御"
    ''' <summary>
    ''' 画面項目の使用可不可制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetHyojiCtrl()
    End Sub
#End Region

#Region "エラーチェック"
    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ(OUT)</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255, so an exception before the end returns a negative value that btnOk_Click
        ' treats as failure.
        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""
            'スペースカット
            txtHinNm.Text = Trim(txtHinNm.Text)
            ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
        Return ret
    End Function
#End Region

#Region "条件セット"
    ''' <summary>
    ''' 条件セット
    ''' </summary>
    ''' <param name="PO_Joken">条件(OUT)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(OUT)</param>
    ''' <returns>0:正常　0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function SetSyosaiJoken(ByRef PO_Joken As Joken, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = -255
        Try
            ' If no business unit is selected, SelectedItem is Nothing and this line throws. The
            ' method then returns -255 with the exception text in PO_ErrMsg.
            Dim strJigyouCd As String = CStr(cboJigyou.SelectedItem.Tag)
            ' Initialize runs before any field is set so any field not set below is reset rather
            ' than kept from the previous run.
            PO_Joken.Initialize()
            PO_Joken.JigyouCd = strJigyouCd
            PO_Joken.BukaCd = txtDenBuka.Text
            PO_Joken.TanCd = txtDenTanto.Text
            PO_Joken.TikuCd = txtDenTiku.Text
            PO_Joken.HinCd = txtHinCd.Text
            PO_Joken.Hinmei_Like = txtHinNm.Text
            ' Select Case True takes the first checked radio button in this order. If none is
            ' checked, Torihiki becomes All.
            Select Case True
                Case radTorihikiKake.Checked
                    PO_Joken.Torihiki = enmJokenTorihiki.Kake
                Case radTorihikiCash.Checked
                    PO_Joken.Torihiki = enmJokenTorihiki.Cash
                Case radTorihikiMae.Checked
                    PO_Joken.Torihiki = enmJokenTorihiki.Mae
                Case Else
                    PO_Joken.Torihiki = enmJokenTorihiki.All
            End Select

            PO_Joken.kaiPage = chkGroup.Checked
            ' When grouping is on but no key radio button is checked, groupKey keeps whatever
            ' value Initialize gave it.
            If PO_Joken.kaiPage Then
                If rdoToksk.Checked Then
                    PO_Joken.groupKey = enmGroupKey.Toksk
                ElseIf rdoTiku.Checked Then
                    PO_Joken.groupKey = enmGroupKey.Tiku
                ElseIf rdoBuka.Checked Then
                    PO_Joken.groupKey = enmGroupKey.Buka
                ElseIf rdoTanto.Checked Then
                    PO_Joken.groupKey = enmGroupKey.Tanto
                End If
            Else
                PO_Joken.groupKey = enmGroupKey.none
            End If
            ' The checked state of chkZero is copied as is, so unchecking it includes days where
            ' every amount is zero.
            PO_Joken.JogaiAllZero = chkZero.Checked
            ret = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
        Return ret
    End Function
#End Region

#Region "チェックボックスによる制御"
    Private Sub chkGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged
        If chkGroup.Checked Then
            pnlGroupKey.Enabled = True
        Else
            pnlGroupKey.Enabled = False
        End If
    End Sub
#End Region

#Region "OK"
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Try
            '画面項目のエラーチェック
            If ErrCheck(strErrMsg) < 0 Then Exit Sub
            ' m_Joken is changed only if both checks succeed. A failure exits here, and the
            ' Finally block shows strErrMsg.
            If SetSyosaiJoken(m_Joken, strErrMsg) < 0 Then Exit Sub

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 前回値保持用設定ファイル書き込み
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '//印刷
            If Me.cboPrinter.SelectedItem IsNot Nothing Then
                ' The selected item's display text is saved, not its value, and it is stored under
                ' the sibling "001" section that the constructor reads.
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
            End If

            If chkGroup.Checked = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkGroup", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkGroup", "0")
            End If
            ' The group key is saved even when grouping is off. For example, with grouping off and
            ' rdoBuka checked, chkGroup=0 and rdoKey=3 are written. The constructor reads rdoKey
            ' only after chkGroup is "1", so this key takes effect only once grouping is turned on
            ' again.
            If rdoToksk.Checked = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "rdoKey", "1")
            ElseIf rdoTiku.Checked = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "rdoKey", "2")
            ElseIf rdoBuka.Checked = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "rdoKey", "3")
            ElseIf rdoTanto.Checked = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "rdoKey", "4")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "rdoKey", "1")
            End If
            'chkZero
            If chkZero.Checked = True Then
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZero", "1")
            Else
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZero", "0")
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' DialogResult is set before Close, so the caller sees OK and can read m_Joken.
            Me.Close()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & st.GetMethod().Name
        Finally
            ' Shows errors from ErrCheck, SetSyosaiJoken or any exception caught above. The form
            ' stays open in those cases.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "売上入金日計表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "キャンセル"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Also reached with Escape. No DialogResult is set here, and m_Joken and the INI file are
        ' left unchanged.
        Me.Close()
    End Sub
#End Region

End Class
