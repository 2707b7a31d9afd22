' Sets up a search form for slips. The constructor stores the caller's initial conditions and runs
' MyInitialize, which configures the result sheet, shortcuts, combos and the default search date,
' then shows or hides controls according to those conditions. If setup fails, the user sees a
' message box and the dialog result becomes Abort. On its first Load the form restores its layout
' and window position from an INI section and may search at once; on later loads it reruns the
' previous search. EnabledChanged ties a wait cursor and a progress animation to the form's
' enabled state.
Imports FarPoint.Win.Spread

Partial Public Class SlipSearchForm
    Inherits System.Windows.Forms.Form

#Region "Constのみ"
#End Region

    ''' <summary>
    ''' Default search dates applied by InitJoken. MyInitialize fills the first as yyyyMMdd and
    ''' leaves the second empty, meaning no upper bound is preset.
    ''' </summary>
    Private m_sSearchYmd_1_Def As String = ""
    Private m_sSearchYmd_2_Def As String = ""

#Region "追加検索条件エリア　開閉関係"
    ''' <summary>
    ''' Heights of the secondary condition area when expanded and when collapsed. m_IsDispJoken2 is
    ''' the state handed to DispJoken2 on the first Load.
    ''' </summary>
    Private m_nGrpJoken2Height_Disp As Integer = 171
    Private m_nGrpJoken2Height_Hide As Integer = 20
    Private m_IsDispJoken2 As Boolean = False
#End Region

