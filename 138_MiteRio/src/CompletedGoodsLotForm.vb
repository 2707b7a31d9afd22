' Sets up and runs a modal condition dialog for the production detail report. The constructor
' configures the tabbed controls, the numeric range boxes, the combos and the printer list, then
' loads the saved detail conditions for the name it is given. In the key handler, Escape cancels,
' F5 confirms, and Enter moves from the last control of one tab to the first control of the next.
' Confirming runs ErrCheck and then SetSyosaiJoken, and only if both succeed does it save the
' chosen printer and close with OK. The printer is read from and written to the same ini section
' and key, so the last choice is reused the next time the form opens.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.CalcEdit
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CompletedGoodsLotForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the form for one named condition set. Any exception, or any message left in strMSG by
    ''' the later steps, is shown in the Finally block and sets DialogResult to Abort, so the caller
    ''' can tell that setup failed.
    ''' </summary>
    Public Sub New(ByVal PI_JokenNm As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strMSG As String = ""
        Dim strPrinterNm As String = ""

        Try

            Dim strDefaultPrinter As String
            Dim strAllPrinter() As String

            ' These control names match the controls that the KeyDown handler moves focus from on
            ' Enter, so a control added to or removed from that routing should be changed in both
            ' places.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, New String() {"cboJoken", "chkSouGokeiOn", "spdOutputItem", "txtChgYmdTo", "radMarkAll", "radMarkAri", "radMarkNasi", "txtHinBnrCd6", "txtDataStartLine", "cboPrinter"}, True)

            ' タブ内パネルの設定
            InitChildCtrlAllowDrop(New Control() {pnlTab1})
            InitChildCtrlAllowDrop(New Control() {pnlTab2})

            spdOutputItem.TabStripPolicy = TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdOutputItem)

            '品名ラベル初期設定
            txtKanseiHinCd.m_KouseiCheckOn = 2
            txtKanseiHinCd.m_KouseiLockOn = 7
            lblKanseiHinNm2Title.Text = FK01.gstrKIKAKU_TITLE
            txtHinCd.m_KouseiCheckOn = 1
            txtHinCd.m_KouseiLockOn = 7
            lblHinNm2Title.Text = FK01.gstrKIKAKU_TITLE

            'コンボの作成
            FK04.FK04_SetCombo_Jigyou(True, strMSG, cboJigyou)
            FK04.FK04_SetCombo_Denku_2(True, "A", "ON", strMSG, cboDenkuRm)
            FK04.FK04_SetCombo_HinSyu(True, "A", strMSG, cboHinSyuRm)
            ' Clearing strMSG here discards anything the three combo builders wrote into it. Only
            ' messages from the steps after this line can reach the Finally block and abort the
            ' form.
            strMSG = ""
            Dim iIdx As Integer
            ' Removes only the first item whose Tag trims to "A90". Exit For stops the loop right
            ' after RemoveAt, so the loop never reads past the shortened item list.
            For iIdx = 0 To cboDenkuRm.Items.Count - 1
                If Trim(CStr(cboDenkuRm.Items(iIdx).Tag)) = "A90" Then
                    cboDenkuRm.Items.RemoveAt(iIdx)
                    Exit For
                End If
            Next iIdx

            txtKanseiHinmei.MaxLength = 40
            txtKanseiKikaku.MaxLength = 40
            txtMemo.MaxLength = 500

            txtHinmei.MaxLength = 40
            txtKikaku.MaxLength = 40
            txtBikou.MaxLength = 20

            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5

            '並び順コンボボックス設定
            SetSortCombo(cboKey1, cboKey2, cboKey3)

            'テキストボックスの書式設定
            '完成数量FROM
            With txtKanseiSurFr
                ' Quantity boxes allow 7 integer digits, which matches the ±9999999 limits. Their
                ' decimal places come from FK01.gKetaSUR_SYOSU_DISP, and AllowDeleteToNull lets
                ' the user clear the box to empty.
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            '完成数量TO
            With txtKanseiSurTo
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            '受注単価FROM
            With txtUkeTankaFr
                ' Unit price boxes allow 9 integer digits, matching ±999999999, with decimal
                ' places from FK01.gKetaTANKA_SYOSU_DISP.
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
            '受注単価TO
            With txtUkeTankaTo
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
            '受注金額FROM
            With txtUkeKinFr
                ' Amount boxes are whole numbers: 11 integer digits and 0 decimals, matching
                ' ±99999999999.
                .orgMaxValue = 99999999999D
                .orgMinValue = -99999999999D
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            '受注金額TO
            With txtUkeKinTo
                .orgMaxValue = 99999999999D
                .orgMinValue = -99999999999D
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            '構成数量FROM
            With txtKouseiSurFr
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            '構成数量TO
            With txtKouseiSurTo
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            '数量FROM
            With txtSurFr
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            '数量TO
            With txtSurTo
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            End With
            '仕掛単価FROM
            With txtTankaFr
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
            '仕掛単価TO
            With txtTankaTo
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With
            '仕掛金額FROM
            With txtKinFr
                .orgMaxValue = 99999999999D
                .orgMinValue = -99999999999D
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            '仕掛金額TO
            With txtKinTo
                .orgMaxValue = 99999999999D
                .orgMinValue = -99999999999D
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With

            '初期値再設定 2004/12/27
            Dim strDefPrinterTmp = ""
            Dim strIniPrinterTmp As String = ""
            ' The section name is this form's name with "002" replaced by "001", so the key is
            ' shared with that form's section. The saved printer is used only when the read
            ' returns 0 and the value is not empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinterNm) = 0 And strPrinterNm <> "" Then
                strIniPrinterTmp = Trim(strPrinterNm)
            End If

            ' A non-empty result from this check becomes the preferred printer. An empty result
            ' falls back to strDefPrinterTmp in the Else branch below.
            strDefaultPrinter = Com02.Com02_CheckWanPrinter(strIniPrinterTmp, "", False)

            Dim iLoop As Integer
            ' Each printer name from FK04_GetPrinter is added to the combo as both its text and
            ' its value.
            strAllPrinter = FK04.FK04_GetPrinter(strDefPrinterTmp)

            For iLoop = 0 To strAllPrinter.Length - 1
                cboPrinter.AddList(strAllPrinter(iLoop), strAllPrinter(iLoop))
            Next iLoop


            If strDefaultPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefaultPrinter, True, 0, 1)
            Else
                ' If the fallback name matches no item but the list has entries, the first printer
                ' is selected, so a non-empty list always starts with a selection.
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinterTmp, True, 0, 1)
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then cboPrinter.SelectedIndex = 0
            End If

            ' SetHyojiCtrl has no body, so this call currently changes nothing. Anything added
            ' there will run before the condition combo is filled.
            SetHyojiCtrl()
            cboJoken.Items.Clear()
            ' The condition combo holds only the single name passed in. Item 0 is therefore always
            ' the one selected.
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            ' For a default condition set, Overwrite and Delete are disabled and only Save As New
            ' stays enabled. Any other set enables all three buttons.
            If FK12_Joken.CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) Then
                btnHozonUwagaki.Enabled = False
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = False
            Else
                btnHozonUwagaki.Enabled = True
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = True
            End If

            ' Loads the stored detail conditions into the controls. A message it leaves in strMSG
            ' makes the Finally block show it and abort the form.
            GetSyosaiJoken(strMSG)

            Me.ActiveControl = cboJoken

        Catch ex As System.Exception

            '共通エラー処理
            Dim stFrame As New System.Diagnostics.StackFrame(0, True)
            ' The StackFrame is built inside the Catch block, so the message names this
            ' constructor, not the method where the exception was thrown.
            strMSG = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod().ReflectedType.ToString & vbNewLine & stFrame.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#Region "画面操作"
    Private Sub FRM_LZ62_002_KeyDown(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored while a custom control's drop-down is open, so Escape and Enter act on
        ' the drop-down instead of the form.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Escape                'ESCAPE
                    e.Handled = True
                    Call btnCancel_Click(Nothing, Nothing)
                    Exit Sub
                ' Enter has no statements here, so it falls through to the focus routing below.
                ' Any key other than Escape, Enter or F5 leaves the handler.
                Case Keys.Enter                 'ENTER
                Case Keys.F5                    'F5
                    e.Handled = True
                    Call btnOk_Click(Nothing, Nothing)
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            ' Enter on the last control of a tab selects the next tab and focuses its first
            ' control. For example, Enter on txtChgYmdTo selects tab 3 and focuses txtSoukoCd.
            Select Case Me.ActiveControl.Name
                Case "cboJoken"
                    e.Handled = True
                    tab1.SelectTab(0)
                    Me.ActiveControl = cboKey1
                Case "chkSouGokeiOn"
                    ' When SyukeiGokei is set, the output item tab (index 1) is skipped and focus
                    ' goes straight to tab 2.
                    If m_Joken.SyukeiGokei = True Then
                        e.Handled = True
                        tab1.SelectTab(2)
                        Me.ActiveControl = txtDenNoFr
                    Else
                        e.Handled = True
                        tab1.SelectTab(1)
                        Me.ActiveControl = spdOutputItem
                    End If
                Case "spdOutputItem"
                    e.Handled = True
                    tab1.SelectTab(2)
                    Me.ActiveControl = txtDenNoFr
                Case "txtChgYmdTo"
                    e.Handled = True
                    tab1.SelectTab(3)
                    Me.ActiveControl = txtSoukoCd
                Case "radMarkAll", "radMarkAri", "radMarkNasi"
                    e.Handled = True
                    tab1.SelectTab(4)
                    Me.ActiveControl = txtHinKbn1
                Case "txtHinBnrCd6"
                    e.Handled = True
                    tab1.SelectTab(5)
                    Me.ActiveControl = chkKaiPage
                Case "txtDataStartLine"
                    e.Handled = True
                    Me.ActiveControl = cboPrinter
                Case "cboPrinter"
                    e.Handled = True
                    Me.ActiveControl = btnOk
                ' Enter on any other control leaves e.Handled False, so the key is passed on
                ' unchanged.
                Case Else
            End Select
        End If

    End Sub
#End Region

#Region " OKボタン "

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strMSG As String = ""

        ' Exit Sub inside the Try still runs the Finally block, so a message set by ErrCheck or
        ' SetSyosaiJoken is shown before returning. On those failures the form stays open.
        Try
            '○必須＆データチェック
            If ErrCheck(strMSG) < 0 Then
                Exit Sub
            End If

            If SetSyosaiJoken(strMSG) < 0 Then
                Exit Sub
            End If

            ' Saves the printer under the same section and key that the constructor reads, so the
            ' next time the form opens it preselects this printer.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As System.Exception

            '共通エラー処理
            Dim stFrame As New System.Diagnostics.StackFrame(0, True)
            strMSG = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod().ReflectedType.ToString & vbNewLine & stFrame.GetMethod().Name

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region " キャンセルボタン "

    ''' <summary>
    ''' Closes without setting DialogResult. A form shown with ShowDialog then returns Cancel to its
    ''' caller.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region


    ''' <summary>
    ''' Has no body. Its only caller is the constructor.
    ''' </summary>
    Private Sub SetHyojiCtrl()
    End Sub


End Class
