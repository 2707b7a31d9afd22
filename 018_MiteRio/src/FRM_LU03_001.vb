Imports FarPoint.Win.Spread

''' <summary>
''' 見積明細表（LU03）のメイン画面。どのファイルにも無かったため、呼び出し元（MDL_LU03_Main、
''' MDL_LU03_001）と同じ系列の明細表（127 受注明細表）から、最も簡素な形で書いたもの：条件名の選択、
''' 見積日・得意先、詳細設定（FRM_LU03_002）、集計(F1) で D01_MIT_HD/D02_MIT_BD を抽出して一覧表示、F11 エクセル。
''' </summary>
Partial Public Class FRM_LU03_001
    Inherits FRM_COM01_001

    ''' <summary>抽出結果</summary>
    Private _dataSet As DataSet

    ''' <summary>エクセル出力時の条件表示</summary>
    Private m_prtJoken As New Text.StringBuilder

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

            '既定の条件名
            m_defaultJoken.Clear()
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TOK_2)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_HIN_2)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TAN_2)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TOK_1)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_HIN_1)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_TAN_1)
            m_defaultJoken.Add(C_DEFAULT_JOKEN_GOKEI)

            JokenSelectChanged(m_defaultJoken(0))

            '初期値の設定（当月）
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtDenYmdTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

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

    Private Sub FRM_LU03_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If _dataSet IsNot Nothing Then
            _dataSet.Dispose()
            _dataSet = Nothing
        End If
        FK01_WriteOpeLog("終了", "")
    End Sub

    Private Sub FRM_LU03_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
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

    ''' <summary>条件名を切り替え、既定の条件か保存された条件を m_Joken に読む</summary>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim strErr As String = ""
        Try
            cboJoken.Items.Clear()
            cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            If FK12_Joken.CheckIsDefaultJoken(PI_JokenNm, m_defaultJoken) Then
                If SetDefaultJoken(PI_JokenNm, strErr) < 0 Then Exit Try
            ElseIf SetUserJoken(PI_JokenNm, strErr) < 0 Then
                JokenSelectChanged(m_defaultJoken(0))
                Exit Try
            End If

            SetCtrlFromJoken()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub cboJoken_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        ' 一覧の代わりに条件選択画面を開く
        e.Cancel = True
        Using frmSelect As New FRM_FK12_002(cboJoken.Text, m_defaultJoken)
            If frmSelect.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                spdMain.ActiveSheet.RowCount = 0
                SubChangeMode(False)
                JokenSelectChanged(frmSelect.m_SelectedNm)
            End If
        End Using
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
        Dim dlg As FRM_LU03_002 = Nothing
        Try
            SetJokenFromCtrl()
            dlg = New FRM_LU03_002(cboJoken.SelectedItem.Text)
            If dlg.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Try
            Dim rtn As DialogResult = dlg.ShowDialog(Me)

            cboJoken.Items.Clear()
            cboJoken.AddList(m_Joken.JokenNm, "")
            cboJoken.SelectedIndex = 0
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

    ''' <summary>集計：条件で見積明細を抽出し一覧に表示する</summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim MyErr As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            SetJokenFromCtrl()
            If m_Joken.DenYmdFr <> "" AndAlso m_Joken.DenYmdTo <> "" AndAlso m_Joken.DenYmdFr > m_Joken.DenYmdTo Then
                MyErr = "見積日の範囲が正しくありません。"
                Exit Try
            End If
            FK01_WriteOpeLog("集計", cboJoken.Text & ", 見積日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            spdMain.ActiveSheet.RowCount = 0
            SubChangeMode(False)

            If _dataSet IsNot Nothing Then _dataSet.Dispose()
            _dataSet = New DataSet()
            If m_Joken.SyukeiGokei Then
                If GetGokeiData(_dataSet, MyErr) < 0 Then Exit Try
            Else
                If GetData(_dataSet, MyErr) < 0 Then Exit Try
            End If
            m_frmSyori.CountUp(0)

            If _dataSet.Tables(0).Rows.Count = 0 Then
                MyErr = "集計結果は０件でした。"
                Exit Try
            End If

            If m_Joken.SyukeiGokei Then
                ShowDataGokei()
            Else
                ShowDataHyo()
            End If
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

    ''' <summary>小計・合計を取る項目（数量・重量・金額・原価・粗利・外貨金額）</summary>
    Private ReadOnly m_keiFields() As String = {"SUR", "JUR", "KIN", "GEN_ZEIOFF", "ARARI", "GAI_KIN"}

    ''' <summary>
    ''' 明細表：Hyoji_1（１行目）と Hyoji_2（２行目）の項目を見積明細ごとに LineCount 行で表示し、
    ''' 並べ替えキー（ColNm_Key）が変わるところに合計表示（GokeiOn）のキーの計、最後に総合計を入れる。
    ''' </summary>
    Private Sub ShowDataHyo()
        Dim sht As SheetView = spdMain.ActiveSheet
        sht.RowCount = 0
        sht.ColumnCount = m_Joken.Hyoji_1.Count
        sht.ColumnHeader.RowCount = m_Joken.LineCount
        For j As Integer = 0 To m_Joken.Hyoji_1.Count - 1
            sht.Columns(j).Width = m_Joken.Hyoji_1(j).cellWidth
            sht.ColumnHeader.Cells(0, j).Text = m_Joken.Hyoji_1(j).JpnNm
            If m_Joken.LineCount = 2 Then
                If sht.Columns(j).Width < m_Joken.Hyoji_2(j).cellWidth Then sht.Columns(j).Width = m_Joken.Hyoji_2(j).cellWidth
                sht.ColumnHeader.Cells(1, j).Text = m_Joken.Hyoji_2(j).JpnNm
            End If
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
                    If m_Joken.ColNm_Key(lvl) <> "" AndAlso KeyText(prev, lvl) <> KeyText(row, lvl) Then
                        brk = lvl
                        Exit For
                    End If
                Next
                If brk > 0 Then
                    For lvl As Integer = 3 To brk Step -1
                        If m_Joken.ColNm_Key(lvl) <> "" Then AddRowKei(sht, lvl, prev, sums(lvl))
                    Next
                End If
            End If

            Dim top As Integer = sht.RowCount
            sht.RowCount = top + m_Joken.LineCount
            SetRowHyo(sht, top, row, m_Joken.Hyoji_1)
            If m_Joken.LineCount = 2 Then SetRowHyo(sht, top + 1, row, m_Joken.Hyoji_2)

            For Each fld As String In m_keiFields
                If Not row.Table.Columns.Contains(fld) OrElse IsDBNull(row(fld)) Then Continue For
                For lvl As Integer = 0 To 3
                    Dim v As Decimal = 0
                    sums(lvl).TryGetValue(fld, v)
                    sums(lvl)(fld) = v + CDec(row(fld))
                Next
            Next
            prev = row
        Next
        For lvl As Integer = 3 To 1 Step -1
            If m_Joken.ColNm_Key(lvl) <> "" Then AddRowKei(sht, lvl, prev, sums(lvl))
        Next
        AddRowKei(sht, 0, Nothing, sums(0))
    End Sub

    Private Function KeyText(ByVal PI_Row As DataRow, ByVal PI_Lvl As Integer) As String
        Dim v As Object = PI_Row(m_Joken.ColNm_Key(PI_Lvl))
        Return If(IsDBNull(v), "", Trim(CStr(v)))
    End Function

    ''' <summary>キー PI_Lvl の計（0 = 総合計）の行を足し、その計を 0 に戻す。合計表示が外れたキーは行を出さない。</summary>
    Private Sub AddRowKei(ByVal sht As SheetView, ByVal PI_Lvl As Integer, ByVal PI_Row As DataRow, ByVal PI_Sums As Dictionary(Of String, Decimal))
        If m_Joken.GokeiOn(PI_Lvl) Then
            Dim top As Integer = sht.RowCount
            sht.RowCount = top + m_Joken.LineCount
            Dim title As String
            If PI_Lvl = 0 Then
                title = "＊" & gstrKaiRyk & "計＊"
            Else
                Dim v As Object = PI_Row(m_Joken.ColNm_KeyRm(PI_Lvl))
                title = If(IsDBNull(v), "", Trim(CStr(v)))
                If m_Joken.ColNm_KeyIsDate(PI_Lvl) Then title = Com06_DayFmt(Com06_99toDD(title))
                title &= " 計"
            End If
            sht.Cells(top, 0).Text = title
            For line As Integer = 0 To m_Joken.LineCount - 1
                Dim cells As List(Of CellDef) = If(line = 0, m_Joken.Hyoji_1, m_Joken.Hyoji_2)
                For j As Integer = 0 To cells.Count - 1
                    If PI_Sums.ContainsKey(cells(j).fieldNm) Then
                        SetCellValue(sht, top + line, j, cells(j).cellType, PI_Sums(cells(j).fieldNm))
                        sht.Cells(top + line, j).HorizontalAlignment = CellHorizontalAlignment.Right
                    End If
                Next
            Next
            sht.Cells(top, 0, top + m_Joken.LineCount - 1, sht.ColumnCount - 1).BackColor = Color.LightYellow
        End If
        PI_Sums.Clear()
    End Sub

    Private Sub SetRowHyo(ByVal sht As SheetView, ByVal PI_Row As Integer, ByVal PI_DataRow As DataRow, ByVal PI_Cells As List(Of CellDef))
        For j As Integer = 0 To PI_Cells.Count - 1
            Dim cel As CellDef = PI_Cells(j)
            If cel.fieldNm = "" Then Continue For
            Dim v As Object = PI_DataRow(cel.fieldNm)
            If cel.format = enmOutFormat.day Then
                sht.Cells(PI_Row, j).Text = If(IsDBNull(v), "", Com06_DayFmt(Com06_99toDD(CStr(v))))
            Else
                SetCellValue(sht, PI_Row, j, cel.cellType, If(IsDBNull(v), Nothing, v))
            End If
            Select Case cel.cellType
                Case enmCellType.LeftTxt
                Case enmCellType.CenterTxt
                    sht.Cells(PI_Row, j).HorizontalAlignment = CellHorizontalAlignment.Center
                Case Else
                    sht.Cells(PI_Row, j).HorizontalAlignment = CellHorizontalAlignment.Right
            End Select
        Next
    End Sub

    ''' <summary>数量・重量・単価・金額の列は通貨型のセルで、桁区切りと表示用小数桁（gKeta*_SYOSU_DISP、外貨は４桁）で出す</summary>
    Private Sub SetCellValue(ByVal sht As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Type As enmCellType, ByVal PI_Value As Object)
        Dim keta As Integer = -1
        Select Case PI_Type
            Case enmCellType.Sur : keta = gKetaSUR_SYOSU_DISP
            Case enmCellType.Jur : keta = gKetaJUR_SYOSU_DISP
            Case enmCellType.Tnk : keta = gKetaTANKA_SYOSU_DISP
            Case enmCellType.Kin : keta = 0
            Case enmCellType.GaiTnk, enmCellType.GaiKin : keta = 4
        End Select
        If keta >= 0 AndAlso PI_Value IsNot Nothing AndAlso IsNumeric(PI_Value) Then
            ' 通貨型のセルは F11 エクセルで数値のまま書き出される
            sht.Cells(PI_Row, PI_Col).CellType = New FarPoint.Win.Spread.CellType.CurrencyCellType With {
                .DecimalPlaces = keta, .ShowSeparator = True, .ShowCurrencySymbol = False}
            sht.Cells(PI_Row, PI_Col).Value = CDec(PI_Value)
        Else
            sht.Cells(PI_Row, PI_Col).Value = PI_Value
        End If
    End Sub

    ''' <summary>合計表：キー１～３ごとの数量・金額・粗利・粗利率（計の行を含む）</summary>
    Private Sub ShowDataGokei()
        Dim sht As SheetView = spdMain.ActiveSheet
        Dim tbl As DataTable = _dataSet.Tables(0)
        Dim cols() As String = {"KEY1_CD", "KEY1_NM", "KEY2_CD", "KEY2_NM", "KEY3_CD", "KEY3_NM", "SUR", "TARGET_KIN", "ARARI", "ARARI_RITU"}
        Dim heads() As String = {m_Joken.Key(1), m_Joken.Key(1) & "名", m_Joken.Key(2), m_Joken.Key(2) & "名", m_Joken.Key(3), m_Joken.Key(3) & "名", "数量", "金額", "粗利", "粗利率"}
        sht.RowCount = 0
        sht.ColumnCount = cols.Length
        sht.ColumnHeader.RowCount = 1
        For j As Integer = 0 To cols.Length - 1
            sht.ColumnHeader.Cells(0, j).Text = heads(j)
            sht.Columns(j).Width = If(j < 6, 110, 90)
            ' 使わないキーの列は隠す
            If j < 6 Then sht.Columns(j).Visible = (m_Joken.Key(j \ 2 + 1) <> "")
        Next
        sht.RowCount = tbl.Rows.Count
        For i As Integer = 0 To tbl.Rows.Count - 1
            For j As Integer = 0 To cols.Length - 1
                Dim v As Object = tbl.Rows(i)(cols(j))
                SetCellValue(sht, i, j, If(j = 6, enmCellType.Sur, If(j = 7 OrElse j = 8, enmCellType.Kin, enmCellType.LeftTxt)), If(IsDBNull(v), Nothing, v))
                If j >= 6 Then sht.Cells(i, j).HorizontalAlignment = CellHorizontalAlignment.Right
            Next
        Next
    End Sub

    ''' <summary>F11 エクセル：一覧をそのまま .xlsx に書き出す</summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            FK01_WriteOpeLog("エクセル", cboJoken.Text & ", 見積日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("見積日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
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
