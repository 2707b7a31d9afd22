Imports FarPoint.Win.Spread

''' <summary>
''' 売上明細表（LU01）のメイン画面。どのファイルにも無かったため、受注明細表（LU06）のメイン画面と同じ形で
''' 最も簡素に書いたもの：条件名の選択、売上日・得意先、詳細設定（FRM_LU01_002）、集計(F1) で
''' D11_URI_HD/D12_URI_BD を抽出して一覧表示（並べ替えキーの計・総合計）、F11 エクセル。
''' </summary>
Partial Public Class FRM_LU01_001
    Inherits FRM_COM01_001

    ''' <summary>抽出結果</summary>
    Private _dataSet As DataSet

    ''' <summary>エクセル出力時の条件表示</summary>
    Private m_prtJoken As New Text.StringBuilder

    ''' <summary>既定の条件名</summary>
    Private ReadOnly m_defaultJoken() As String = {C_DEFAULT_JOKEN_TOK, C_DEFAULT_JOKEN_HIN, C_DEFAULT_JOKEN_TAN, C_DEFAULT_JOKEN_DAY}

    Private m_JokenChanging As Boolean

    Public Sub New()

        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Dock = DockStyle.Fill
            pnl1.BringToFront()

            ' この画面では F5～F10 を使わない
            For Each b As Button In New Button() {btnF5, btnF6, btnF7, btnF8, btnF9}
                b.Text = ""
            Next
            btnF10.Visible = False
            lblF10.Visible = False
            btnF11.Text = "エクセル"
            lblF11.Text = "F11"

            '初期値の設定（当月）
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtDenYmdTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            m_JokenChanging = True
            cboJoken.Items.Clear()
            For Each nm As String In m_defaultJoken
                cboJoken.AddList(nm, nm)
            Next
            cboJoken.SelectedIndex = 0
            m_JokenChanging = False
            SetDefaultJoken(m_defaultJoken(0))
            SetCtrlFromJoken()

            SubChangeMode(False)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LU01_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If _dataSet IsNot Nothing Then
            _dataSet.Dispose()
            _dataSet = Nothing
        End If
        FK01_WriteOpeLog("終了", "")
    End Sub

    Private Sub FRM_LU01_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not Me.Enabled Then Return
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            btnSearch_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>一覧表示中だけ F11 を使える</summary>
    Private Sub SubChangeMode(ByVal PI_Hyoji As Boolean)
        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F11, If(PI_Hyoji, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
        SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>条件名を切り替えると、その既定の並べ替え・合計表示にする</summary>
    Private Sub cboJoken_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboJoken.SelectedIndexChanged
        If m_JokenChanging OrElse cboJoken.SelectedItem Is Nothing Then Exit Sub
        SetJokenFromCtrl()
        SetDefaultJoken(CStr(cboJoken.SelectedItem.Tag))
        SetCtrlFromJoken()
        spdMain.ActiveSheet.RowCount = 0
        SubChangeMode(False)
    End Sub

    Private Sub SetCtrlFromJoken()
        txtTokskCd.Text = m_Joken.TokskCd
        txtTokskCd.CdCheck()
    End Sub

    Private Sub SetJokenFromCtrl()
        m_Joken.DenYmdFr = Trim(txtDenYmdFr.Text)
        m_Joken.DenYmdTo = Trim(txtDenYmdTo.Text)
        m_Joken.TokskCd = txtTokskCd.Text
    End Sub

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim MyErr As String = ""
        Dim dlg As FRM_LU01_002 = Nothing
        Try
            SetJokenFromCtrl()
            dlg = New FRM_LU01_002(m_Joken.JokenNm)
            If dlg.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Try
            Dim rtn As DialogResult = dlg.ShowDialog(Me)

            SetCtrlFromJoken()
            If rtn = Windows.Forms.DialogResult.OK Then
                btnSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            MyErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If dlg IsNot Nothing Then dlg.Dispose()
            If MyErr <> "" Then
                MessageBox.Show(MyErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>集計：条件で売上明細を抽出し一覧に表示する</summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim MyErr As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            SetJokenFromCtrl()
            If m_Joken.DenYmdFr <> "" AndAlso m_Joken.DenYmdTo <> "" AndAlso m_Joken.DenYmdFr > m_Joken.DenYmdTo Then
                MyErr = "売上日の範囲が正しくありません。"
                Exit Try
            End If
            FK01_WriteOpeLog("集計", cboJoken.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            spdMain.ActiveSheet.RowCount = 0
            SubChangeMode(False)

            If _dataSet IsNot Nothing Then _dataSet.Dispose()
            _dataSet = New DataSet()
            If GetData(_dataSet, MyErr) < 0 Then Exit Try
            m_frmSyori.CountUp(0)

            If _dataSet.Tables(0).Rows.Count = 0 Then
                MyErr = "集計結果は０件でした。"
                Exit Try
            End If

            ShowDataHyo()
            SubChangeMode(True)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            MyErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If MyErr <> "" Then
                MessageBox.Show(MyErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>小計・合計を取る項目（数量・金額・消費税）</summary>
    Private ReadOnly m_keiFields() As String = {"SUR", "KIN", "ZEI"}

    ''' <summary>
    ''' 明細表：売上明細を１行ずつ表示し、並べ替えキー（KEYn_CD）が変わるところに合計表示のキーの計、最後に総合計を入れる。
    ''' </summary>
    Private Sub ShowDataHyo()
        Dim sht As SheetView = spdMain.ActiveSheet
        Dim nCol As Integer = m_Cols.GetLength(0)
        sht.RowCount = 0
        sht.ColumnCount = nCol
        sht.ColumnHeader.RowCount = 1
        For j As Integer = 0 To nCol - 1
            sht.Columns(j).Width = CInt(m_Cols(j, 2))
            sht.ColumnHeader.Cells(0, j).Text = m_Cols(j, 0)
        Next

        ' 0 = 総合計、1～3 = キー１～３の計
        Dim sums(3) As Dictionary(Of String, Decimal)
        For lvl As Integer = 0 To 3
            sums(lvl) = New Dictionary(Of String, Decimal)
        Next
        Dim prev As DataRow = Nothing
        For Each row As DataRow In _dataSet.Tables(0).Rows
            If prev IsNot Nothing Then
                ' 上位のキーが変わったら、そのキー以下の計を下位から出す
                Dim brk As Integer = 0
                For lvl As Integer = 1 To 3
                    If KeyIndex(lvl) >= 0 AndAlso KeyText(prev, lvl, "CD") <> KeyText(row, lvl, "CD") Then
                        brk = lvl
                        Exit For
                    End If
                Next
                If brk > 0 Then
                    For lvl As Integer = 3 To brk Step -1
                        If KeyIndex(lvl) >= 0 Then AddRowKei(sht, lvl, prev, sums(lvl))
                    Next
                End If
            End If

            Dim top As Integer = sht.RowCount
            sht.RowCount = top + 1
            For j As Integer = 0 To nCol - 1
                Dim v As Object = row(m_Cols(j, 1))
                If m_Cols(j, 3) = "1" Then
                    sht.Cells(top, j).Text = If(IsDBNull(v), "", Com06_DayFmt(CStr(v)))
                Else
                    SetCellValue(sht, top, j, CInt(m_Cols(j, 3)), If(IsDBNull(v), Nothing, v))
                End If
            Next

            For Each fld As String In m_keiFields
                If IsDBNull(row(fld)) Then Continue For
                For lvl As Integer = 0 To 3
                    Dim s As Decimal = 0
                    sums(lvl).TryGetValue(fld, s)
                    sums(lvl)(fld) = s + CDec(row(fld))
                Next
            Next
            prev = row
        Next
        For lvl As Integer = 3 To 1 Step -1
            If KeyIndex(lvl) >= 0 Then AddRowKei(sht, lvl, prev, sums(lvl))
        Next
        AddRowKei(sht, 0, Nothing, sums(0))
    End Sub

    Private Function KeyText(ByVal PI_Row As DataRow, ByVal PI_Lvl As Integer, ByVal PI_Kind As String) As String
        Dim v As Object = PI_Row("KEY" & PI_Lvl & "_" & PI_Kind)
        Return If(IsDBNull(v), "", Trim(CStr(v)))
    End Function

    ''' <summary>キー PI_Lvl の計（0 = 総合計）の行を足し、その計を 0 に戻す。合計表示が外れたキーは行を出さない。</summary>
    Private Sub AddRowKei(ByVal sht As SheetView, ByVal PI_Lvl As Integer, ByVal PI_Row As DataRow, ByVal PI_Sums As Dictionary(Of String, Decimal))
        If m_Joken.GokeiOn(PI_Lvl) Then
            Dim top As Integer = sht.RowCount
            sht.RowCount = top + 1
            Dim title As String
            If PI_Lvl = 0 Then
                title = "＊" & gstrKaiRyk & "計＊"
            Else
                title = KeyText(PI_Row, PI_Lvl, "NM")
                If KeyIsDate(PI_Lvl) Then title = Com06_DayFmt(title)
                title &= " 計"
            End If
            sht.Cells(top, 0).Text = title
            For j As Integer = 0 To m_Cols.GetLength(0) - 1
                If PI_Sums.ContainsKey(m_Cols(j, 1)) Then
                    SetCellValue(sht, top, j, CInt(m_Cols(j, 3)), PI_Sums(m_Cols(j, 1)))
                End If
            Next
            sht.Cells(top, 0, top, sht.ColumnCount - 1).BackColor = Color.LightYellow
        End If
        PI_Sums.Clear()
    End Sub

    ''' <summary>数量・単価・金額の列は通貨型のセルで、桁区切りと表示用小数桁（gKeta*_SYOSU_DISP）で出す</summary>
    Private Sub SetCellValue(ByVal sht As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Type As Integer, ByVal PI_Value As Object)
        Dim keta As Integer = -1
        Select Case PI_Type
            Case 2 : keta = gKetaSUR_SYOSU_DISP
            Case 3 : keta = gKetaTANKA_SYOSU_DISP
            Case 4 : keta = 0
        End Select
        If keta >= 0 AndAlso PI_Value IsNot Nothing AndAlso IsNumeric(PI_Value) Then
            ' 通貨型のセルは F11 エクセルで数値のまま書き出される
            sht.Cells(PI_Row, PI_Col).CellType = New FarPoint.Win.Spread.CellType.CurrencyCellType With {
                .DecimalPlaces = keta, .ShowSeparator = True, .ShowCurrencySymbol = False}
            sht.Cells(PI_Row, PI_Col).Value = CDec(PI_Value)
            sht.Cells(PI_Row, PI_Col).HorizontalAlignment = CellHorizontalAlignment.Right
        Else
            sht.Cells(PI_Row, PI_Col).Value = PI_Value
        End If
    End Sub

    ''' <summary>F11 エクセル：一覧をそのまま .xlsx に書き出す</summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            FK01_WriteOpeLog("エクセル", cboJoken.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("売上日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            Dim keys As New List(Of String)
            For i As Integer = 1 To 3
                If Trim(m_Joken.Key(i)) <> "" Then keys.Add(m_Joken.Key(i))
            Next
            m_prtJoken.AppendLine(String.Join("、", keys) & "順")

            SetExceDirectOut(Me, m_Joken.JokenNm, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
