' Screen for registering tax rates by taxation category (課税区分). The constructor reads the four
' permissions into m_Kengen, resets the screen-state structures, creates the CLS_M01_Kazei
' repository, then defines the spread, initialises it and fills the combos. Each step runs only if
' the one before returned 0. Load registers the active program and starts in taxation-category
' entry mode. The spread events keep a separate editor control (m_curEditor) over the current
' cell: it is shown on EnterCell, hidden on LeaveCell, repositioned on scroll, and focused when
' the spread is entered without the mouse, which m_SpdMouseDownFlg tracks. F5 saves only in
' data-input mode, and edits to the header controls enable the update button.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim WK_ErrMsg As String = ""

        ' Exit Try leaves with the message from the failing setup step; the Finally shows it and
        ' sets the dialog result to Abort.
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            '現在アクティブな編集コントロールなし
            m_curEditor = Nothing

            '画面毎の権限チェック
            With m_Kengen
                ' Each permission is queried with -1 and kept in m_Kengen.
                .Syokai = FK01_Kengen_CanSyokai(-1)
                .Add = FK01_Kengen_CanAdd(-1)
                .Edit = FK01_Kengen_CanEdit(-1)
                .Delete = FK01_Kengen_CanDelete(-1)
            End With
            m_GamenKyoka.Initialize()
            m_KazeiOld.Initialize()
            m_KazeiNew.Initialize()

            '共通クラスをインスタンス化
            _kazeiRepository = New CLS_M01_Kazei(gcnnMain)

            'スプレッド定義
            If SetSpdInfo(WK_ErrMsg) <> 0 Then Exit Try
            If SpdInitialize(WK_ErrMsg) <> 0 Then Exit Try

            'コンボの設定
            If SetStaticCombo(WK_ErrMsg) <> 0 Then Exit Try

        Catch ex As Exception
            ' New StackFrame() is the frame of the current method, so the message names this class
            ' and the constructor.
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面表示時の処理
    ''' </summary>
    Private Sub FRM_M01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim WK_ErrMsg As String = ""

        Try
            'アクティブシートの更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, WK_ErrMsg) < 0 Then
                ' Return inside Try still runs the Finally, which shows the message left by
                ' FK01_UpdateActivePG; the form stays open.
                Return
            End If

            '課税区分指定から開始する
            SubModeKeyInp()

        Catch ex As Exception
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M01_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '操作ログ
        FK01_WriteOpeLog("終了", "")
    End Sub

    ''' <summary>
    ''' スプレッドの項目情報と名前付きスタイルを定義する（項目は FieldId の順、１明細１行）
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' RtnInt stays -255 if any style fails to register; only CheckSpdInfo's result can replace
        ' it.
        Dim RtnInt As Integer = -255

        Try
            PO_ErrMsg = ""

            If SpdComm.AddNamedStyle_CheckBox(MainSpread, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(MainSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_DateTime(MainSpread, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' Rates use a currency style with no decimals, limited to 0–999.
            If SpdComm.AddNamedStyle_Currency(MainSpread, C_STYLENAME_INTEGER, 0, 0, 999, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            With m_SpdInfo
                ' There is one line per record, and the column count equals the field count, so
                ' each field's column is its FieldId value.
                .DanSuu = C_SPD_DANSUU_ONELINE
                .ColCnt_Dsp = FieldId.Count_Dsp
                .ColCnt_All = FieldId.Count_All
                .FldCnt_Dsp = FieldId.Count_Dsp
                .FldCnt_All = FieldId.Count_All
                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                ' 項目ごとに列は FieldId の値（削除, 施行日, 税率, 地方税率, ダミー）
                For ii As Integer = 0 To .FldCnt_All - 1
                    With .Fld(ii)
                        .Initialize()
                        .Nm = CType(ii, FieldId).ToString
                        .Retu = ii
                        .Dan = 0
                        ' Fields from Count_Dsp up to Count_All are defined but not displayed.
                        .IsDisp = (ii < FieldId.Count_Dsp)
                        .IsSkip = False
                        ' The delete check and the dummy field cannot be edited on a new row; the
                        ' other fields can.
                        .CanEditAsNewRow = (ii <> FieldId.DelChk AndAlso ii <> FieldId.Dummy)
                        Select Case ii
                            Case FieldId.DelChk
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                            Case FieldId.SEKOU
                                .CellStyleNm = C_STYLENAME_YMD
                                ' A new row has no enforcement date (Nothing) until one is
                                ' entered, while the rates start at 0.
                                .ValueAsNewRow = Nothing
                            Case FieldId.ZEIRIT, FieldId.TIHOURT
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case Else
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                        End Select
                    End With
                Next
            End With

            ' CheckSpdInfo validates the finished definition, and its return code becomes this
            ' function's result.
            RtnInt = SpdComm2.CheckSpdInfo(m_SpdInfo, PO_ErrMsg)

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame().GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame().GetMethod().Name
        End Try

        Return RtnInt
    End Function

#Region "ファンクションキー"

    ''' <summary>
    ''' 更新押下
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ' F5 does nothing unless the screen is in data-input mode.
        If m_Mode = MyMode.DataInp Then
            SubDataUpdate()
        End If
    End Sub

    ''' <summary>
    ''' 取消押下 入力内容を破棄して課税区分指定に戻る
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub

#End Region

#Region "イベント"

    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) _
        Handles cboZeibun.ModifiedChanged, txtKazeiNm.ModifiedChanged, KazeiShortNameText.ModifiedChanged _
              , PaymentKindCombo.ModifiedChanged, TaxRateKindCombo.ModifiedChanged, UsageKindCombo.ModifiedChanged _
              , CommissionerTaxKindText.ModifiedChanged, MinisterTaxKindText.ModifiedChanged, txtBikou.ModifiedChanged

        Dim w_bModified As Boolean = False

        ' TypeName gives the runtime class name; any other control type leaves the flag False.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                w_bModified = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorCombo"
                w_bModified = DirectCast(sender, Ctl_GcColorCombo).Modified
        End Select

        ' Only a change to Modified = True enables the update button; returning to unmodified does
        ' not disable it.
        If w_bModified Then
            ChangeKosinBtnStateToCanUse()
        End If

    End Sub

    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorYmd.KeyDown, txtEditorNum.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles MainSpread.ButtonClicked
        Dim intFldIdx As Integer
        Dim intFirstRow As Integer

        ' GetSpdFldIdx maps the clicked row and column to a field index and the record's first
        ' row.
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, intFldIdx, intFirstRow)

        ' Only the delete-check button acts: it applies the delete check to that record and
        ' enables the update button.
        If intFldIdx = FieldId.DelChk Then
            Call SpdInput_On_DelChk(intFirstRow)
            Call ChangeKosinBtnStateToCanUse()
        End If
    End Sub

    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles MainSpread.Enter
        ' マウス以外で入った場合はエディタにフォーカスを移す
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub

    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles MainSpread.EnterCell
        m_SpdMouseDownFlg = False
        ' Each cell entry shows the editor for that cell, and LeaveCell hides it again.
        Call ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles MainSpread.LeaveCell
        m_SpdMouseDownFlg = False
        Call HideEditor(True)
    End Sub

    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles MainSpread.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Scrolling moves the cells, so an open editor is resized and repositioned to follow its cell.
    ''' </summary>
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles MainSpread.TopChange
        If Not m_curEditor Is Nothing Then
            Call ResizeEditor()
        End If
    End Sub

#End Region

End Class
