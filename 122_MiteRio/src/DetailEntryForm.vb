' Shows a dialog where the user picks the conditions and printer for the report titled 発注明細表, and
' returns the choice to the caller through DialogResult. The constructor sets up shortcuts, combo
' lists, numeric range boxes and the printer list, hides unused control groups, then loads the
' saved conditions named by its argument through GetSyosaiJoken. DetailEntryForm_KeyDown maps
' Escape to cancel and F5 to OK, and moves Enter from the last field of each tab to the next tab.
' btnOk_Click calls ErrCheck, then SetSyosaiJoken, then saves the printer to the ini file, in that
' order, and stops at the first negative result. The constructor and btnOk_Click read and write
' the printer entry under the same ini section, and the form's state lives in m_Joken and
' m_defaultJoken.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Imports MiteRio.SpdComm

Partial Public Class DetailEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PI_JokenNm becomes the only entry of cboJoken. Any exception, or a message left in strMsg,
    ''' is shown in the Finally block, and DialogResult is set to Abort so the caller can tell that
    ''' setup failed.
    ''' </summary>
    Public Sub New(ByVal PI_JokenNm As String)

        ' この呼び出しは、Windows フォーム デザイナはこのまま実行する必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        Dim strPrinter As String = ""  '前回使用しプリンタを取得できればそれをセット
        Dim strRtn As String           '存在しなくなっていた場合を考慮し、ワンプルのみでも切替可にする

        Try
            ' These control names are the same ones DetailEntryForm_KeyDown switches on when Enter
            ' moves focus to the next tab.
            SetShortcuts(Me, GcShortcut1, New String() {"cboJoken", "radNouhinZan", "radNouhinSumi", "radNouhinAll",
                                              "spdOutputItem", "txtChgYmdTo", "radMarkAll", "radMarkAri",
                              "radMarkNasi", "txtHinBnrCd6", "txtDataStartLine", "cboPrinter"}, True)

            'パネルの不透明対応
            InitChildCtrlAllowDrop(pnlTab1)
            InitChildCtrlAllowDrop(pnlTab2)

            'スプレッドのフォーカス設定
            spdOutputItem.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SetFocusIndicator(spdOutputItem)

            '規格ラベルセット
            lblHinNm2Title.Text = gstrKIKAKU_TITLE

            'コンボボックスセット
            FK04_SetCombo_Jigyou(True, strMsg, BusinessCombo, SupplierBusinessComboBox)
            FK04_SetCombo_Denku_2(True, "0", "ON", strMsg, cboDenkuRm) '電区
            FK04_SetCombo_HinSyu(True, "0", strMsg, ItemTypeComboBox) '品種
            FK04_SetCombo_KazeiSir(True, strMsg, cboKazeiRm) '課税仕訳区分
            ' Messages collected by the combo setup calls are cleared here, so they never reach
            ' the Finally dialog; only later messages or an exception do.
            strMsg = ""

            '"090"（ON棚）を削除する処理
            Dim i As Integer
            ' Only the first item whose trimmed Tag is "090" is removed. Exit For is required
            ' because RemoveAt shifts the later items down while the loop bound stays at the old
            ' Count. If no item matches, the list is unchanged.
            For i = 0 To cboDenkuRm.Items.Count - 1
                If Trim(cboDenkuRm.Items(i).Tag) = "090" Then
                    cboDenkuRm.Items.RemoveAt(i)
                    Exit For
                End If
            Next

            '文字数セット
            txtGotantou.MaxLength = 100  'ご担当者
            txtKenmei.MaxLength = 40     '件名
            RemarkBox.MaxLength = 20     '摘要
            txtMemo.MaxLength = 200      '社内メモ
            txtHinmei.MaxLength = 40     '品名
            SpecTextBox.MaxLength = 40   '規格
            txtBikou.MaxLength = 20      '備考
            txtSirSime.MaxLength = 2     '仕入締日

            '仕入れ区分
            SupplierClassNameLabel1.Text = gstrSIRSK_KBN1
            SupplierClassNameLabel2.Text = gstrSIRSK_KBN2
            SupplierClassNameLabel3.Text = gstrSIRSK_KBN3
            SupplierClassNameLabel4.Text = gstrSIRSK_KBN4
            SupplierClassNameLabel5.Text = gstrSIRSK_KBN5

            '品区分
            ItemClassNameLabel1.Text = gstrHIN_KBN1
            ItemClassNameLabel2.Text = gstrHIN_KBN2
            ItemClassNameLabel3.Text = gstrHIN_KBN3
            ItemClassNameLabel4.Text = gstrHIN_KBN4
            ItemClassNameLabel5.Text = gstrHIN_KBN5

            '2021.05.19-----
            '並び順のリスト設定
            SetSortCombo(cboKey1, cboKey2, cboKey3)
            '---------------

            '数量のコントロール初期化
            With txtRateFr
                ' In each pair below, the first argument of SetInputFields equals the digit count
                ' of the bounds: 9 here for ±999999999, 7 for ±9999999 and 11 for ±99999999999.
                ' AllowDeleteToNull lets either end of a range be left blank.
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 0, "")
            End With
            With txtRateTo
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 0, "")
            End With

            With txtSurFr
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                ' The quantity and unit price decimals come from the global digit settings, while
                ' the foreign currency boxes further down are fixed at 4 decimals.
                .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
            End With
            With txtSurTo
                .orgMaxValue = 9999999
                .orgMinValue = -9999999
                .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
            End With
            With txtTankaFr
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            End With
            With txtTankaTo
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            End With
            With txtKinFr
                ' 99999999999 is larger than Integer, so Visual Basic types this literal as Long.
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            With txtKinTo
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(0, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 0, "")
            End With
            With txtGaiTankaFr
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 4, "")
            End With
            With txtGaiTankaTo
                .orgMaxValue = 999999999
                .orgMinValue = -999999999
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(9, 4, "")
            End With
            With txtGaiKinFr
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 4, "")
            End With
            With txtGaiKinTo
                .orgMaxValue = 99999999999
                .orgMinValue = -99999999999
                .SetDisplayFields(4, ",")
                .AllowDeleteToNull = True
                .SetInputFields(11, 4, "")
            End With

            'プリンター取得
            Dim strPrinterList As String()
            Dim strCompName As String = ""
            Dim strSavePrinter As String = ""

            'iniファイルより前回のプリンターを取得
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinter) = 0 And strPrinter <> "" Then
                strSavePrinter = Trim(strPrinter)
            End If

            '前回プリンタが存在していればそれを優先、なければデフォルト
            strRtn = Com02_CheckWanPrinter(strSavePrinter, "", False)
            strPrinterList = FK04_GetPrinter(strCompName)
            Dim li As Integer
            For li = 0 To strPrinterList.Length - 1
                cboPrinter.AddList(strPrinterList(li), strPrinterList(li))
            Next

            If strRtn <> "" Then
                FK04_GetComboSelectIndex(cboPrinter, strRtn, True, 0, 1)
            Else
                'コンボボックスの選択
                FK04_GetComboSelectIndex(cboPrinter, strCompName, True, 0, 1)
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            ' Control groups are hidden before the saved conditions are loaded, so hidden fields
            ' still receive their values.
            SetHyojiCtrl()

            '詳細条件項目表示
            cboJoken.Items.Clear()
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            '初期表示
            If CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) Then
                btnHozonUwagaki.Enabled = False
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = False
            Else
                btnHozonUwagaki.Enabled = True
                btnHozonNamae.Enabled = True
                btnHozonSakujo.Enabled = True
            End If

            GetSyosaiJoken(strMsg)

            Me.ActiveControl = cboJoken

        Catch ex As Exception
            ' Frame 0 of a stack trace created here is this method, so the message ends with this
            ' class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub DetailEntryForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a drop-down is open or the form is disabled, keys are left to the control, so
        ' Escape or Enter closes the list instead of the dialog.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Or Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
                Exit Sub

            ' Visual Basic cases do not fall through. Enter matches this empty case, leaves the
            ' first Select, and goes on to the focus-jump Select below, while F5 alone runs OK.
            Case Keys.Enter
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
                Exit Sub

            Case Else
                Exit Sub
        End Select

        ' Enter on the last field of a tab opens the next tab (indices 0 to 5) and focuses its
        ' first field. Enter on any control not listed keeps its default handling.
        Select Case Me.ActiveControl.Name
            Case "cboJoken" '詳細条件
                e.Handled = True
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey1
            Case "radNouhinZan", "radNouhinSumi", "radNouhinAll"
                ' When m_Joken.SyukeiGokei is set, Enter skips tab 1, which holds the output item
                ' spread, and goes straight to tab 2.
                If m_Joken.SyukeiGokei Then
                    e.Handled = True
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtHtuNoFr
                Else
                    e.Handled = True
                    MainTabs.SelectTab(1)
                    Me.ActiveControl = spdOutputItem
                End If
            Case "spdOutputItem"
                e.Handled = True
                MainTabs.SelectTab(2)
                Me.ActiveControl = txtHtuNoFr
            Case "txtChgYmdTo"
                e.Handled = True
                MainTabs.SelectTab(3)
                Me.ActiveControl = cboDenkuRm
            Case "radMarkAll", "radMarkAri", "radMarkNasi"
                e.Handled = True
                MainTabs.SelectTab(4)
                Me.ActiveControl = txtSirskKbn1
            Case "txtHinBnrCd6"
                e.Handled = True
                MainTabs.SelectTab(5)
                Me.ActiveControl = chkKaiPage
            Case "txtDataStartLine"
                e.Handled = True
                ' On the final tab, Enter goes from the start line to the printer and then to the
                ' OK button, without running the report.
                Me.ActiveControl = cboPrinter
            Case "cboPrinter"
                e.Handled = True
                Me.ActiveControl = btnOk
        End Select

    End Sub

    ''' <summary>
    ''' 実行ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Exit Sub inside Try still runs Finally, so any message ErrCheck or SetSyosaiJoken puts
        ' in strMsg is shown. The form stays open, with no DialogResult set.
        Dim strMsg As String = ""

        Try

            'エラーチェックを行う
            If ErrCheck(strMsg) < 0 Then Exit Sub

            'エラー無し
            '_____________________________________________________________
            '抽出、出力項目を保持する
            '　復元時に全てのデータを保持していないと抽出条件が不完全になる為
            '　画面項目に無い項目もメンバー変数にセットする
            '-------------------------------------------------------------
            If SetSyosaiJoken(strMsg) < 0 Then Exit Sub

            'iniファイルに設定したプリンターを記憶
            Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            '戻り値として　正常　をセットし
            '呼び出し元に戻る
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 中止ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '戻り値として　中止　をセットし
        '呼び出し元に戻る
        Me.Close()
    End Sub

    ''' <summary>
    ''' 受領額、外貨等使わない部分の非表示 2021.05.19
    ''' </summary>
    Private Sub SetHyojiCtrl()
        ' Each global flag equal to 0 hides one control group. Any other value leaves the group as
        ' designed. Only Visible changes, so the hidden controls keep whatever values are loaded
        ' into them.
        If gunyUSE_SOUKO = 0 Then
            '倉庫未使用の場合
            txtSoukoCd.Visible = False
            lblSoukoNm.Visible = False
            lblSoukoTitle.Visible = False
        End If

        If gunyUSE_IRISU_CASE = 0 Then
            '入数ケース数　非表示
            lblIriSurTitle.Visible = False
            txtIriSurFr.Visible = False
            txtIriSurTo.Visible = False
            lblCaseSurTitle.Visible = False
            txtCaseSurFr.Visible = False
            txtCaseSurTo.Visible = False
        End If

        ' This group includes the rate and foreign price and amount range boxes that the
        ' constructor configured, so they stay configured even when hidden.
        If gunyGAIKOKU_RIYO = 0 Then
            '2020.08.21 外貨区分
            lblShipVia_Title.Visible = False
            txtShipVia.Visible = False
            lblShipVia_Fukumu.Visible = False
            lblRate_Title.Visible = False
            txtRateFr.Visible = False
            txtRateTo.Visible = False
            lblRate_Kara.Visible = False
            lblTukaCd_Title.Visible = False
            txtTukaCd.Visible = False
            lblGaiTanka_Title.Visible = False
            txtGaiTankaFr.Visible = False
            txtGaiTankaTo.Visible = False
            lblGaiTanka_Kara.Visible = False
            lblGaiKin_Title.Visible = False
            txtGaiKinFr.Visible = False
            txtGaiKinTo.Visible = False
            lblGaiKin_Kin.Visible = False
            lblGaikokuFl_Title.Visible = False
            chkGaikoku_Uti.Visible = False
            chkGaikoku_Soto.Visible = False
        End If
    End Sub

End Class
