' A search-condition dialog that loads a named condition into its controls and returns it to the
' caller. The constructor sets up shortcuts, combos, numeric amount fields and the printer list,
' then fills the controls through GetSyosaiJoken. The KeyDown handler gives Escape, F5 and Enter
' key routes across the tabs. The OK button validates with ErrCheck, stores the inputs with
' SetSyosaiJoken and saves the chosen printer in the ini file. The constructor reads the printer
' name back from that same ini entry.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class LedgerSearchForm
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_JokenNm As String)

        InitializeComponent()

        ' Collects error text for the Finally block: if it is non-empty there, a message box is
        ' shown and the dialog result becomes Abort.
        Dim VH_WK As String = ""
        Dim IniPrinterName As String = ""

        Try
            Call SetShortcuts(
                Me,
                GcShortcut1,
                {"cboJoken", "chkSouGokeiOn",
                 "spdOutputItem",
                 "txtTokskCd",
                 "chkGaikoku_Soto",
                 "txtDataStartLine",
                 "cboPrinter"}, True)

            ' ドロップした時は常に中身を見せる
            InitChildCtrlAllowDrop(New Control() {Me.pnlTab1})

            ' スプレッドのタブ
            Me.spdOutputItem.TabStripPolicy = TabStripPolicy.Always

            SetFocusIndicator(Me.spdOutputItem)

            '事業区分
            Call FK04_SetCombo_Jigyou(True, VH_WK, New Object() {Me.cboJigyou, Me.cboSirJigyou})

            '電区
            Call FK04_SetCombo_Denku_2(True, "3", "ON", VH_WK, New Object() {Me.cboDenkuRm})

            '口座
            Call FK04_SetCombo_Koza(True, VH_WK, New Object() {cboKoza})
            ' Cleared here so that text left by the combo setup calls does not trigger the Finally
            ' message. Errors from GetSyosaiJoken further down are not cleared, so they still
            ' abort.
            VH_WK = ""

            Me.txtTekiyou.MaxLength = 20

            Me.txtTegNoFr.MaxLength = 10
            Me.txtTegNoTo.MaxLength = 10

            Me.txtBikou.MaxLength = 20

            Me.txtTokSime.MaxLength = 2

            Me.lblSirskKbnNm1.Text = gstrSIRSK_KBN1
            Me.lblSirskKbnNm2.Text = gstrSIRSK_KBN2
            Me.lblSirskKbnNm3.Text = gstrSIRSK_KBN3
            Me.lblSirskKbnNm4.Text = gstrSIRSK_KBN4
            Me.lblSirskKbnNm5.Text = gstrSIRSK_KBN5

            Call SetSortCombo(cboKey1, cboKey2, cboKey3)

            ' The 11 input digits match the 11 nines of the limits, so any whole amount up to
            ' ±99,999,999,999 can be typed. The same setup is repeated for all four amount fields.
            With Me.txtKinFr
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With

            With Me.txtKinTo
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With

            With Me.txtMihaKinFr
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With

            With Me.txtMihaKinTo
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With

            Dim SysPName As String = ""
            Dim SysPName1 As String = ""
            Dim PrinterName As String = ""
            ' The ini section is this form's name with "002" replaced by "001", so "Xxx002" reads
            ' the printer saved under "Xxx001". btnOk_Click writes to the same section.
            Dim reportPrinter As String = Replace(Me.Name, "002", "001")
            ' The saved name is used only when the read returns 0 and the value is non-empty;
            ' otherwise PrinterName stays "".
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, reportPrinter, "ZenkaiPrinterName", IniPrinterName) = 0 And IniPrinterName <> "" Then
                PrinterName = Trim(IniPrinterName)
            End If

            SysPName1 = Com02.Com02_CheckWanPrinter(PrinterName, "", False)
            Dim vPrinter() As String = FK04_GetPrinter(SysPName)
            For i As Integer = 0 To vPrinter.Length - 1
                Me.cboPrinter.AddList(vPrinter(i), vPrinter(i))
            Next

            ' The name returned by Com02_CheckWanPrinter takes priority. If that name is empty,
            ' SysPName is tried instead. If nothing matches and the list has entries, the first
            ' printer is selected.
            If SysPName1 <> "" Then
                FK04_GetComboSelectIndex(Me.cboPrinter, SysPName1, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(Me.cboPrinter, SysPName, True, 0, 1)
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If

            SetHyojiCtrl()   '表示コントロール処理

            ' The combo holds exactly one entry: the condition name passed in, with an empty
            ' value, and it is selected.
            Me.cboJoken.Items.Clear()
            Me.cboJoken.AddList(PI_JokenNm, "")
            Me.cboJoken.SelectedIndex = 0

            'デフォルト条件の場合、「選択した条件を削除する」ボタンを使用出来なくする
            If FK12_Joken.CheckIsDefaultJoken(Me.cboJoken.SelectedItem.Text, m_defaultJoken) Then
                Me.btnHozonUwagaki.Enabled = False
                Me.btnHozonNamae.Enabled = True
                Me.btnHozonSakujo.Enabled = False
            Else
                Me.btnHozonUwagaki.Enabled = True
                Me.btnHozonNamae.Enabled = True
                Me.btnHozonSakujo.Enabled = True
            End If

            Call GetSyosaiJoken(VH_WK)

            Me.ActiveControl = Me.cboJoken

        Catch ex As Exception

            ' Frame 0 is this constructor, not the frame that threw, so the message names this
            ' form type and method.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            VH_WK = ex.Message + vbCrLf + vbCrLf +
                    sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                    sf.GetMethod().Name

        Finally
            If Not VH_WK = "" Then
                MessageBox.Show(VH_WK, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub LedgerSearchForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while the active control's dropdown is open, so Enter or Escape there
        ' goes to the dropdown instead.
        If Not GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    ' Handlers are called with Nothing arguments; neither one reads sender or e.
                    Me.btnCancel_Click(Nothing, Nothing)
                    Exit Sub
                Case Keys.F5
                    e.Handled = True
                    Me.btnOk_Click(Nothing, Nothing)
                    Exit Sub
                ' Enter moves focus in a fixed order between the tabs. Controls not listed keep
                ' the default Enter behavior.
                Case Keys.Enter
                    Select Case Me.ActiveControl.Name
                        Case "cboJoken"
                            e.Handled = True
                            Me.tab1.SelectTab(0)
                            Me.ActiveControl = cboKey1

                        Case "chkSouGokeiOn"
                            e.Handled = True
                            ' When SyukeiGokei is set, tab 1 is skipped and focus goes straight to
                            ' tab 2.
                            If m_Joken.SyukeiGokei Then
                                e.Handled = True
                                Me.tab1.SelectTab(2)
                                Me.ActiveControl = Me.txtDenNoFr
                            Else
                                e.Handled = True
                                Me.tab1.SelectTab(1)
                                Me.ActiveControl = Me.spdOutputItem
                            End If

                        Case "spdOutputItem"
                            e.Handled = True
                            Me.tab1.SelectTab(2)
                            Me.ActiveControl = Me.txtDenNoFr

                        Case "chkKaiPage"
                            e.Handled = True
                            Me.ActiveControl = Me.txtDenNoFr

                        Case "txtTokskCd"
                            e.Handled = True
                            Me.tab1.SelectTab(3)
                            Me.ActiveControl = Me.txtSirskKbn1

                        Case "chkGaikoku_Soto"
                            e.Handled = True
                            Me.tab1.SelectTab(4)
                            Me.ActiveControl = Me.chkKaiPage

                        Case "txtDataStartLine"
                            e.Handled = True
                            Me.ActiveControl = Me.cboPrinter

                        Case "cboPrinter"
                            e.Handled = True
                            Me.ActiveControl = Me.btnOk

                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' 画面(ローカル変数)の内容をフィールド(メンバー)のInputにセットします。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Unlike in the constructor, an error here only shows a message; the dialog stays open and
        ' DialogResult is unchanged.
        Dim VH_WK As String = ""

        Try
            'エラーチェック()
            If ErrCheck(VH_WK) < 0 Then
                Exit Sub
            End If

            'OKボタン押下時
            If SetSyosaiJoken(VH_WK) < 0 Then
                Exit Sub
            End If

            Dim reportPrinter As String = Replace(Me.Name, "002", "001")
            ' The printer is saved only after both checks pass, so a failed OK keeps the previous
            ' choice in the ini file.
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, reportPrinter, "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            VH_WK = ex.Message + vbCrLf + vbCrLf +
                     sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                     sf.GetMethod().Name

        Finally
            If Not VH_WK = "" Then
                MessageBox.Show(VH_WK, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' The DialogResult is not set here; a dialog shown with ShowDialog then returns Cancel on
        ' Close.
        Me.Close()
    End Sub

    ''' <summary>
    '''表示コントロール
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetHyojiCtrl()

        '外貨利用(0:しない 1:する)
        If gunyGAIKOKU_RIYO = 0 Then
            lblTukaCd_Title.Visible = False
            Me.txtTukaCd.Visible = False
            lblGaikokuFl_Title.Visible = False
            Me.chkGaikoku_Uti.Visible = False
            Me.chkGaikoku_Soto.Visible = False
        End If

    End Sub

End Class
