' Main screen of the sales detail list; the JokenListFormBase hooks it overrides work together
' through the shared m_Joken. Before any aggregation or detail dialog, SetJokenFromCtrl copies the
' date range and customer code from the screen into m_Joken, while SetCtrlFromJoken copies only
' the customer code back. SyukeiJoken validates and logs the request, and GetListData hands
' extraction to GetData in MDL_LU01_001. ShowList converts m_Cols and the three sort levels into
' the arguments for ShowDetailList. MakeExcelJoken and ExcelOpeLog supply the header lines and the
' log text used for the Excel output.
Imports FarPoint.Win.Spread

''' <summary>
''' 売上明細表（LU01）のメイン画面。どのファイルにも無かったため、受注明細表（LU06）のメイン画面と同じ形で
''' 最も簡素に書いたもの：条件名の選択、売上日・得意先、詳細設定（FRM_LU01_002）、集計(F1) で
''' D11_URI_HD/D12_URI_BD を抽出して一覧表示（並べ替えキーの計・総合計）、F11 エクセル。
''' 明細表の共通の部分（集計の流れ・計の行・エクセル・詳細設定から戻ったとき）は JokenListFormBase。
''' </summary>
Partial Public Class FRM_LU01_001
    Inherits JokenListFormBase

    Public Sub New()

        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            InitListScreen(C_MSGBOX_TITLE, spdMain)

            '初期値の設定（当月）
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtDenYmdTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            ' JokenSelectChanged is given the first entry of m_defaultJoken before the user can
            ' act, because the overrides below read m_Joken without a null check.
            SetJokenSource(cboJoken, m_defaultJoken, AddressOf MDL_LU01_001.SetDefaultJoken, AddressOf MDL_LU01_001.SetUserJoken)
            JokenSelectChanged(m_defaultJoken(0))

            SubChangeMode(False)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failed setup leaves DialogResult as Abort, so whoever shows this form can tell
                ' it did not initialize.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The backing store is the module field m_frmSyori, not an instance field, so the base class
    ''' and any other reader of m_frmSyori share one progress form.
    ''' </summary>
    Protected Overrides Property Syori As FRM_COM09_001
        Get
            Return m_frmSyori
        End Get
        Set(value As FRM_COM09_001)
            m_frmSyori = value
        End Set
    End Property

    ''' <summary>条件名は選択画面（既定の条件と保存した条件）から選ぶ</summary>
    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        ' The screen is copied into m_Joken first because SetDefaultJoken carries DenYmdFr and
        ' DenYmdTo over from the previous m_Joken; the typed dates therefore survive a switch to a
        ' default condition, but the customer code does not.
        SetJokenFromCtrl()
        OpenJokenSelect(e)
    End Sub

    Protected Overrides Sub SetCtrlFromJoken()
        ' The date boxes are deliberately not refreshed, so they keep what the user typed across
        ' condition changes.
        txtTokskCd.Text = m_Joken.TokskCd
        txtTokskCd.CdCheck()
    End Sub

    Protected Overrides Sub SetJokenFromCtrl()
        ' Dates are trimmed, but the customer code is stored exactly as the box holds it.
        m_Joken.DenYmdFr = Trim(txtDenYmdFr.Text)
        m_Joken.DenYmdTo = Trim(txtDenYmdTo.Text)
        m_Joken.TokskCd = txtTokskCd.Text
    End Sub

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Both lambdas run only when OpenSyosai invokes them; the dialog is built with the name
        ' selected at that moment.
        OpenSyosai(Function() New FRM_LU01_002(cboJoken.SelectedItem.Text), Function() m_Joken.JokenNm)
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        RunSyukei()
    End Sub

    Protected Overrides Function SyukeiJoken() As String
        SetJokenFromCtrl()
        ' Both ends are yyyyMMdd strings, so ordinal comparison orders them like dates when both
        ' have eight digits. For example, From ending 0131 and To ending 0101 in the same month is
        ' rejected. If either end is empty, the range is left open and nothing is checked.
        If m_Joken.DenYmdFr <> "" AndAlso m_Joken.DenYmdTo <> "" AndAlso m_Joken.DenYmdFr > m_Joken.DenYmdTo Then
            Return "売上日の範囲が正しくありません。"
        End If
        ' The log is written only after validation passes, and it uses the raw box text rather
        ' than the trimmed values in m_Joken.
        FK01_WriteOpeLog("集計", cboJoken.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)
        Return ""
    End Function

    ''' <summary>条件で売上明細を抽出する</summary>
    Protected Overrides Function GetListData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Return GetData(PO_ds, PO_ErrMsg)
    End Function

    ''' <summary>小計・合計を取る項目（数量・金額・消費税）</summary>
    Private ReadOnly m_keiFields() As String = {"SUR", "KIN", "ZEI"}

    ''' <summary>
    ''' 明細表：売上明細を１行ずつ m_Cols の列で表示し、並べ替えキー（KEYn_CD）が変わるところに合計表示のキーの計
    ''' （見出しは KEYn_NM）、最後に総合計を入れる。
    ''' </summary>
    Protected Overrides Sub ShowList()
        Dim cols As New List(Of ListCol)
        For j As Integer = 0 To m_Cols.GetLength(0) - 1
            ' m_Cols(j, 3)：1 = 日付、2 = 数量、3 = 単価、4 = 金額、0 = 文字
            Dim kind As ListCellKind = ListCellKind.LeftTxt
            Select Case m_Cols(j, 3)
                Case "2" : kind = ListCellKind.Sur
                Case "3" : kind = ListCellKind.Tnk
                Case "4" : kind = ListCellKind.Kin
            End Select
            cols.Add(New ListCol(m_Cols(j, 0), m_Cols(j, 1), CInt(m_Cols(j, 2)), kind, m_Cols(j, 3) = "1"))
        Next
        Dim keyCol(3) As String
        Dim keyRmCol(3) As String
        Dim keyDate(3) As Boolean
        For lvl As Integer = 1 To 3
            ' A blank or unknown key name gives an empty column name for that level, even though
            ' GetData still returns a KEYn_CD column filled with ''.
            keyCol(lvl) = If(KeyIndex(lvl) >= 0, "KEY" & lvl & "_CD", "")
            ' The name column is passed for all three levels because GetData always selects
            ' KEY1_NM to KEY3_NM.
            keyRmCol(lvl) = "KEY" & lvl & "_NM"
            keyDate(lvl) = KeyIsDate(lvl)
        Next
        ' The arrays are sized 3 so that indexes 1 to 3 match the sort levels; index 0 is left
        ' empty.
        ShowDetailList(m_ds.Tables(0), cols, Nothing, keyCol, keyRmCol, keyDate, m_Joken.GokeiOn, m_keiFields)
    End Sub

    Protected Overrides Function ExcelOpeLog() As String
        Return cboJoken.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text
    End Function

    Protected Overrides Function MakeExcelJoken(ByVal PO_Joken As Text.StringBuilder) As String
        ' Each end of the date range goes through Com06_DayFmt, including an empty one.
        PO_Joken.AppendLine("売上日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
        Dim keys As New List(Of String)
        For i As Integer = 1 To 3
            ' Blank sort levels are skipped; for example, keys 売上日, 売上No and a blank give the line
            ' 売上日、売上No順.
            If Trim(m_Joken.Key(i)) <> "" Then keys.Add(m_Joken.Key(i))
        Next
        PO_Joken.AppendLine(String.Join("、", keys) & "順")
        Return m_Joken.JokenNm
    End Function

End Class
