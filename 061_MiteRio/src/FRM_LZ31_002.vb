' Shows a condition dialog for the list titled 棚卸リスト and keeps its conditions in the shared
' MDL_LZ31_Main.m_Joken. The constructor copies m_Joken into the product-category boxes, mark
' radios and exclusion checkboxes through InitControl, then fills the printer combo. OK copies the
' controls back through SetJoken, saves the chosen printer to the INI file and closes with
' DialogResult.OK. Any failure during construction sets DialogResult to Abort.
Imports GrapeCity.Win.Editors

Public Class FRM_LZ31_002

    ' ┌─────────────────────────────────────┐
    ' │　処理選択　　　　　　　　　　　　　　　　　　　　　　　　　　│
    ' └─────────────────────────────────────┘
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Dim FindPrinterName As String = ""
        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '製品名の設定
            lblHinKbnNm1.Text = gstrHIN_KBN1
            lblHinKbnNm2.Text = gstrHIN_KBN2
            lblHinKbnNm3.Text = gstrHIN_KBN3
            lblHinKbnNm4.Text = gstrHIN_KBN4
            lblHinKbnNm5.Text = gstrHIN_KBN5
            'コントロール初期化
            If Me.InitControl(strMsg) < 0 Then
                ' InitControl has already shown its own message.
                strMsg = ""
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                Exit Try
            End If

            'プリンタをセットする
            Dim strDefPrinter As String = ""
            Dim strMyPrinter As String = ""
            Dim sOutPrinter() As String
            ' The section name is this form's name with 002 replaced by 001; for example,
            ' FRM_LZ31_002 reads section FRM_LZ31_001, which is the key btnOk_Click writes. And
            ' evaluates both sides, and a nonzero return or a blank value leaves strMyPrinter
            ' empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", FindPrinterName) = 0 And _
               FindPrinterName <> "" Then
                strMyPrinter = Trim(FindPrinterName)
            End If
            Dim strWan As String = Com02_CheckWanPrinter(strMyPrinter, "", False)
            sOutPrinter = FK04_GetPrinter(strDefPrinter)
            For i As Integer = 0 To sOutPrinter.Length - 1
                Me.cboPrinter.Items.Add(sOutPrinter(i))
            Next
            ' The printer is chosen in priority order: strWan first, then strDefPrinter, then the
            ' first item. With an empty list, nothing is selected.
            If strWan <> "" Then
                FK04_GetComboSelectIndex(Me.cboPrinter, strWan, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(Me.cboPrinter, strDefPrinter, True, 0, 1)
                'プリンタ選択が無ければ先頭のレコードを選択する
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then Me.cboPrinter.SelectedIndex = 0
            End If

            'フォーカスをセットする
            Me.ActiveControl = Me.txtHinKbn1

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names this class
            ' and the constructor.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' This runs after both the normal path and the Catch path. Any message left here
            ' forces an Abort result.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LZ31_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a dropdown is open, so Enter and Escape go to the dropdown
        ' instead.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub 'CustomControlがドロップダウン中ならExit
        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.Enter
                ' Enter only moves focus from the mark radios to chkJogai_Sur0, and from there to
                ' cboPrinter. Other controls keep their default Enter handling.
                Select Case Me.ActiveControl.Name
                    Case "radMarkAll", "radMarkOn", "radMarkOff"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_Sur0
                    Case "chkJogai_Sur0"
                        e.Handled = True
                        'プリンタ印刷へ
                        Me.ActiveControl = cboPrinter
                End Select
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select

    End Sub

    ' ┌─────────────────────────────────────┐
    ' │　ＯＫボタン　　　　　　　　　　　　　　　　　　　　　　　　　│
    ' └─────────────────────────────────────┘
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            'データをセットする
            If SetJoken(strMsg) < 0 Then Exit Try

            '印刷する
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            ' The printer is saved under the same 001-named section the constructor reads, so the
            ' next time the dialog opens, this printer is preselected.
            Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '後処理
            If strMsg <> "" Then MessageBox.Show(strMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ' ┌─────────────────────────────────────┐
    ' │　キャンセルボタン　　　　　　　　　　　　　　　　　　　　　　│
    ' └─────────────────────────────────────┘
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without setting DialogResult, so a modal caller sees Cancel. m_Joken is left
        ' unchanged because SetJoken is not called. Escape also arrives here, with Nothing
        ' arguments.
        Me.Close()
    End Sub

    ' ┌─────────────────────────────────────┐
    ' │　コントロール初期化　　　　　　　　　　　　　　　　　　　　　│
    ' └─────────────────────────────────────┘
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 if an exception occurs and becomes 0 on success. The constructor treats any
        ' negative value as failure.
        Dim intRtn As Integer = -255
        Try
            With MDL_LZ31_Main.m_Joken

                '商品区分
                Me.txtHinKbn1.Text = .HinKbn1
                Me.txtHinKbn2.Text = .HinKbn2
                Me.txtHinKbn3.Text = .HinKbn3
                Me.txtHinKbn4.Text = .HinKbn4
                Me.txtHinKbn5.Text = .HinKbn5
                'マーク
                If .Mark = MDL_LZ31_001.Mark.MarkAll Then
                    radMarkAll.Checked = True
                ElseIf .Mark = MDL_LZ31_001.Mark.MarkOn Then
                    radMarkOn.Checked = True
                Else
                    radMarkOff.Checked = True
                End If
                Me.chkJogai_Sur0.Checked = .Jogai_Sur0
                Me.chkJogai_ThoboSur0.Checked = .Jogai_TyoboSur0
                Me.chkJogai_Jur0.Checked = .Jogai_Jur0
                Me.chkJogai_ThoboJur0.Checked = .Jogai_TyoboJur0
            End With

            intRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Shows its own error, unlike SetJoken. This is why the constructor clears strMsg
            ' after a failure.
            If PO_ErrMsg <> "" Then MessageBox.Show(PO_ErrMsg, "棚卸リスト", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return intRtn
    End Function

    ' ┌─────────────────────────────────────┐
    ' │　データセット　　　　　　　　　　　　　　　　　　　　　　　　├
    ' └─────────────────────────────────────┘
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 on an exception and leaves displaying the message to the caller, which is
        ' btnOk_Click's Finally block.
        Dim intRtn As Integer = -255
        Try
            With MDL_LZ31_Main.m_Joken

                '商品区分
                .HinKbn1 = Me.txtHinKbn1.Text
                .HinKbn2 = Me.txtHinKbn2.Text
                .HinKbn3 = Me.txtHinKbn3.Text
                .HinKbn4 = Me.txtHinKbn4.Text
                .HinKbn5 = Me.txtHinKbn5.Text
                'マーク
                If radMarkAll.Checked = True Then
                    .Mark = MDL_LZ31_001.Mark.MarkAll
                ElseIf radMarkOn.Checked = True Then
                    .Mark = MDL_LZ31_001.Mark.MarkOn
                Else
                    .Mark = MDL_LZ31_001.Mark.MarkOff
                End If
                .Jogai_Sur0 = Me.chkJogai_Sur0.Checked
                .Jogai_TyoboSur0 = Me.chkJogai_ThoboSur0.Checked
                .Jogai_Jur0 = Me.chkJogai_Jur0.Checked
                .Jogai_TyoboJur0 = Me.chkJogai_ThoboJur0.Checked
            End With

            intRtn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn
    End Function

End Class
