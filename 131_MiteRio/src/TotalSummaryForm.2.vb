' Sets up the summary-report settings screen, saves it when the screen closes and routes its keys.
' The constructor puts the designer's aggregate, code-output, total and sort controls into indexed
' arrays and restores the window and a directory name from the program's INI file. It then resets
' the shared condition and fills every list through InitControl. Load reads the previously
' selected condition number; if it is nonzero, it loads that condition from the database and
' applies it to the controls before switching to Init mode. FormClosing writes the condition
' number and the window geometry back. KeyDown moves focus on Enter and resets combos on Delete.
Partial Public Class TotalSummaryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' VB array bounds are upper indexes, so this and the other (3) arrays hold four controls at 0
    ''' to 3, and _totalCheckBoxes(2) holds three at 0 to 2.
    ''' </summary>
    Private _summaryCombos(3) As Ctl_GcColorCombo           '集計コンボ
    Private m_ctlChkCodeOn(3) As Ctl_ColorCheck             'コード出力チェック
    Private _totalCheckBoxes(2) As Ctl_ColorCheck           '合計出力チェック
    Private m_ctlCboSortItem(3) As Ctl_GcColorCombo         'ソート項目コンボ
    Private m_ctlCboSortType(3) As Ctl_GcColorCombo         'ソート順コンボ

    '***************************
    '*        初期処理
    '***************************
    Public Sub New()

        ' A non-empty strErrMsg is the only thing the Finally block checks to decide that
        ' construction failed.
        Dim strErrMsg As String = ""
        Dim strWk As String = ""

        ' InitializeComponent must run first; before it, the designer fields copied into the
        ' arrays below are still Nothing.
        Call InitializeComponent()

        Try
            Me.Text = Me.lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill
            _summaryCombos(0) = AggregateCombo1
            _summaryCombos(1) = AggregateCombo2
            _summaryCombos(2) = AggregateCombo3
            _summaryCombos(3) = AggregateCombo4
            m_ctlChkCodeOn(0) = chkCodeOn1
            m_ctlChkCodeOn(1) = chkCodeOn2
            m_ctlChkCodeOn(2) = chkCodeOn3
            m_ctlChkCodeOn(3) = chkCodeOn4
            _totalCheckBoxes(0) = TotalCheck1
            _totalCheckBoxes(1) = TotalCheck2
            _totalCheckBoxes(2) = TotalOn3Check
            m_ctlCboSortItem(0) = cboSortItem1
            m_ctlCboSortItem(1) = cboSortItem2
            m_ctlCboSortItem(2) = cboSortItem3
            m_ctlCboSortItem(3) = cboSortItem4
            m_ctlCboSortType(0) = cboSortType1
            m_ctlCboSortType(1) = cboSortType2
            m_ctlCboSortType(2) = cboSortType3
            m_ctlCboSortType(3) = cboSortType4

            '// CommonFormBaseアセンブリ内の、CommonFormBaseを継承していないフォームのコンストラクタ内で
            '// INIファイルの値を取得、設定している処理を以下に追加

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                ' The stored text is compared with the string form of the enum value. A stored
                ' Minimized state restores nothing, and only the normal state restores size and
                ' position.
                If strWk = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    '最大化
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strWk <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    '最小化でもなかったら「標準」(最小化は保存していない)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then Me.Width = strWk
                    ' Width, Height, Top and Left are assigned straight from strings by implicit
                    ' conversion, so a non-numeric INI entry throws and ends up in the Catch
                    ' below.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then Me.Height = strWk
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then Me.Top = strWk
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then Me.Left = strWk
                End If
            End If

            ' Unlike the window keys, the directory name is taken whenever the read succeeds, even
            ' if it is empty, and is trimmed.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "DirNm", strWk) = 0 Then
                Me.DirectoryNameText.Text = strWk.Trim
            End If

            ' The Excel template name is built from the program ID and name, e.g. ID A and name B
            ' give FkHb_ListFmtA_B.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Each SendToBack places its panel behind the previous one, leaving the order from the
            ' back as pnlTitle, pnlFoot, pnl1. Docking is laid out from the back, so the
            ' Fill-docked pnl1 gets the space the other two leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' m_joken lives in a module and outlives this form, so it is reset here to keep values
            ' from an earlier use from leaking into this session.
            MDL_LU42_Main.m_joken.Initialize()

            ' InitControl shows its own errors and clears the string passed to it, so the Finally
            ' below only reacts to exceptions raised directly in this constructor.
            Me.InitControl(strErrMsg)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' form's type and the constructor name.
            Dim objST As New StackTrace()
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                 objSF.GetMethod.ReflectedType.ToString & vbCrLf &
                                 objSF.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is the signal to the caller that the form could not be set up.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LU42_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strErrMsg As String = ""
        Dim strData As String

        Try

            'アクティブPG更新（表示項目登録/リボン制御)
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' Exit Sub inside Try still runs Finally, which shows any message the call left in
                ' strErrMsg and switches to InitErr mode.
                Exit Sub
            End If


            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() _
                           {"txtJokenNm", "TaxIncludedCheck", "cboZeiSyutuHou", "ParentAggregateCombo", "DirectoryNameText"}, True)


            '前回選択条件取得。一度でも画面起動している場合、前回選択インデックスが取得できる
            strData = ""
            ' An empty result means the form has never saved a selection for this user, which is
            ' treated as condition number 0.
            Call FK01.FK01_GetUnyoInfoOne("LU42", FK01.gstrInpMan, "ZenkaiSelectIndex", strData, strErrMsg, "", "", "")
            If strData.Trim = "" Then
                m_jokenNo = 0
            Else
                ' The trimmed text is converted implicitly, so a non-numeric stored value throws
                ' and is handled by the Catch.
                m_jokenNo = strData.Trim
            End If

            If m_jokenNo <> 0 Then
                '前回選択していたら設定を読み込む
                If SummaryQueries.ReadJoken_FromDB(m_jokenNo, strErrMsg) < 0 Then
                    Exit Sub
                End If

                If m_jokenNo <> 0 Then
                    '前回選択時の条件でコントロールを初期化
                    If InitControl_FromJoken(strErrMsg) < 0 Then
                        Exit Sub
                    End If
                End If

            Else
                '新規で起動
                Me.btnJokenAdd.Enabled = True
                ' With no condition loaded, only adding a new condition makes sense, so update and
                ' delete stay disabled.
                Me.btnJokenUpd.Enabled = False
                Me.btnJokenDel.Enabled = False
            End If

            ' This is reached only on the success path; every early exit above leaves the mode to
            ' the Finally block.
            Call Me.SubChangeMode(TotalSummaryForm.MyMode.Init)

        Catch ex As Exception
            Dim objST As New StackTrace()
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                 objSF.GetMethod.ReflectedType.ToString & vbCrLf &
                                 objSF.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call Me.SubChangeMode(TotalSummaryForm.MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub FRM_M32_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim strErrMsg As String = ""

        'ログ書き込み
        Call FK01.FK01_WriteOpeLog("終了", "")

        ' In Init mode nothing is written, so the index stored by an earlier session stays in
        ' place.
        If m_mode <> MyMode.Init Then
            '初期状態以外なら、選択していた項目番号を記録
            Call FK01.FK01_WriteUnyoInfo("LU42", FK01.gstrInpMan, "ZenkaiSelectIndex", CStr(m_jokenNo), strErrMsg, True, True, "", "", "", "")
        End If

        'ウィンドウの状態をiniファイルに記録
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        '通常（縮小時）の大きさを格納する
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        ' Size and position are written whatever the window state, but the constructor reads them
        ' back only when the saved state is neither maximized nor minimized.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        'ExcelDL先ID記録（感覚的にINIに保存したい）
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "DirNm", Me.DirectoryNameText.Text)

        Exit Sub

    End Sub

    Private Sub FRM_LU42_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a dropdown is open, Enter and Delete are left to the dropdown, and a disabled form
        ' ignores keys entirely.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter

                Select Case Me.ActiveControl.Name
                    Case "txtJokenNm"
                        e.Handled = True
                        Me.ActiveControl = Me.cboSyosiki

                    ' Enter from the tax-included check goes to the tax-output combo only when
                    ' checked. Otherwise it goes to ParentAggregateCombo if that is not read-only,
                    ' else to lstOutputItem.
                    Case "TaxIncludedCheck"
                        If Me.TaxIncludedCheck.Checked Then
                            e.Handled = True
                            Me.ActiveControl = Me.cboZeiSyutuHou
                        Else
                            If Me.ParentAggregateCombo.ReadOnly = False Then
                                e.Handled = True
                                Me.ActiveControl = Me.ParentAggregateCombo
                            Else
                                e.Handled = True
                                Me.ActiveControl = Me.lstOutputItem
                            End If
                        End If

                    Case "cboZeiSyutuHou"
                        ' This branch decides by Enabled, while the tax-check branch above decides
                        ' by ReadOnly.
                        If Me.ParentAggregateCombo.Enabled Then
                            e.Handled = True
                            Me.ActiveControl = Me.ParentAggregateCombo
                        Else
                            e.Handled = True
                            Me.ActiveControl = Me.lstOutputItem
                        End If

                    Case "ParentAggregateCombo"
                        e.Handled = True
                        Me.ActiveControl = Me.lstOutputItem

                    Case "DirectoryNameText"
                        e.Handled = True
                        Me.ActiveControl = Me.txtDenYmdFr

                    Case "lstOutputItem", "lstSelectItem"
                        e.Handled = True
                        ' SelectNextControl moves forward, uses tab stops only, includes nested
                        ' controls and wraps at the end.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                End Select

            ' Delete sets an aggregate or sort-item combo back to item 0, but only when item 0 is
            ' visible; with a hidden first item the selection is left unchanged.
            Case Keys.Delete

                Select Case Me.ActiveControl.Name
                    Case Me.AggregateCombo1.Name
                        If AggregateCombo1.Items.Item(0).Visible Then
                            AggregateCombo1.SelectedIndex = 0
                        End If

                    Case Me.AggregateCombo2.Name
                        If AggregateCombo2.Items.Item(0).Visible Then
                            AggregateCombo2.SelectedIndex = 0
                        End If

                    Case Me.AggregateCombo3.Name
                        If AggregateCombo3.Items.Item(0).Visible Then
                            AggregateCombo3.SelectedIndex = 0
                        End If

                    Case Me.AggregateCombo4.Name
                        If AggregateCombo4.Items.Item(0).Visible Then
                            AggregateCombo4.SelectedIndex = 0
                        End If

                    Case Me.cboSortItem1.Name
                        If cboSortItem1.Items.Item(0).Visible Then
                            cboSortItem1.SelectedIndex = 0
                        End If

                    Case Me.cboSortItem2.Name
                        If cboSortItem2.Items.Item(0).Visible Then
                            cboSortItem2.SelectedIndex = 0
                        End If

                    Case Me.cboSortItem3.Name
                        If cboSortItem3.Items.Item(0).Visible Then
                            cboSortItem3.SelectedIndex = 0
                        End If

                    Case Me.cboSortItem4.Name
                        If cboSortItem4.Items.Item(0).Visible Then
                            cboSortItem4.SelectedIndex = 0
                        End If
                End Select

                ' AggregateCombo1 was already handled above, so this second reset gives the same
                ' index 0.
                If Me.ActiveControl Is Me.AggregateCombo1 AndAlso AggregateCombo1.Items.Item(0).Visible Then
                    AggregateCombo1.SelectedIndex = 0
                End If
        End Select

    End Sub

    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frmLU42_002 As BannerProductSearchForm = Nothing

        Try
            '抽出範囲入力画面の伝票入力チェックに使用する値を設定
            MDL_LU42_Main.m_joken.TaisyoDen = CType(Me.cboDenpyo.SelectedItem.Tag, SummaryQueries.enmDenpyo)

            frmLU42_002 = New BannerProductSearchForm
            ' On any result other than OK nothing is reloaded; Finally still disposes the dialog.
            If frmLU42_002.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            'テーブル呼出し
            Call SubF10Syori()

        Catch ex As Exception

            Dim objST As New StackTrace()
            Dim objSF As StackFrame = objST.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                 objSF.GetMethod.ReflectedType.ToString & vbCrLf &
                                 objSF.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed here.
            If frmLU42_002 IsNot Nothing Then
                frmLU42_002.Dispose()
                frmLU42_002 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure, and shows its own error message instead of
    ''' passing it back through PO_ErrMsg.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255


        Try
            PO_ErrMsg = ""


            'コントロール初期化
            txtJokenNm.Text = ""


            With Me.cboSyosiki
                .Items.Clear()
                ' Each item's second argument is its tag value, which later code reads back, for
                ' example as the slip type in btnSyosai_Click.
                .AddList("合計集計表形式", SummaryQueries.enmSyosiki.Total)
                .AddList("クロス集計表形式", SummaryQueries.enmSyosiki.Cross)

            End With

            With Me.cboDenpyo
                .Items.Clear()
                .AddList("売上", SummaryQueries.enmDenpyo.Uri)
                .AddList("仕入", SummaryQueries.enmDenpyo.Purchase)

            End With

            'チェックボックス
            Me.chkCodeOn1.Checked = False
            Me.chkCodeOn2.Checked = False
            Me.chkCodeOn3.Checked = False
            Me.chkCodeOn4.Checked = False
            Me.TotalCheck1.Checked = False
            Me.TotalCheck2.Checked = False
            Me.TotalOn3Check.Checked = False
            Me.chkKaiSheet.Checked = False
            Me.TaxIncludedCheck.Checked = False

            With Me.cboZeiSyutuHou
                .Items.Clear()
                ' The tax setting selects by position, not by tag: a setting of 0 selects 調整税出力,
                ' whose tag is 1, and 1 selects 一括税出力, whose tag is 0.
                .AddList("調整税出力", 1)
                .AddList("一括税出力", 0)
                .SelectedIndex = FK01.gunyZEI_SANSYUTU
            End With

            'コンボボックス
            Me.ParentAggregateCombo.SelectedIndex = 0

            '集計１～４とSORT項目１～４は同様の設定を行う
            '全てストアドプロシージャのパラメータに連動しているので名称を統一しないとエラーとなります
            If SetCboSortItem(strErrMsg) < 0 Then

                ' Exit Try skips the rest of the setup, so intRtn stays -255 and Finally shows the
                ' message SetCboSortItem returned.
                Exit Try

            End If


            ' All four sort-order combos get ASC and DESC as their tags and start on ascending.
            For i As Integer = 0 To 3
                With Me.m_ctlCboSortType(i)
                    .Items.Clear()
                    .AddList("昇順", "ASC")
                    .AddList("降順", "DESC")
                    .SelectedIndex = 0
                End With
            Next

            '日付
            Me.txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The start date is the first of the current month, for example yyyyMM01. The end date
            ' passes yyyyMM99 through Com06.Com06_99toDD.
            Me.txtDenYmdTo.Text = Com06.Com06_99toDD(Me.txtDenYmdFr.Text.Substring(0, 6) & "99")

            '事業所コンボを設定
            Call FK04.FK04_SetCombo_Jigyou(True, strErrMsg, Me.BusinessUnitCombo)

            ' Any message from filling the business-unit combo is dropped here, so that failure is
            ' neither shown nor treated as an error.
            strErrMsg = ""
            ' The setting decides whether the business-unit combo starts on the login user's unit
            ' or on the blank entry.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                'ログイン事業所を初期表示
                Call FK04.FK04_GetComboSelectIndex(Me.BusinessUnitCombo, FK01.gstrInpJigyou, True, -1, 0)
            Else
                '空白を初期表示
                Call FK04.FK04_GetComboSelectIndex(Me.BusinessUnitCombo, "", True, -1, 0)
            End If

            '得意先参照（Fr-To)
            Me.txtTokskCdFr.Text = ""
            Me.lblTokskRmFr.Text = ""
            Me.txtTokskCdTo.Text = ""
            Me.lblTokskRmTo.Text = ""

            '品保参照（Fr-To)
            Me.txtHinCdFr.Text = ""
            Me.ItemNameFrom.Text = ""
            Me.txtHinCdTo.Text = ""
            Me.ItemNameTo.Text = ""

            '条件保存関連
            Me.txtJokenNm.Text = "合計集計表"
            ' Index 0 is the total-summary format, matching the default condition name set just
            ' above.
            Me.cboSyosiki.SelectedIndex = 0

            InitChildCtrlAllowDrop(New Control() {Me.panel1})


            ' Reached only when no exception occurred and the sort items were set up, which makes
            ' this the only success exit.
            intRtn = 0

        Catch ex As Exception
            Dim objST As New StackTrace()
            Dim objSF As StackFrame = objST.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                                 objSF.GetMethod.ReflectedType.ToString & vbCrLf &
                                 objSF.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Returned after Finally, so the caller gets the code only after any message box has been
        ' closed.
        Return intRtn

    End Function

End Class
