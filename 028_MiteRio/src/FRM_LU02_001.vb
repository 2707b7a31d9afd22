' Shows the deposit (入金) detail or total list for the chosen condition name. The constructor sets
' up the base list screen, ties the condition combo to the default and user condition loaders,
' selects the first default name and fills in the current month as the deposit-date range. m_Joken
' is the shared state: SetJokenFromCtrl copies the screen into it, and SyukeiJoken, GetListData,
' ShowList and the Excel overrides all read it. SyukeiJoken validates and logs the conditions,
' GetListData fetches totals or details according to m_Joken.SyukeiGokei, and ShowList renders
' whichever was fetched.
Imports FarPoint.Win.Spread
Imports MiteRio.JokenDialogCom

''' <summary>
''' 入金明細表（LU02）のメイン画面。どのファイルにも無かったため、呼び出し元（MDL_LU02_Main、
''' MDL_LU02_001）と同じ系列の明細表（127 LU06 の FRM_LU06_001）から、最も簡素な形で書いたもの：
''' 条件名の選択、入金日・請求先、集計(F1) で D71_NYUKN_HD/D72_NYUKN_BD を抽出して一覧表示、F11 エクセル。
''' 明細表の共通の部分（集計の流れ・計の行・合計表・エクセル・条件名の選択）は JokenListFormBase。
''' </summary>
Partial Public Class FRM_LU02_001
    Inherits JokenListFormBase

    ''' <summary>既定の条件名（MDL_LU02_001.SetDefaultJoken の４つ）</summary>
    Private m_defaultJoken As New List(Of String) From {"請求先別入金明細表", "担当者別入金明細表", "消込残合計表", "入金合計表"}

    Public Sub New()

        InitializeComponent()

        ' strErrMsg stays empty unless the setup throws; the Finally then shows the message and
        ' marks the dialog result Abort.
        Dim strErrMsg As String = ""
        Try
            InitListScreen(C_MSGBOX_TITLE, spdMain)

            ' The first default name ("請求先別入金明細表") is applied before SetHozonBtn, so the overwrite
            ' and delete buttons are set for the name actually selected.
            SetJokenSource(cboJoken, m_defaultJoken, AddressOf MDL_LU02_001.SetDefaultJoken, AddressOf MDL_LU02_001.SetUserJoken)
            JokenSelectChanged(m_defaultJoken(0))
            SetHozonBtn(cboJoken, m_defaultJoken, btnHozonUwagaki, btnHozonSakujo)

            '初期値の設定（当月）
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' InvariantInfo formats with the Gregorian calendar whatever the user's culture, so
            ' From is "yyyyMM" + "01" and To is the same month with day "99" passed through
            ' Com06_99toDD.
            txtDenYmdTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            SubChangeMode(False)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this constructor, so the message names this class and
            ' the constructor.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Protected Overrides Property Syori As FRM_COM09_001
        Get
            Return m_frmSyori
        End Get
        Set(value As FRM_COM09_001)
            m_frmSyori = value
        End Set
    End Property

    ''' <summary>
    ''' After the base handles the drop-down, the overwrite and delete buttons are re-evaluated
    ''' against the default names for the current combo text.
    ''' </summary>
    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        OpenJokenSelect(e)
        SetHozonBtn(cboJoken, m_defaultJoken, btnHozonUwagaki, btnHozonSakujo)
    End Sub

#Region "条件の保存・削除"
    ''' <summary>画面の条件を m_Joken に移し、その名前で保存する</summary>
    Private Function SaveJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Copying the controls first means the saved condition holds what is on screen, under the
        ' new name; SaveUserJoken's return code is passed back unchanged.
        SetJokenFromCtrl()
        m_Joken.JokenNm = PI_JokenNm
        Return SaveUserJoken(PI_JokenNm, m_Joken, PO_ErrMsg)
    End Function

    ''' <summary>既定の条件を m_Joken に読んで画面に出す</summary>
    Private Function LoadDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' On failure -255 is returned and the screen is left as it was; only a successful load is
        ' pushed to the controls.
        If SetDefaultJoken(PI_JokenNm, PO_ErrMsg) < 0 Then Return -255
        SetCtrlFromJoken()
        Return 0
    End Function

    ''' <summary>
    ''' One handler serves all three save buttons; HozonBtnClick uses sender to tell them apart and
    ''' calls back into SaveJoken or LoadDefaultJoken.
    ''' </summary>
    Private Sub btnHozon_Click(sender As Object, e As EventArgs) Handles btnHozonNamae.Click, btnHozonUwagaki.Click, btnHozonSakujo.Click
        HozonBtnClick(sender, C_MSGBOX_TITLE, cboJoken, m_defaultJoken, btnHozonNamae, btnHozonUwagaki, btnHozonSakujo,
                      AddressOf SaveJoken, AddressOf LoadDefaultJoken)
    End Sub
#End Region

    Protected Overrides Sub SetCtrlFromJoken()
        ' Only the billing-customer code is restored, so loading a condition leaves the
        ' deposit-date fields as they are on screen.
        txtSeqskCd.Text = m_Joken.SeqskCd
        txtSeqskCd.CdCheck()
    End Sub

    Protected Overrides Sub SetJokenFromCtrl()
        ' The dates are trimmed but the billing code is stored as typed.
        m_Joken.DenYmdFr = Trim(txtDenYmdFr.Text)
        m_Joken.DenYmdTo = Trim(txtDenYmdTo.Text)
        m_Joken.SeqskCd = txtSeqskCd.Text
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        RunSyukei()
    End Sub

    Protected Overrides Function SyukeiJoken() As String
        SetJokenFromCtrl()
        ' The yyyyMMdd strings have equal length, so string order is date order; an empty end
        ' skips the check, which allows an open range.
        If m_Joken.DenYmdFr <> "" AndAlso m_Joken.DenYmdTo <> "" AndAlso m_Joken.DenYmdFr > m_Joken.DenYmdTo Then
            Return "入金日の範囲が正しくありません。"
        End If
        ' A non-empty return is the error message; the log is written only once the range check
        ' has passed.
        FK01_WriteOpeLog("集計", cboJoken.Text & ", 入金日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 請求先コード: " & txtSeqskCd.Text)
        Return ""
    End Function

    ''' <summary>合計表は GetGokeiData、明細表は GetData で入金明細を抽出する</summary>
    Protected Overrides Function GetListData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Total-type conditions (SyukeiGokei) use GetGokeiData; all others use the detail fetch.
        If m_Joken.SyukeiGokei Then Return GetGokeiData(PO_ds, PO_ErrMsg)
        Return GetData(PO_ds, PO_ErrMsg)
    End Function

    ''' <summary>抽出の後に進める処理中画面の段</summary>
    Protected Overrides ReadOnly Property SyukeiCountUpIdx As Integer
        Get
            Return 1
        End Get
    End Property

    ''' <summary>計を取るのは入金額（KIN）。計の行には足す行が無くても出す</summary>
    Private ReadOnly m_keiFields() As String = {"KIN"}

    ''' <summary>
    ''' 明細表：Hyoji_1（１行目）と Hyoji_2（２行目）の項目を入金明細ごとに LineCount 行で表示し、
    ''' 並べ替えキー（ColNm_Key）が変わるところに合計表示（GokeiOn）のキーの計、最後に総合計を入れる。
    ''' 合計表：キー１～３ごとの入金額（消込残合計表は消込残）。計の行を含めて GetGokeiData のまま出す。
    ''' </summary>
    Protected Overrides Sub ShowList()
        ' The single amount column TARGET_KIN is headed 消込残 only for the condition named 消込残合計表,
        ' and 入金額 otherwise.
        If m_Joken.SyukeiGokei Then
            ShowGokeiList(m_ds.Tables(0), m_Joken.Key, {"TARGET_KIN"}, {If(m_Joken.JokenNm = "消込残合計表", "消込残", "入金額")},
                          {ListCellKind.Kin}, 100)
        Else
            ' A second display line is built only when LineCount is 2; otherwise Nothing is passed
            ' and each record takes one line.
            ShowDetailList(m_ds.Tables(0), ToListCols(m_Joken.Hyoji_1), If(m_Joken.LineCount = 2, ToListCols(m_Joken.Hyoji_2), Nothing),
                           m_Joken.ColNm_Key, m_Joken.ColNm_KeyRm, m_Joken.ColNm_KeyIsDate, m_Joken.GokeiOn, m_keiFields, True)
        End If
    End Sub

    ''' <summary>出力項目を一覧のセルに（金額は通貨型・小数なし、外貨単価（レート）は小数４桁）</summary>
    Private Shared Function ToListCols(ByVal PI_Cells As List(Of CellDef)) As List(Of ListCol)
        ' A CellDef whose format is day is marked as a date column.
        Return PI_Cells.Select(Function(c) New ListCol(c.JpnNm, c.fieldNm, c.cellWidth, ToListCellKind(c.cellType), c.format = enmOutFormat.day)).ToList()
    End Function

    Private Shared Function ToListCellKind(ByVal PI_Type As enmCellType) As ListCellKind
        Select Case PI_Type
            Case enmCellType.RightTxt : Return ListCellKind.RightTxt
            Case enmCellType.CenterTxt : Return ListCellKind.CenterTxt
            Case enmCellType.Kin : Return ListCellKind.Kin
            Case enmCellType.GaiTnk : Return ListCellKind.GaiTnk
            ' Any cell type not listed above, including the plain left text, falls back to
            ' LeftTxt.
            Case Else : Return ListCellKind.LeftTxt
        End Select
    End Function

    ''' <summary>
    ''' Unlike the collection log in SyukeiJoken, this log line leaves out the billing code.
    ''' </summary>
    Protected Overrides Function ExcelOpeLog() As String
        Return cboJoken.Text & ", 入金日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text
    End Function

    Protected Overrides Function MakeExcelJoken(ByVal PO_Joken As Text.StringBuilder) As String
        ' Keys 1–3 that are blank are skipped, so keys "請求先", "", "入金日" give "請求先、入金日順".
        PO_Joken.AppendLine("入金日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
        Dim keys As New List(Of String)
        For i As Integer = 1 To 3
            If Trim(m_Joken.Key(i)) <> "" Then keys.Add(m_Joken.Key(i))
        Next
        PO_Joken.AppendLine(String.Join("、", keys) & "順")
        ' The condition name is returned to the base export.
        Return m_Joken.JokenNm
    End Function

End Class
