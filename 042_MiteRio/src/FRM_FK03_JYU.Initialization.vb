' Builds the search form from an initial condition passed by the caller, configures its Spread
' grid and controls, and sets the default search date. The constructor stores that condition
' first, because MyInitialize reads it to choose multi-select mode, log-data visibility and which
' buttons appear. MyInitialize reports failure through its error-message parameter. The
' constructor shows any such message and marks the form Abort, so the caller can tell that setup
' failed.
Imports FarPoint.Win.Spread

Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

    Dim m_sSearchYmd_1_Def As String = ""
    Dim m_sSearchYmd_2_Def As String = ""

    Dim m_nGrpJoken2Height_Disp As Integer = 190
    Dim m_nGrpJoken2Height_Hide As Integer = 20
    Dim m_IsDispJoken2 As Boolean = False

    Dim m_sSql As String = ""
    Dim m_nSelectRowIdx As Integer = -1

    Dim m_IsFirstCall As Boolean = True
    Dim m_RefreshOnly_On_Knsk As Boolean = False

    Dim m_sIniSectionNm As String = ""

    Dim m_sBgErrMsg As String = ""


    Sub New(ByVal PI_InitialCond As FK03Jyu.gtypFK03JyuInitialCond)

        InitializeComponent()

        Dim WW_ErrMsg As String = ""

        Try
            Me.m_InitialCond = PI_InitialCond
            Call MyInitialize(WW_ErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace

            WW_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod.Name

        Finally
            ' Only the message text is checked, not MyInitialize's return code, so an error is
            ' reported only when a message was filled in.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the code that opens this form detect a failed initialization and skip
                ' using it.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result for every early Exit Function and for exceptions; only reaching
        ' the end returns 0.
        MyInitialize = -255
        Try

            PO_ErrMsg = ""

            '-------------------------------------------------------------------------------
            '   スプレッド初期処理
            '-------------------------------------------------------------------------------
            'タブストリップポリシー
            Me.spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            Me.spd1.Dock = DockStyle.Fill

            Call SpdComm.SetFocusIndicator(spd1)
            Call SpdComm.ChangeInputmap(spd1)

            With spd1_Main

                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

                ' With multi-select, several rows can be chosen at once; otherwise RowMode limits
                ' selection to whole single rows.
                If Me.m_InitialCond.CanMultiSelect = True Then
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If

                'オートカラム無効化
                .AutoGenerateColumns = False

                'セル型自動設定無効化
                .DataAutoCellTypes = False

                'オートサイズコラム無効化
                .DataAutoSizeColumns = False

                '列数設定
                .ColumnCount = 16

                'DataField設定
                For nCnt As Integer = 0 To 15
                    ' Each column is bound by the enum member name for its index, so the data
                    ' source's column names must match those names; an index with no member would
                    ' bind to its digits instead.
                    .Columns(nCnt).DataField = CType(nCnt, FK03Jyu.colIdx_FK03Jyu).ToString
                Next nCnt

                ' The grid starts empty with no bound data.
                .DataSource = Nothing
                .RowCount = 0

            End With

            Call SetNrmCtlProperty()

            ' A failure here or in the combo fill leaves the error message set and the result at
            ' -255.
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then
                Exit Function
            End If

            ' Server time, not the local clock, sets the default. The month's first day minus one
            ' month is the first of the previous month, so March gives February 1. DateAdd rolls
            ' January back to December of the prior year.
            m_sSearchYmd_1_Def = Format(CDate(FK01.gcnnMain.GetSvrTime(False)), "yyyy/MM") & "/01"
            m_sSearchYmd_1_Def = Format(DateAdd("m", -1, CDate(m_sSearchYmd_1_Def)), "yyyyMMdd")     '今月の前月の初日
            ' The end date has no default and starts blank.
            m_sSearchYmd_2_Def = ""

            Call Me.InitJoken()

            '「ログデータ内の伝票を検索」チェック項目制御
            If m_InitialCond.Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse Then
                Me.lblLogData_Title.Visible = False
                Me.pnlLogData.Enabled = False
                Me.pnlLogData.Visible = False

                'ログデータ列　非表示
                Me.spd1_Main.Columns(FK03Jyu.colIdx_FK03Jyu.LOG_FL).Visible = False

            Else
                Me.lblLogData_Title.Visible = True
                Me.pnlLogData.Enabled = True
                Me.pnlLogData.Visible = True

                'ログデータ列　表示
                Me.spd1_Main.Columns(FK03Jyu.colIdx_FK03Jyu.LOG_FL).Visible = True

            End If

            '複数選択
            If m_InitialCond.CanMultiSelect = True Then
                ' The All and None buttons appear only when multi-select is allowed.
                Me.btnAll.Visible = True
                Me.btnNone.Visible = True
            Else
                Me.btnAll.Visible = False
                Me.btnNone.Visible = False
            End If

            '伝票表示の使用制御
            If Me.m_InitialCond.CanUseDenpyoHyouji = True Then
                Me.btnDenpyo.Visible = True
            Else
                Me.btnDenpyo.Visible = False
            End If


            ' The select button starts disabled, and the label above the results starts blank.
            Me.btnSelect.Enabled = False
            Me.lblSrsrchTop.Text = ""

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
                        st.GetFrame(0).GetMethod.Name

        End Try

    End Function

End Class