#Region "結果格納"
    ''' <summary>
    ''' Last search SQL. A later Load reruns the search only when this is non-empty and m_ds exists.
    ''' </summary>
    Private m_sSql As String = ""
    '範囲選択が単数しか有効になっていないので単一の行インデックスを保持
    Private m_nSelectRowIdx As Integer = -1
#End Region

    ''' <summary>
    ''' Separates the first Load from later ones, because the form can be shown again after being
    ''' hidden. The Load handler clears it at its end.
    ''' </summary>
    Private m_IsFirstCall As Boolean = True

    '検索 BGなし
    Private m_RefreshOnly_On_Knsk As Boolean = False

    '画面設定保存 セクション名
    Private m_sIniSectionNm As String = ""

    'メッセージ用(BackGround Workerから設定される)
    Private m_sBgErrMsg As String = ""

    Public Sub New(ByVal PI_InitialCond As FK03Nsk.gtypFK03NskInitialCond)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""
        Try
            ' Must be set before MyInitialize, which reads CanMultiSelect, Default_LogData and
            ' CanUseDenpyoHyouji from it.
            m_InitialCond = PI_InitialCond

            MyInitialize(sErrMsg)
        Catch ex As Exception
            ' Frame 0 is this method, so the message gives the exception text plus the declaring
            ' type and method name.
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine & stFm.GetMethod().ReflectedType.ToString() & vbNewLine & stFm.GetMethod().Name
        Finally
            ' Runs both when MyInitialize returned an error text and when an exception was caught
            ' here. The caller can detect failure through DialogResult Abort.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

#Region "初期処理"
    ''' <summary>
    ''' Returns 0 on success. RtnInt stays -255 if any step fails or throws, and PO_ErrMsg then
    ''' holds the reason.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            'シートの設定
            '--------------------------------------------------------------------------------------------------
            spd1.TabStripPolicy = TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                .Columns(-1).Resizable = True '列変更可
                .RowHeader.Columns(-1).Resizable = False '行ヘッダの幅変更なし
                .Rows.Default.Height = 20 'デフォルト行高さ = 20
                .Rows(-1).Resizable = False '行の高さ変更なし
                .ColumnHeader.Rows(-1).Resizable = False '列ヘッダの高さ変更なし
                'セル選択を確実に「行選択」へ
                spd1.SelectionBlockOptions = SelectionBlockOptions.Rows
                ' MultiSelect keeps the active row separate from the selected rows; RowMode
                ' selects only the single active row.
                If m_InitialCond.CanMultiSelect = True Then
                    '複数行選択の場合、アクティブ行と選択行が視覚的に分離している方が使い勝手がいい
                    .OperationMode = OperationMode.MultiSelect
                Else
                    '単数行選択の場合
                    .OperationMode = OperationMode.RowMode
                End If

                '列の自動生成なし
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                'カラム数設定
                .ColumnCount = FK03Nsk.colIdx_FK03Nsk.D41_SYUSOUKO_CD + 1
                '列ごとにDataFieldを設定
                For i As Integer = 0 To FK03Nsk.colIdx_FK03Nsk.D41_SYUSOUKO_CD
                    ' Each column's DataField is the enum member name for its index, so bound data
                    ' must have columns with those names; the count covers indexes 0 through
                    ' D41_SYUSOUKO_CD.
                    .Columns(i).DataField = CType(i, FK03Nsk.colIdx_FK03Nsk).ToString
                Next
                ' The sheet starts unbound with no rows; rows appear only after a search.
                .DataSource = Nothing
                .RowCount = 0

            End With


            'Shortcutの設定
            '----------------------------------------------------------------------------------------------
            'Shortcutの設定(項目内容は、ボタンを押すsubで)
            'Shortcut設定
            SetNrmCtlProperty()

            'For InputManager
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                ' Exit Try skips all remaining setup and leaves RtnInt at -255.
                Exit Try
            End If

            If SetStaticCombo(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' This helper reports failure with a negative return, unlike the helpers above, which
            ' treat any nonzero value as failure.
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Try
            End If

            ' Takes the first day of the server's current month, then steps back one month. For
            ' example, a server time in March gives the first of February in yyyyMMdd form.
            m_sSearchYmd_1_Def = Format(CDate(FK01.gcnnMain.GetSvrTime(False)), "yyyy/MM") & "/01"
            m_sSearchYmd_1_Def = Format(DateAdd("m", -1, CDate(m_sSearchYmd_1_Def)), "yyyyMMdd")
            m_sSearchYmd_2_Def = ""
            ' Must run after the defaults above are computed, since it applies them to the
            ' condition controls.
            InitJoken()

            '伝票表示機能有効/無効の設定
            '----------------------------------------------------------------------------------------------
            If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' When log data is out of use, both the log selector panel and the LOG_FL column are
            ' hidden and the panel is disabled.
            If m_InitialCond.Default_LogData = FK03Nsk.genmFK03NskInitialCond_LogData.OutOfUse Then
                'ログデータ選択
                lblLogData_Title.Visible = False
                With pnlLogData
                    .Enabled = False
                    .Visible = False

                End With

                'ログデータ表示列を非表示
                spd1_Main.Columns(FK03Nsk.colIdx_FK03Nsk.LOG_FL).Visible = False
            Else
                'ログデータ選択
                lblLogData_Title.Visible = True
                With pnlLogData
                    .Enabled = True
                    .Visible = True

                End With

                'ログデータ表示列を表示
                spd1_Main.Columns(FK03Nsk.colIdx_FK03Nsk.LOG_FL).Visible = True
            End If

            ' Select all and clear all buttons make sense only when several rows can be selected.
            If m_InitialCond.CanMultiSelect = True Then
                '複数選択可の時は、全選択/全解除ボタンを表示
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                '単数選択の時は、全選択/全解除ボタンを非表示
                btnAll.Visible = False
                btnNone.Visible = False

            End If

            If m_InitialCond.CanUseDenpyoHyouji = True Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If

            '選択可能行がないため選択ボタン非活性
            btnSelect.Enabled = False
            ' Cleared until a search fills it.
            lblSrsrchTop.Text = ""

            RtnInt = 0
        Catch ex As Exception
            Dim stFm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stFm.GetMethod().ReflectedType.ToString() & vbNewLine & stFm.GetMethod().Name
        End Try
        Return RtnInt
    End Function

    ''' <summary>
    ''' The section name joins this form's name with its owner's name, so the form must be shown
    ''' with an owner. Settings are then stored per calling screen.
    ''' </summary>
    Private Sub FRM_FK03_NSK_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sErrMsg As String = ""
        Dim sVal As String = ""
        If m_IsFirstCall = True Then
            'セクション名
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name

            'spd幅復元
            RestoreColWidth()

            ' A failure here is only reported, and loading continues.
            If ShrinkJoken2Panel(sErrMsg) <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '2次検索条件の初回表示状態が非表示の場合、
            '非表示なら非表示
            '表示なら押す(ボタンイベント内で合わせて動作)
            DispJoken2(m_IsDispJoken2)

            '画面位置 初期位置
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sVal) = 0 AndAlso IsNumeric(sVal) Then
                ' A stored Minimized state is not reproduced; the form goes to the default top
                ' right position instead. Maximized is restored as is, and for any other state
                ' each stored bound is applied only if present and numeric.
                Select Case CInt(sVal)
                    Case FormWindowState.Minimized
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Left = CInt(sVal)
                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Top = CInt(sVal)
                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Width = CInt(sVal)
                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sVal) = 0 AndAlso IsNumeric(sVal) Then
                            Me.Height = CInt(sVal)
                        End If
                End Select
            Else
                ' With no usable WindowState entry, the form uses the default top right position.
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' Searches right away only when the system setting allows it.
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                '起動時の検索処理
                SearchData(False)
            End If
        Else
            ' SearchData(True) refreshes using the saved query; without one, the startup setting
            ' decides whether to search.
            If m_sSql <> "" AndAlso (m_ds IsNot Nothing) Then
                SearchData(True)
            ElseIf FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                '起動時の検索処理
                SearchData(False)
            End If

        End If

        m_IsFirstCall = False
    End Sub

    ''' <summary>
    ''' Disabling the form shows a wait cursor and starts the progress animation, and enabling it
    ''' reverses both, so code only needs to toggle Enabled.
    ''' </summary>
    Private Sub FRM_FK03_NSK_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
#End Region

End Class
