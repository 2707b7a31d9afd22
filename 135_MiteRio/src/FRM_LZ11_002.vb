' Shows the print conditions for the stock list and saves them to MDL_LZ11_Main.m_Joken, the
' condition record that this form shares with the rest of the program. The constructor fills the
' name labels and the target classification combo from the FK01 globals. It then calls InitControl
' to copy m_Joken into the controls, and then fills the printer combo with the last saved printer
' preselected. OK, or F5, runs SetJoken to write the controls back into m_Joken, checks that a
' printer is chosen, saves it to the INI file and returns DialogResult.OK. A failure while
' building the form returns Abort.
Imports MiteRio.CtlDef
Imports MiteRio.Com05  ' IniFile関連

Public Class FRM_LZ11_002

    Public Enum BnrStatus
        NotClear = 0
        Clear = 1
        ReadClear = 2
    End Enum

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        ' Receives the raw INI value; it is only used when the read succeeds and is not empty.
        Dim strIniValue As String = ""
        Try

            '---------------------------
            'ショートカットキーの設定
            '---------------------------
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '商品区分名称
            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5
            '商品分類名称
            lblHinBnr1.Text = FK01.gstrHIN_BNR1
            lblHinBnr2.Text = FK01.gstrHIN_BNR2
            lblHinBnr3.Text = FK01.gstrHIN_BNR3
            lblHinBnr4.Text = FK01.gstrHIN_BNR4
            lblHinBnr5.Text = FK01.gstrHIN_BNR5
            lblHinBnr6.Text = FK01.gstrHIN_BNR6

            '書き込み項目
            txtHinKbn1.Text = ""
            txtHinKbn2.Text = ""
            txtHinKbn3.Text = ""
            txtHinKbn4.Text = ""
            txtHinKbn5.Text = ""
            txtHinBnrCd1.Text = ""
            txtHinBnrCd2.Text = ""
            txtHinBnrCd3.Text = ""
            txtHinBnrCd4.Text = ""
            txtHinBnrCd5.Text = ""
            txtHinBnrCd6.Text = ""
            lblHinBnrNm1.Text = ""
            lblHinBnrNm2.Text = ""
            lblHinBnrNm3.Text = ""
            lblHinBnrNm4.Text = ""
            lblHinBnrNm5.Text = ""
            lblHinBnrNm6.Text = ""

            ' Entries are added in classification order 1 to 6, so a combo index plus 1 is the
            ' classification number: TargetHinBnr 3 maps to index 2, the FK01.gstrHIN_BNR3 entry,
            ' and back again in SetJoken.
            With cboTargetHinBnr
                .AddList(FK01.gstrHIN_BNR1, 0)
                .AddList(FK01.gstrHIN_BNR2, 0)
                .AddList(FK01.gstrHIN_BNR3, 0)
                .AddList(FK01.gstrHIN_BNR4, 0)
                .AddList(FK01.gstrHIN_BNR5, 0)
                .AddList(FK01.gstrHIN_BNR6, 0)
                .SelectedIndex = 0
            End With

            '画面コントロール初期化
            If InitControl(strErrMsg) < 0 Then
                ' InitControl has already shown its message.
                strErrMsg = ""
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If

            Dim strPrintName As String = ""
            Dim strWanPrinterName As String = ""
            Dim strSelPrinterName As String

            ' The section name is the form name with 002 replaced by 001, so this form reads
            ' FRM_LZ11_001 / ZenkaiPrinterName, the same key that btnOk_Click writes.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strIniValue) = 0 And strIniValue <> "" Then
                strWanPrinterName = Trim(strIniValue)
            End If
            ' The saved name is passed to Com02_CheckWanPrinter; an empty result sends the
            ' selection to the fallback branch below.
            strSelPrinterName = Com02.Com02_CheckWanPrinter(strWanPrinterName, "", False)

            'プリンタコンボボックスに値をセット
            Dim arrPrinterName() As String = FK04.FK04_GetPrinter(strPrintName)
            For ii As Integer = 0 To arrPrinterName.Length - 1
                cboPrinter.Items.Add(arrPrinterName(ii))
            Next ii

            'プリンタコンボボックスの選択
            If strSelPrinterName <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strSelPrinterName, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrintName, True, 0, 1)
                ' If neither name matched an entry, the first printer is chosen so the combo is
                ' never left blank while printers exist.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            'フォーカス設定
            Me.ActiveControl = txtHinKbn1

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message ends with the class and
            ' method name where the error was caught.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod().Name
        Finally
            ' Only the Catch path leaves text here, because the InitControl failure path has
            ' already cleared it, so this box and Abort appear once per exception.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '-----------------------------------------------
    '機能：キーイベント処理
    '-----------------------------------------------
    Private Sub FRM_LZ11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'ドロップダウンリスト表示中は処理しない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        '画面のアクセス許可かをチェック
        If Me.Enabled = False Then Exit Sub

        ' Escape behaves as Cancel and F5 as OK; Handled stops the key from reaching the focused
        ' control.
        Select Case e.KeyCode

            Case Keys.Escape
                e.Handled = True
                ' The button handlers ignore sender and e, so passing Nothing is enough.
                btnCancel_Click(Nothing, Nothing)

            Case Keys.Enter
                Dim txtTemp As Control = Me.ActiveControl
                Select Case txtTemp.Name
                    Case Else
                End Select

            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)

        End Select

    End Sub

    '-----------------------------------------------
    '機能：OKボタン押下
    '-----------------------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        ' SetJoken does not show its own error; when it fails, Exit Sub still runs Finally, which
        ' shows the message it placed in strErrMsg.
        Try

            '条件取得処理
            If SetJoken(strErrMsg) < 0 Then Exit Sub

            'プリンタ未設定チェック
            If Trim(cboPrinter.Text) = "" Then
                ' This check comes after SetJoken, so m_Joken already holds the edited conditions
                ' even when the dialog stays open here.
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Saved under the same section the constructor reads, so the next time the form opens
            ' this printer is preselected.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' The caller sees OK only on this path; every earlier exit leaves the form open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '-----------------------------------------------
    '機能：キャンセルボタン押下
    '-----------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Nothing is written to m_Joken here, so edits made in the controls are discarded.
        Me.Close()
    End Sub

    '-----------------------------------------------
    '機能：コントロール初期化
    '戻値：0=正常　0以外=異常
    '-----------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every assignment succeeds; 0 is set only after the last
        ' one.
        InitControl = -255

        Try
            With MDL_LZ11_Main.m_Joken
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5

                txtHinBnrCd1.Text = .HinBnrCd1
                txtHinBnrCd1.CdCheck()
                txtHinBnrCd2.Text = .HinBnrCd2
                txtHinBnrCd2.CdCheck()
                txtHinBnrCd3.Text = .HinBnrCd3
                txtHinBnrCd3.CdCheck()
                txtHinBnrCd4.Text = .HinBnrCd4
                txtHinBnrCd4.CdCheck()
                txtHinBnrCd5.Text = .HinBnrCd5
                txtHinBnrCd5.CdCheck()
                txtHinBnrCd6.Text = .HinBnrCd6
                txtHinBnrCd6.CdCheck()

                chkJogai_ZanZero.Checked = .Jogai_ZanZero

                ' Only 1 turns the warehouse page break on; any other stored value shows it as
                ' off.
                Select Case .KaiPage_Souko
                    Case 1 : radSoukoKaiPage_On.Checked = True
                    Case Else : radSoukoKaiPage_Off.Checked = True
                End Select

                ' Values 1 to 6 select the matching classification radio button, and anything
                ' else, 0 for example, selects Off.
                Select Case .KaiPage_Hinbnr
                    Case 1 : radHinBnrKaiPage_HinBnr1.Checked = True
                    Case 2 : radHinBnrKaiPage_HinBnr2.Checked = True
                    Case 3 : radHinBnrKaiPage_HinBnr3.Checked = True
                    Case 4 : radHinBnrKaiPage_HinBnr4.Checked = True
                    Case 5 : radHinBnrKaiPage_HinBnr5.Checked = True
                    Case 6 : radHinBnrKaiPage_HinBnr6.Checked = True
                    Case Else
                        radHinBnrKaiPage_Off.Checked = True
                End Select

                ' Stored numbers are 1-based and the combo is 0-based, so TargetHinBnr 1 selects
                ' the first entry.
                cboTargetHinBnr.SelectedIndex = .TargetHinBnr - 1

                ' Each flag is shown as 〇 for True and × for False; SetJoken turns the text back
                ' into a flag by comparing it with 〇.
                If .Hyoji_Kuri = True Then lblHyoji_Kuri.Text = "〇" Else lblHyoji_Kuri.Text = "×"
                If .Hyoji_Sir = True Then lblHyoji_Sir.Text = "〇" Else lblHyoji_Sir.Text = "×"
                If .Hyoji_Uri = True Then lblHyoji_Uri.Text = "〇" Else lblHyoji_Uri.Text = "×"
                If .Hyoji_Oth = True Then lblHyoji_Oth.Text = "〇" Else lblHyoji_Oth.Text = "×"

            End With
            InitControl = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            ' The message is shown here rather than by the caller, which is why the constructor
            ' clears it after a failure.
            If PO_ErrMsg <> "" Then MessageBox.Show(PO_ErrMsg, "商品在庫一覧表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Function

    '-----------------------------------------------
    '機能：条件取得
    '戻値：0=正常　0以外=異常
    '-----------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' blnFlg is always True, so the test below is simply whether the On button is checked.
        Dim blnFlg As Boolean = True

        SetJoken = -255

        Try
            With MDL_LZ11_Main.m_Joken
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text

                .HinBnrCd1 = CType(txtHinBnrCd1.Text, String)
                .HinBnrCd2 = CType(txtHinBnrCd2.Text, String)
                .HinBnrCd3 = CType(txtHinBnrCd3.Text, String)
                .HinBnrCd4 = CType(txtHinBnrCd4.Text, String)
                .HinBnrCd5 = CType(txtHinBnrCd5.Text, String)
                .HinBnrCd6 = CType(txtHinBnrCd6.Text, String)

                .Jogai_ZanZero = chkJogai_ZanZero.Checked

                If blnFlg = radSoukoKaiPage_On.Checked Then
                    ' Values come from each radio button's Tag, so for a round trip through
                    ' InitControl the On Tag must convert to 1.
                    .KaiPage_Souko = CType(radSoukoKaiPage_On.Tag, Integer)
                Else
                    .KaiPage_Souko = CType(radSoukoKaiPage_Off.Tag, Integer)
                End If

                ' Select Case True takes the first checked button. For the choice to survive
                ' reopening, the six Tags must convert to 1 to 6 and the Off Tag must be outside
                ' that range.
                Select Case True
                    Case radHinBnrKaiPage_HinBnr1.Checked : .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr1.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr2.Checked : .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr2.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr3.Checked : .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr3.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr4.Checked : .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr4.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr5.Checked : .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr5.Tag, Integer)
                    Case radHinBnrKaiPage_HinBnr6.Checked : .KaiPage_Hinbnr = CType(radHinBnrKaiPage_HinBnr6.Tag, Integer)
                    Case Else
                        .KaiPage_Hinbnr = CType(radHinBnrKaiPage_Off.Tag, Integer)
                End Select

                ' Reverses the minus 1 in InitControl; with no selection, index -1 stores 0.
                .TargetHinBnr = cboTargetHinBnr.SelectedIndex + 1

                ' Only the exact text 〇 counts as True; the click handlers below switch each label
                ' between 〇 and ×.
                If lblHyoji_Kuri.Text = "〇" Then .Hyoji_Kuri = True Else .Hyoji_Kuri = False
                If lblHyoji_Sir.Text = "〇" Then .Hyoji_Sir = True Else .Hyoji_Sir = False
                If lblHyoji_Uri.Text = "〇" Then .Hyoji_Uri = True Else .Hyoji_Uri = False
                If lblHyoji_Oth.Text = "〇" Then .Hyoji_Oth = True Else .Hyoji_Oth = False

            End With
            ' Unlike InitControl this shows nothing on failure; the returned -255 and PO_ErrMsg
            ' leave the message to btnOk_Click.
            SetJoken = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        End Try
    End Function

    '-----------------------------------------------
    '機能：表示項目クリック
    '-----------------------------------------------
    Private Sub lblHyoji_Kuri_Click(sender As Object, e As EventArgs) Handles lblHyoji_Kuri.Click

        ' Any text other than 〇 becomes 〇, so a label always holds one of the two values SetJoken
        ' recognises after its first click.
        If lblHyoji_Kuri.Text = "〇" Then
            lblHyoji_Kuri.Text = "×"
        Else
            lblHyoji_Kuri.Text = "〇"
        End If

    End Sub

    Private Sub lblHyoji_Sir_Click(sender As Object, e As EventArgs) Handles lblHyoji_Sir.Click

        If lblHyoji_Sir.Text = "〇" Then
            lblHyoji_Sir.Text = "×"
        Else
            lblHyoji_Sir.Text = "〇"
        End If

    End Sub

    Private Sub lblHyoji_uri_Click(sender As Object, e As EventArgs) Handles lblHyoji_Uri.Click

        If lblHyoji_Uri.Text = "〇" Then
            lblHyoji_Uri.Text = "×"
        Else
            lblHyoji_Uri.Text = "〇"
        End If

    End Sub

    ''' <summary>
    ''' Same toggle as the other three labels; the state is only stored into m_Joken when OK runs
    ''' SetJoken.
    ''' </summary>
    Private Sub lblHyoji_Oth_Click(sender As Object, e As EventArgs) Handles lblHyoji_Oth.Click

        If lblHyoji_Oth.Text = "〇" Then
            lblHyoji_Oth.Text = "×"
        Else
            lblHyoji_Oth.Text = "〇"
        End If

    End Sub
End Class
