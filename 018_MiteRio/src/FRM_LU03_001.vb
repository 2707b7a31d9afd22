' Drives the estimate-detail list screen. The constructor fills the condition-name combo from
' seven fixed names, loads the first one and seeds the header with the current month. The
' overrides are hooks for JokenListFormBase: SyukeiJoken validates and logs a run, GetListData
' picks the query and ShowList lays out the result. All of them work on the module-level m_Joken,
' which SetJokenFromCtrl fills from the three header boxes. The detail dialog edits that same
' m_Joken.
Imports FarPoint.Win.Spread

''' <summary>
''' 見積明細表（LU03）のメイン画面。どのファイルにも無かったため、呼び出し元（MDL_LU03_Main、
''' MDL_LU03_001）と同じ系列の明細表（127 受注明細表）から、最も簡素な形で書いたもの：条件名の選択、
''' 見積日・得意先、詳細設定（FRM_LU03_002）、集計(F1) で D01_MIT_HD/D02_MIT_BD を抽出して一覧表示、F11 エクセル。
''' 明細表の共通の部分（集計の流れ・計の行・合計表・エクセル・条件名の選択）は JokenListFormBase。
''' </summary>
Partial Public Class FRM_LU03_001
    Inherits JokenListFormBase

    Public Sub New()

        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            InitListScreen(C_MSGBOX_TITLE, spdMain)

            '既定の条件名
            m_defaultJoken.Clear()
            ' Index 0 of this list, the customer two-row name, is the one JokenSelectChanged loads
            ' at start-up below.
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TOK_2)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_HIN_2)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TAN_2)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TOK_1)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_HIN_1)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TAN_1)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_GOKEI)

            SetJokenSource(cboJoken, m_defaultJoken, AddressOf MDL_LU03_001.SetDefaultJoken, AddressOf MDL_LU03_001.SetUserJoken)
            JokenSelectChanged(m_defaultJoken(0))

            '初期値の設定（当月）
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' Both bounds use the invariant (Gregorian) format, so a Japanese-era culture cannot
            ' change the digits. From is day 01 of the month. To passes the same year-month with
            ' day 99 through Com06_99toDD.
            txtDenYmdTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            SubChangeMode(False)

        Catch ex As Exception
            ' Any failure is shown here and marks the form Abort. Main checks that result and
            ' skips Application.Run, so a half-built form is never shown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Hands the base class the module-level m_frmSyori, so the reference is the one held in
    ''' MDL_LU03_Main.
    ''' </summary>
    Protected Overrides Property Syori As FRM_COM09_001
        Get
            Return m_frmSyori
        End Get
        Set(value As FRM_COM09_001)
            m_frmSyori = value
        End Set
    End Property

    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        OpenJokenSelect(e)
    End Sub

    ''' <summary>
    ''' Only the customer code is restored from m_Joken; the date boxes keep what they already hold.
    ''' </summary>
    Protected Overrides Sub SetCtrlFromJoken()
        txtTokskCd.Text = m_Joken.TokskCd
        txtTokskCd.CdCheck()
    End Sub

    Protected Overrides Sub SetJokenFromCtrl()
        ' Trimming turns an all-blank date box into an empty string, and an empty bound skips the
        ' range check in SyukeiJoken.
        m_Joken.DenYmdFr = Trim(txtDenYmdFr.Text)
        m_Joken.DenYmdTo = Trim(txtDenYmdTo.Text)
        m_Joken.TokskCd = txtTokskCd.Text
    End Sub

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' The dialog reads and writes the module-level m_Joken itself; only the selected name goes
        ' in through its constructor.
        OpenSyosai(Function() New FRM_LU03_002(cboJoken.SelectedItem.Text), Function() m_Joken.JokenNm)
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        RunSyukei()
    End Sub

    Protected Overrides Function SyukeiJoken() As String
        SetJokenFromCtrl()
        ' An empty result means go ahead, and any text is the error to show. Dates are fixed-width
        ' yyyyMMdd strings, so string order equals date order. For example, From ending in 15 and
        ' To ending in 01 of the same month gives From > To and is refused. The check runs only
        ' when both bounds are filled.
        If m_Joken.DenYmdFr <> "" AndAlso m_Joken.DenYmdTo <> "" AndAlso m_Joken.DenYmdFr > m_Joken.DenYmdTo Then
            Return "見積日の範囲が正しくありません。"
        End If
        ' Logged only after validation passes, using the untrimmed box texts.
        FK01_WriteOpeLog("集計", cboJoken.Text & ", 見積日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)
        Return ""
    End Function

    ''' <summary>合計表は GetGokeiData、明細表は GetData で見積明細を抽出する</summary>
    Protected Overrides Function GetListData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' SyukeiGokei alone picks the query, and the summary and detail queries give differently
        ' shaped tables for ShowList.
        If m_Joken.SyukeiGokei Then Return GetGokeiData(PO_ds, PO_ErrMsg)
        Return GetData(PO_ds, PO_ErrMsg)
    End Function

    ''' <summary>小計・合計を取る項目（数量・重量・金額・原価・粗利・外貨金額）</summary>
    Private ReadOnly m_keiFields() As String = {"SUR", "JUR", "KIN", "GEN_ZEIOFF", "ARARI", "GAI_KIN"}

    ''' <summary>
    ''' 明細表：Hyoji_1（１行目）と Hyoji_2（２行目）の項目を見積明細ごとに LineCount 行で表示し、
    ''' 並べ替えキー（ColNm_Key）が変わるところに合計表示（GokeiOn）のキーの計、最後に総合計を入れる。
    ''' 合計表：キー１～３ごとの数量・金額・粗利・粗利率（計の行を含む）。
    ''' </summary>
    Protected Overrides Sub ShowList()
        If m_Joken.SyukeiGokei Then
            ' The four columns are paired by position with their captions and cell kinds, and the
            ' profit rate is shown as left-aligned text.
            ShowGokeiList(m_ds.Tables(0), m_Joken.Key, {"SUR", "TARGET_KIN", "ARARI", "ARARI_RITU"}, {"数量", "金額", "粗利", "粗利率"},
                          {ListCellKind.Sur, ListCellKind.Kin, ListCellKind.Kin, ListCellKind.LeftTxt}, 90)
        Else
            ' The second row is passed only for the two-row layout. With LineCount 1 it is
            ' Nothing, so each record takes one row.
            ShowDetailList(m_ds.Tables(0), ToListCols(m_Joken.Hyoji_1), If(m_Joken.LineCount = 2, ToListCols(m_Joken.Hyoji_2), Nothing),
                           m_Joken.ColNm_Key, m_Joken.ColNm_KeyRm, m_Joken.ColNm_KeyIsDate, m_Joken.GokeiOn, m_keiFields)
        End If
    End Sub

    ''' <summary>出力項目を一覧のセルに（enmCellType の値は ListCellKind と同じ）</summary>
    Private Shared Function ToListCols(ByVal PI_Cells As List(Of CellDef)) As List(Of ListCol)
        ' The date flag is set only for fields whose output format is day.
        Return PI_Cells.Select(Function(c) New ListCol(c.JpnNm, c.fieldNm, c.cellWidth, CType(CInt(c.cellType), ListCellKind), c.format = enmOutFormat.day)).ToList()
    End Function

    Protected Overrides Function ExcelOpeLog() As String
        Return cboJoken.Text & ", 見積日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text
    End Function

    Protected Overrides Function MakeExcelJoken(ByVal PO_Joken As Text.StringBuilder) As String
        PO_Joken.AppendLine("見積日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
        Dim keys As New List(Of String)
        ' Only keys 1 to 3 are listed, and blank keys are dropped. For example, keys 得意先, blank,
        ' 商品 give 得意先、商品順, and with no keys the line is just 順.
        For i As Integer = 1 To 3
            If Trim(m_Joken.Key(i)) <> "" Then keys.Add(m_Joken.Key(i))
        Next
        PO_Joken.AppendLine(String.Join("、", keys) & "順")
        Return m_Joken.JokenNm
    End Function

End Class
