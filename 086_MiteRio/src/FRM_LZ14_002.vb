' Settings dialog for the product lot ledger print. The constructor fills the office combo and
' category labels, loads the filter controls from m_Joken, and preselects a printer saved in the
' ini file. OK writes the controls back into m_Joken, requires a printer, saves its name under the
' same ini entry and returns DialogResult.OK. m_Joken is read when the dialog opens and written
' only on OK, and Cancel leaves it unchanged. Any constructor error is shown and sets DialogResult
' to Abort.
Option Explicit On
Imports GrapeCity.Win.Editors
Public Class FRM_LZ14_002
    '****************************************************************************************
    '* クラス名：FRM_LZ14_002
    '* クラス日本語名：（LZ14）帳票LZ14 商品ロット別台帳の印刷設定
    '*****************************************************************************************

    Private Sub FRM_LZ14_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a custom control's dropdown is open, the keys are left to the dropdown and not
        ' treated as form shortcuts.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub 'コントロールのロック時

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            ' Enter moves focus along a fixed chain from the fifth category box through the four
            ' exclusion checkboxes to the printer combo. Enter on any other control is left
            ' unhandled.
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtHinKbn5"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_Hassei0
                    Case "chkJogai_Hassei0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_StartZan0
                    Case "chkJogai_StartZan0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_EndZan0
                    Case "chkJogai_EndZan0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_All0
                    Case "chkJogai_All0"
                        e.Handled = True
                        Me.ActiveControl = cboPrinter
                End Select
            ' F5 runs the same path as the OK button.
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select

    End Sub

    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' strErrMsg collects any failure. The Finally block shows a non-empty message and aborts
        ' the dialog, even when InitControl fails and the Exit Sub leaves early.
        Dim strErrMsg As String = ""
        Dim strWork As String = ""

        Try
            Dim strInitPrtName As String
            Dim strPrtName As String
            Dim strDefUseName As String
            Dim Data() As String
            Dim Loop1 As Integer

            ' InitializeComponent() 呼び出しの後で初期化を追加します。

            'ショートカットをオブジェクトに割当
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '事業所コンボボックスに表示
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)

            ' The category captions come from FK01 globals, so the labels follow whatever names
            ' those globals hold.
            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5

            '画面の初期設定
            If InitControl(strErrMsg) < 0 Then Exit Sub

            ' The printer is chosen from the name saved last time, checked by
            ' Com02_CheckWanPrinter. If that check returns empty, the code falls back to
            ' strInitPrtName and then to the first list entry.
            strInitPrtName = ""
            strDefUseName = ""
            strPrtName = ""
            ' The ini section is the form name with "002" replaced by "001", so FRM_LZ14_002 reads
            ' section FRM_LZ14_001. The saved name is used only when the read returns 0 and the
            ' value is not empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrtName) = 0 And strPrtName <> "" Then
                strDefUseName = Trim(strPrtName)
            End If
            strWork = Com02.Com02_CheckWanPrinter(strDefUseName, "", False)
            Data = FK04.FK04_GetPrinter(strInitPrtName)
            For Loop1 = 0 To Data.Length - 1
                ' Each printer name is passed as both arguments of AddList.
                cboPrinter.AddList(Data(Loop1), Data(Loop1))
            Next

            If strWork <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWork, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strInitPrtName, True, 0, 1)
                ' If no entry matched and the list is not empty, the first printer is selected.
                If (cboPrinter.SelectedIndex = -1) And (cboPrinter.Items.Count > 0) Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = cboJigyou

        Catch ex As Exception
            ' GetFrame(0) is the current method, so the message names this class and the
            ' constructor.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品ロット別台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""


        Try
            ' SetJoken updates m_Joken before the printer check, so m_Joken changes even if the
            ' user is then sent back to pick a printer.
            If SetJoken(strErrMsg) < 0 Then Exit Sub

            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "商品ロット別台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The name is saved under the same "001" section that the constructor reads.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品ロット別台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closing a modal dialog without setting DialogResult leaves the caller with Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns 0 on success. It returns -255 with the text in PO_ErrMsg if copying m_Joken into the
    ''' controls throws.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        InitControl = -255

        Try
            With m_Joken
                ' The office combo entry is selected by matching m_Joken's SokJigyouCd.
                FK04.FK04_GetComboSelectIndex(cboJigyou, .SokJigyouCd, True, -1, 0)
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5
                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_StartZan0.Checked = .Jogai_StartZan0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0
            End With

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Mirror of InitControl that copies the controls back into m_Joken with the same 0 and -255
    ''' results.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try
            With m_Joken
                ' The office code is taken from the selected item's Tag. If no item is selected
                ' this throws, and the method returns -255 with the message.
                .SokJigyouCd = CStr(cboJigyou.SelectedItem.Tag)
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text
                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked
                .Jogai_All0 = chkJogai_All0.Checked
            End With

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function


End Class
