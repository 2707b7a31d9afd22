' Shows and edits the conditions for a payables balance listing before it is printed. The
' constructor copies the shared condition object MDL_LS30_Main.m_Joken into the controls through
' InitControl, then fills the printer combo and preselects the last printer saved in an INI file.
' OK copies the controls back through SetJoken, checks that a printer is chosen, saves that
' printer to the INI file and closes with DialogResult.OK. Errors are turned into a message with
' the failing type and method, then shown in a message box.
Imports GrapeCity.Win.Editors
Public Class PayableBalanceDetailForm

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します

        Dim strErrMsg As String = ""
        Try
            Dim lngIdx As Integer = 0
            Dim strPrinterName As String = ""
            Dim strPrinterListAll() As String = Nothing
            Dim frm As Form = Me
            Dim sc As GcShortcut = Me.GcShortcut1
            CtlDef.SetShortcuts(frm, sc, Nothing, True)
            Me.GcShortcut1 = sc

            '仕入先区分名を表示
            Me.SupplierCategoryName1Label.Text = FK01.gstrSIRSK_KBN1
            Me.SupplierCategoryName2Label.Text = FK01.gstrSIRSK_KBN2
            Me.SupplierCategoryName3Label.Text = FK01.gstrSIRSK_KBN3
            Me.SupplierCategoryName4Label.Text = FK01.gstrSIRSK_KBN4
            Me.SupplierCategoryName5Label.Text = FK01.gstrSIRSK_KBN5

            ' Exit Sub inside Try still runs Finally. A failure here shows the message InitControl
            ' returned and sets DialogResult to Abort, with the printer combo left empty.
            If InitControl(strErrMsg) < 0 Then
                Exit Sub
            End If

            'プリンタの情報取得
            Dim strPrinter As String = ""
            Dim str1FrmIni As String
            Dim strInf As String
            str1FrmIni = ""
            strInf = ""
            ' The INI section is the form's Name with "002" replaced by "001", so a name such as
            ' FRM_LS30_002 reads section FRM_LS30_001. The stored value is used only when the read
            ' returns 0 and the value is not empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strInf) = 0 And Not strInf = "" Then
                strInf = Trim(strInf)
                str1FrmIni = strInf
            End If
            strPrinter = Com02.Com02_CheckWanPrinter(str1FrmIni, "", False)

            ' strPrinterName is passed in here and reused below as the name to select when no
            ' saved printer name comes back.
            strPrinterListAll = FK04.FK04_GetPrinter(strPrinterName)

            ' Each printer name is added as both the item text and its value.
            For lngIdx = 0 To strPrinterListAll.Length - 1
                cboPrinter.AddList(strPrinterListAll(lngIdx), strPrinterListAll(lngIdx))
            Next

            If Not strPrinter = "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinterName, True, 0, 1)

                ' Only in this fallback branch is the first item forced as the selection when no
                ' match was found and the list is not empty.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = txtTanCd

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' Frame 0 of a new StackTrace is the current method, so the message names this form
            ' type and ".ctor".
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "買掛残高一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that setup failed. The form itself is not closed here.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub FRM_LS30_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and F5 are ignored while a custom control's dropdown is open or the form is
        ' disabled.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.Escape
                        e.Handled = True
                        btnCancel_Click(Nothing, Nothing)
                    Case Keys.F5
                        e.Handled = True
                        btnOk_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Try
            ' SetJoken writes into the shared m_Joken before the printer check, so the conditions
            ' are stored even when the printer check then stops the close.
            If SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "買掛残高一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The printer is saved under the same section and key the constructor reads, so the
            ' next opening preselects it.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "買掛残高一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Cancel skips SetJoken and leaves m_Joken as it was.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Returns 0 on success. The result is preset to -255, so any exception returns -255 with the
    ''' message in PO_ErrMsg.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255
        Try
            With MDL_LS30_Main.m_Joken
                Me.txtTanCd.Text = .SirTanCd
                Me.txtTanCd.CdCheck()
                Me.txtTikuCd.Text = .SirTikuCd
                Me.txtTikuCd.CdCheck()
                Me.txtSirskKbn1.Text = .SirskKbn1
                Me.txtSirskKbn2.Text = .SirskKbn2
                Me.txtSirskKbn3.Text = .SirskKbn3
                Me.txtSirskKbn4.Text = .SirskKbn4
                Me.txtSirskKbn5.Text = .SirskKbn5
                Me.chkJogai_Hassei0.Checked = .Jogai_Hassei0
                Me.chkJogai_StartZan0.Checked = .Jogai_StartZan0
                Me.chkJogai_EndZan0.Checked = .Jogai_EndZan0
                Me.chkJogai_All0.Checked = .Jogai_All0
                ' Ari checks radJisyaKomi and Nasi checks radJisyaNasi; any other value checks
                ' radJisyaNomi. SetJoken maps these back the same way.
                Select Case .Jisya
                    Case PayableBalanceReport.JisyaSyuturyoku.Ari
                        Me.radJisyaKomi.Checked = True
                    Case PayableBalanceReport.JisyaSyuturyoku.Nasi
                        Me.radJisyaNasi.Checked = True
                    Case Else
                        Me.radJisyaNomi.Checked = True
                End Select
                ' The boolean DenkuSyosai picks one of two radio buttons. SetJoken stores True
                ' only when radDenkuSyosaiAri is checked.
                If .DenkuSyosai Then
                    Me.radDenkuSyosaiAri.Checked = True
                Else
                    Me.radDenkuSyosaiNasi.Checked = True
                End If
            End With
            InitControl = 0
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        End Try

    End Function
    ''' <summary>
    ''' Mirrors InitControl: it copies every control back into m_Joken and uses the same 0 / -255
    ''' return rule with the message in PO_ErrMsg.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            With MDL_LS30_Main.m_Joken
                .SirTanCd = Me.txtTanCd.Text
                .SirTikuCd = Me.txtTikuCd.Text
                .SirskKbn1 = Me.txtSirskKbn1.Text
                .SirskKbn2 = Me.txtSirskKbn2.Text
                .SirskKbn3 = Me.txtSirskKbn3.Text
                .SirskKbn4 = Me.txtSirskKbn4.Text
                .SirskKbn5 = Me.txtSirskKbn5.Text
                .Jogai_Hassei0 = Me.chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = Me.chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = Me.chkJogai_EndZan0.Checked
                .Jogai_All0 = Me.chkJogai_All0.Checked
                If Me.radJisyaKomi.Checked Then
                    .Jisya = PayableBalanceReport.JisyaSyuturyoku.Ari
                ElseIf Me.radJisyaNasi.Checked Then
                    .Jisya = PayableBalanceReport.JisyaSyuturyoku.Nasi
                Else
                    .Jisya = PayableBalanceReport.JisyaSyuturyoku.Nomi
                End If
                .DenkuSyosai = Me.radDenkuSyosaiAri.Checked
            End With
            SetJoken = 0
        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        End Try
    End Function
End Class
