' Sets up a report-condition dialog and moves focus through its tabs from the keyboard. The
' constructor registers shortcut keys and drag-and-drop, then fills the combos, numeric range
' boxes, printer list and condition name, and calls GetSyosaiJoken last. It reports errors through
' the string WW_ErrSW: the Finally block shows any non-empty value and sets DialogResult to Abort.
' The KeyDown handler sends F5 to OK and Escape to Cancel. On Enter it moves focus along a fixed
' chain of controls, switching MainTabs so that the last control of one tab leads to the first
' control of the next.
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

#Region "スタート"
    ''' <summary>
    ''' PI_JokenNm becomes the only item in cboJoken. InitializeComponent has to run first, because
    ''' every control used below is created there.
    ''' </summary>
    Public Sub New(ByVal PI_JokenNm As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Error text for the whole constructor. It is passed to the FK04 helpers and to
        ' GetSyosaiJoken and is filled by the Catch block. Any non-empty value at the end shows a
        ' message and aborts the dialog.
        Dim WW_ErrSW As String = ""
        ' Buffer for Com05_IniGet; after a successful read it holds the saved printer name rather
        ' than an error.
        Dim WW_ErrMsg As String = ""

        ' Every exception is turned into text in WW_ErrSW, so a failed setup never propagates out
        ' of the constructor.
        Try
            '*********************************
            'ショートカットキー設定(Start)
            '*********************************
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() { _
                                "cboJoken", _
                                "GrandTotalOnCheck", _
                                "spdOutputItem", _
                                "ChangeDateToBox", _
                                "radMarkAll", _
                                "radMarkAri", _
                                "radMarkNasi", _
                                "txtHinBnrCd6", _
                                "txtDataStartLine", _
                                "cboPrinter"}, True)
            '*********************************
            'ショートカットキー設定(End)
            '*********************************

            '*********************************
            'ドラッグ&ドロップ (Start)
            '*********************************
            InitChildCtrlAllowDrop(pnlTab3)
            ' Drag-and-drop is enabled only for the child controls of these two tab panels.
            InitChildCtrlAllowDrop(pnlTab4)
            '*********************************
            'ドラッグ&ドロップ (End)
            '*********************************

            With spdOutputItem
                ' Always shows the sheet tab strip of the output item grid, even when it has a
                ' single sheet.
                .TabStripPolicy = TabStripPolicy.Always
                SpdComm.SetFocusIndicator(spdOutputItem)
            End With

            lblHinNm2Title.Text = FK01.gstrKIKAKU_TITLE

            'コンボ設定----------------------------------------------
            ' 事業所
            FK04.FK04_SetCombo_Jigyou(True, WW_ErrSW, BusinessCombo, SupplierBusinessCombo)
            ' 伝区
            FK04.FK04_SetCombo_Denku_2(True, "1", "ON", WW_ErrSW, cboDenkuRm)
            ' 品種
            FK04.FK04_SetCombo_HinSyu(True, "1", WW_ErrSW, ItemTypeCombo)
            '課税区分
            FK04.FK04_SetCombo_KazeiSir(True, WW_ErrSW, TaxTypeCombo)

            ' Clears whatever the four combo helpers left in WW_ErrSW, so their results never
            ' trigger the error dialog in the Finally block.
            WW_ErrSW = ""
            ' 置いてあるが、画面にいらない
            For i As Integer = 0 To cboDenkuRm.Items.Count - 1
                ' The For upper bound is evaluated once, so looping on after RemoveAt would read
                ' past the shortened list; Exit For removes only the first item whose trimmed text
                ' is "190".
                If Trim(cboDenkuRm.Items(i).Text) = "190" Then
                    cboDenkuRm.Items.RemoveAt(i)
                    Exit For
                End If
            Next i

            ' Caps the free-text condition fields at fixed character counts.
            txtKenmei.MaxLength = 40
            DescriptionText.MaxLength = 20
            txtMemo.MaxLength = 200
            txtHinmei.MaxLength = 40
            SpecText.MaxLength = 40
            txtBikou.MaxLength = 20
            txtSirSime.MaxLength = 2

            ' Label captions come from FK01 globals, so the five classification names follow that
            ' shared configuration.
            lblSirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            lblSirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbnNm5.Text = FK01.gstrSIRSK_KBN5

            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5
            'ｿｰﾄ
            CellDefinitions.SetSortCombo(cboKey1, cboKey2, cboKey3)

            '数値項目------------------------------------------------
            With txtRateFr
                ' Each From/To pair gets identical settings so both ends of a range accept the
                ' same values. The first SetInputFields argument matches the digit count of the
                ' limit, e.g. 9 for 999999999.
                .orgMaxValue = New Decimal(999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-999999999) '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 0, "")
            End With
            With txtRateTo
                .orgMaxValue = New Decimal(999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-999999999) '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 0, "")
            End With
            With txtJurFr
                ' The decimal count comes from FK01.gKetaJUR_SYOSU_DISP and is used for both
                ' display and input, so shown and typed precision agree.
                .orgMaxValue = New Decimal(9999999)  '最大値(初期)
                .orgMinValue = New Decimal(-9999999) '最小値(初期)
                .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
            End With
            With txtJurTo
                .orgMaxValue = New Decimal(9999999)  '最大値(初期)
                .orgMinValue = New Decimal(-9999999) '最小値(初期)
                .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
            End With
            With txtIriSurFr
                .orgMaxValue = New Decimal(999999)  '最大値(初期)
                ' Unlike the other ranges, this pair has a minimum of 0, so negative values are
                ' outside its range.
                .orgMinValue = New Decimal(0)       '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(6, 0, "")
            End With
            With txtIriSurTo
                .orgMaxValue = New Decimal(999999)  '最大値(初期)
                .orgMinValue = New Decimal(0)       '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(6, 0, "")
            End With
            With txtCaseSurFr
                .orgMaxValue = New Decimal(99999)  '最大値(初期)
                .orgMinValue = New Decimal(-99999) '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(5, 0, "")
            End With
            With txtCaseSurTo
                .orgMaxValue = New Decimal(99999)  '最大値(初期)
                .orgMinValue = New Decimal(-99999) '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(5, 0, "")
            End With
            With txtSurFr
                .orgMaxValue = New Decimal(9999999)  '最大値(初期)
                .orgMinValue = New Decimal(-9999999) '最小値(初期)
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            With txtSurTo
                .orgMaxValue = New Decimal(9999999)  '最大値(初期)
                .orgMinValue = New Decimal(-9999999) '最小値(初期)
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            With txtTankaFr
                .orgMaxValue = New Decimal(999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-999999999) '最小値(初期)
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
            With txtTankaTo
                .orgMaxValue = New Decimal(999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-999999999) '最小値(初期)
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
            With txtKinFr
                ' Amount ranges allow 11 digits (99999999999) with no decimals.
                .orgMaxValue = New Decimal(99999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-99999999999) '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            With txtKinTo
                .orgMaxValue = New Decimal(99999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-99999999999) '最小値(初期)
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            'ひな形の修正に伴い追加-----------------------------------------------------------↓↓↓
            'tabTukagaikoku-------------------------------------------------------------------

            With txtGaiTankaFr
                ' These four foreign-currency boxes use a fixed 4 decimals instead of an FK01
                ' setting.
                .orgMaxValue = New Decimal(999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-999999999) '最小値(初期)
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 4, "")
            End With
            With txtGaiTankaTo
                .orgMaxValue = New Decimal(999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-999999999) '最小値(初期)
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 4, "")
            End With
            With txtGaiKinFr
                .orgMaxValue = New Decimal(99999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-99999999999) '最小値(初期)
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 4, "")
            End With
            With txtGaiKinTo
                .orgMaxValue = New Decimal(99999999999)  '最大値(初期)
                .orgMinValue = New Decimal(-99999999999) '最小値(初期)
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 4, "")
            End With

            'ひな形の修正に伴い追加---------------------------------------------------------------↑↑↑

            'プリンタ-----------------------------------------------
            Dim strDefultPrinter As String = ""
            Dim WW_PrinterSelect As String = ""
            ' The INI section name is this form's Name with "002" replaced by "001"; for example
            ' "ABC002" reads section "ABC001". The value counts only when the call returns 0 and
            ' the text is non-empty.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", WW_ErrMsg) = 0 And WW_ErrMsg <> "") Then
                WW_PrinterSelect = Trim(WW_ErrMsg)
            End If

            ' An empty result here means the selection falls back to strDefultPrinter further
            ' down.
            Dim WW_CheckPrinter As String = Com02.Com02_CheckWanPrinter(WW_PrinterSelect, "", False)

            Dim setPrinterList() As String = FK04.FK04_GetPrinter(strDefultPrinter)

            ' Each printer name is added as both the display text and the value.
            For i As Integer = 0 To setPrinterList.Length - 1
                cboPrinter.AddList(setPrinterList(i), setPrinterList(i))
            Next

            If WW_CheckPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, WW_CheckPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefultPrinter, True, 0, 1)

                ' When no entry matches and the list is non-empty, the first printer is selected;
                ' an empty list leaves SelectedIndex at -1.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If
            'プリンタ-----------------------------------------------

            '表示コントロール初期化-----------------------
            SetHyojiCtrl()

            '条件-----------------------------------------------
            cboJoken.Items.Clear()
            ' The combo holds exactly one entry with an empty value, so index 0 is always valid
            ' here.
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            'デフォルト条件かどうかチェック
            If FK12_Joken.CheckIsDefaultJoken(cboJoken.SelectedItem.Text, MDL_LS03_Main.m_defaultJoken) Then
                btnHozonUwagaki.Enabled = False
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = False
            Else
                btnHozonUwagaki.Enabled = True
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = True
            End If


            ' Runs after the lists, ranges, printer and condition name are in place; its error
            ' text reaches the Finally check.
            GetSyosaiJoken(WW_ErrSW)


            'フォーカスセット
            ActiveControl = cboJoken

        Catch ex As Exception
            ' Frame 0 is the current method, so the message ends with this class's type name and
            ' the constructor's name on separate lines.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            Dim currentMethodName As String = sf.GetMethod.ReflectedType.ToString() + ControlChars.NewLine + sf.GetMethod.Name
            WW_ErrSW = ex.Message + ControlChars.NewLine + ControlChars.NewLine + currentMethodName
        Finally
            ' The error is shown only once, here, whether it came from a helper or from an
            ' exception.
            If WW_ErrSW <> "" Then
                MessageBox.Show(WW_ErrSW, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region


#Region "全てのコントロールでキー操作"
    ''' <summary>
    ''' Keyboard routing for the whole form; handlers are called directly with Nothing for both
    ''' sender and e.
    ''' </summary>
    Private Sub PurchaseDetailForm2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' While a custom drop-down list is open, the key is left to that list; a disabled form
        ' ignores keys entirely.
        If CtlDef.GetCustomControlIsDroppedDown(ActiveControl) Then Return
        If Not Me.Enabled Then Return

        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                ' F5 runs the same code as the OK button.
                btnOk_Click(Nothing, Nothing)

            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)

            ' Enter moves along the controls in the order of the shortcut list. Each Case string
            ' must match a control's Name exactly, or that control falls to Case Else.
            Case Keys.Enter
                Select Case ActiveControl.Name
                    ' From the condition name, Enter opens tab 0 and focuses the first sort key.
                    Case "cboJoken"
                        e.Handled = True
                        MainTabs.SelectTab(0)
                        ActiveControl = cboKey1
                    Case "GrandTotalOnCheck"
                        ' In the two total summary modes, tab 1 with the output item grid is
                        ' skipped and focus jumps straight to tab 2.
                        If (MDL_LS03_Main.m_Joken.SyukeiGokei = CellDefinitions.SummaryMode.gokei) OrElse (MDL_LS03_Main.m_Joken.SyukeiGokei = CellDefinitions.SummaryMode.gokei_zei) Then
                            e.Handled = True
                            MainTabs.SelectTab(2)
                            ActiveControl = txtDenNoFr
                        Else
                            e.Handled = True
                            MainTabs.SelectTab(1)
                            ActiveControl = spdOutputItem
                        End If
                    Case "spdOutputItem"
                        e.Handled = True
                        MainTabs.SelectTab(2)
                        ActiveControl = txtDenNoFr
                    Case "ChangeDateToBox"
                        e.Handled = True
                        MainTabs.SelectTab(3)
                        ActiveControl = cboDenkuRm
                    ' Any of the three mark radio buttons leads to the same next tab.
                    Case "radMarkAll", "radMarkAri", "radMarkNasi"
                        e.Handled = True
                        MainTabs.SelectTab(4)
                        ActiveControl = txtSirskKbn1
                    Case "txtHinBnrCd6"
                        e.Handled = True
                        MainTabs.SelectTab(5)
                        ActiveControl = chkKaiPage
                    ' txtDataStartLine and the printer combo share the current tab, so only focus
                    ' changes and the tab stays the same.
                    Case "txtDataStartLine"
                        e.Handled = True
                        ActiveControl = cboPrinter
                    Case "cboPrinter"
                        e.Handled = True
                        ActiveControl = btnOk
                    ' Other controls do not set Handled, so Enter keeps its default behaviour
                    ' there.
                    Case Else

                End Select

            Case Else

        End Select

    End Sub
#End Region


End Class
