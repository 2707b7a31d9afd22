' Edits the current clearing amount for each line of the one sales slip held in g_UriHd. Index 0
' of UriBd is unused, so grid row r maps to UriBd(r + 1). Each edit path (leaving a cell, the two
' bulk buttons, OK) first updates the line fields, then redraws rows with RefreshSpdRow and
' recomputes the slip totals with RefreshTotal, so the grid and labels follow g_UriHd. Each line
' change also writes the amount into the line's UriKesi entry at NykHitIdx_in_UriKesi and
' recomputes HenkoFlg against KESI_KIN_Old. Closing by Escape or Cancel leaves g_bD16_OkClick
' untouched.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' 個別入金消込の明細画面（FRM_D16_001 の「明細呼出」）。g_UriHd の一伝票の明細ごとに今回消込額を
''' 入力し、OK で g_bD16_OkClick を立てて閉じる（呼出し元が g_UriHd を書き戻す）。支払側の
''' FRM_D36_002 に倣い、最も簡素な形で書いたもの。
''' </summary>
Partial Public Class FRM_D16_002

    Private Const C_GAMEN_NAME As String = "個別入金消込"

    ''' <summary>
    ''' Column order of the grid; Count_All is the column count, so caps and widths in the
    ''' constructor must list exactly one entry per member, in this order.
    ''' </summary>
    Private Enum fldId
        KESI_KBN = 0
        LINE_NO
        MEI_KIN
        KON_KESI_KIN
        OTHER_KESI_KIN
        KESI_RUI
        DENKU_RM
        KAZEI_RM
        ZEIRIT
        HIN_NM1
        SUR
        TANI_NM
        TANKA
        Count_All
    End Enum

    ''' <summary>実行権限（False のとき今回消込額を編集できない）</summary>
    Private m_bCanEdit As Boolean

    Public Sub New(ByVal PI_CanEdit As Boolean)
        InitializeComponent()
        m_bCanEdit = PI_CanEdit

        Dim caps() As String = {"消込", "行", "明細金額", "今回消込額", "他入金消込額", "消込累計", "伝区", "課税", "税率", "品名", "数量", "単位", "単価"}
        Dim widths() As Integer = {44, 36, 96, 96, 96, 96, 60, 50, 40, 180, 70, 44, 80}
        With spd1_Main
            .RowCount = 0
            .ColumnCount = fldId.Count_All
            For i As Integer = 0 To fldId.Count_All - 1
                .Columns(i).Label = caps(i)
                .Columns(i).Width = widths(i)
                ' Every column starts read-only; only the current amount column is unlocked below,
                ' and only with edit rights.
                .Columns(i).Locked = True
            Next
            For Each c As Integer In New Integer() {fldId.MEI_KIN, fldId.KON_KESI_KIN, fldId.OTHER_KESI_KIN, fldId.KESI_RUI, fldId.SUR, fldId.TANKA}
                Dim num As New NumberCellType()
                ' SUR and TANKA take their display decimals from the global digit settings; the
                ' other numeric columns show whole numbers.
                num.DecimalPlaces = If(c = fldId.SUR, gKetaSUR_SYOSU_DISP, If(c = fldId.TANKA, gKetaTANKA_SYOSU_DISP, 0))
                num.ShowSeparator = True
                .Columns(c).CellType = num
                .Columns(c).HorizontalAlignment = CellHorizontalAlignment.Right
            Next
            .Columns(fldId.KON_KESI_KIN).Locked = Not m_bCanEdit
        End With
        ' Without rights OK is disabled too, so the form can only be closed without setting
        ' g_bD16_OkClick.
        btnAllKesikomi.Enabled = m_bCanEdit
        btnKonAllClear.Enabled = m_bCanEdit
        btnOk.Enabled = m_bCanEdit
    End Sub

    Private Sub FRM_D16_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With g_UriHd
            lblDenNo.Text = CStr(.DEN_NO)
            lblTokskCd.Text = .TOKSK_CD
            lblTokskNm.Text = .TOKSK_NM1 & " " & .TOKSK_NM2
            SetNumericLabelText(lblUriKin, .DenKin)
            ' UriBd(0) is not shown: grid row i - 1 holds UriBd(i), so a slip with three lines has
            ' UriBd.Length 4 and RowCount 3.
            spd1_Main.RowCount = .UriBd.Length - 1
            For i As Integer = 1 To .UriBd.Length - 1
                With .UriBd(i)
                    SpdComm.SetCellValue_Integer(spd1_Main, i - 1, fldId.LINE_NO, .LINE_NO)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.MEI_KIN, .MeiKin)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.OTHER_KESI_KIN, .OtherKesiKin)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.DENKU_RM, .DENKU_RM)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.KAZEI_RM, .KAZEI_RM)
                    SpdComm.SetCellValue_Integer(spd1_Main, i - 1, fldId.ZEIRIT, .ZEIRIT)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.HIN_NM1, .HIN_NM1)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.SUR, .SUR)
                    SpdComm.SetCellValue_String(spd1_Main, i - 1, fldId.TANI_NM, .TANI_NM)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, fldId.TANKA, .TANKA)
                End With
            Next
        End With
        ' Only the fixed columns are filled above; the clearing code, current amount and running
        ' total come from RefreshSpdFromArray, and RefreshTotal then sets the header labels.
        RefreshSpdFromArray()
        RefreshTotal()
        If spd1_Main.RowCount > 0 Then spd1_Main.SetActiveCell(0, fldId.KON_KESI_KIN)
    End Sub

    Private Sub FRM_D16_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    ''' <summary>今回消込額の入力を取り込む</summary>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        ' Leaving a current amount cell applies its value to the matching UriBd line at once.
        If e.Column = fldId.KON_KESI_KIN Then SpdInput_On_KonKesiKin(e.Row)
    End Sub

    Private Sub btnAllKesikomi_Click(sender As Object, e As EventArgs) Handles btnAllKesikomi.Click
        ' Ends any open edit first, so the typed value is settled before the arrays are
        ' overwritten and redrawn.
        spd1.StopCellEditing()
        With g_UriHd
            For i As Integer = 1 To .UriBd.Length - 1
                With .UriBd(i)
                    ' Lines already at the full amount are skipped and keep their current amount.
                    ' Example: MeiKin 1000 and OtherKesiKin 300 give KonKesiKin 700 and KesiRui
                    ' 1000.
                    If .KesiRui <> .MeiKin Then
                        .KesiKbn = genmKesiKbn.All
                        .KonKesiKin = .MeiKin - .OtherKesiKin
                        .KesiRui = .MeiKin
                        .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN = .KonKesiKin
                        .HenkoFlg = (.UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN <> .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN_Old)
                    End If
                End With
            Next
        End With
        RefreshSpdFromArray()
        RefreshTotal()
    End Sub

    Private Sub btnKonAllClear_Click(sender As Object, e As EventArgs) Handles btnKonAllClear.Click
        spd1.StopCellEditing()
        With g_UriHd
            For i As Integer = 1 To .UriBd.Length - 1
                With .UriBd(i)
                    .KonKesiKin = 0
                    ' With the current amount at zero, the running total falls back to what other
                    ' payments cleared; e.g. OtherKesiKin 300 on MeiKin 1000 gives Itibu, and 0
                    ' gives Mi.
                    .KesiRui = .OtherKesiKin
                    .KesiKbn = LineKesiKbn(.KesiRui, .MeiKin)
                    .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN = .KonKesiKin
                    .HenkoFlg = (.UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN <> .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN_Old)
                End With
            Next
        End With
        RefreshSpdFromArray()
        RefreshTotal()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        spd1.StopCellEditing()
        ' Re-applies every row, so a value typed into a cell that was never left is still taken in
        ' before the range check.
        For r As Integer = 0 To spd1_Main.RowCount - 1
            SpdInput_On_KonKesiKin(r)
        Next

        '消込累計が 0～明細金額 の範囲外の行は確認する
        Dim errLines As New List(Of String)
        For i As Integer = 1 To g_UriHd.UriBd.Length - 1
            With g_UriHd.UriBd(i)
                Dim ok As Boolean
                ' The allowed range follows the sign of the line amount: MeiKin 1000 accepts 0 to
                ' 1000, and MeiKin -500 accepts -500 to 0, so a KesiRui of 100 there is listed.
                If .MeiKin >= 0 Then
                    ok = (0 <= .KesiRui AndAlso .KesiRui <= .MeiKin)
                Else
                    ok = (.MeiKin <= .KesiRui AndAlso .KesiRui <= 0)
                End If
                If Not ok Then errLines.Add(CStr(.LINE_NO))
            End With
        Next
        If errLines.Count > 0 Then
            ' Button2 (No) is the default, so pressing Enter does not accept out-of-range lines;
            ' the message gives their count and line numbers.
            If MessageBox.Show("消込累計が 0～伝票明細金額 の範囲を超えている行が" & vbCrLf & CStr(errLines.Count) & "行ありますが、このまま続行しますか？" & vbCrLf &
                               "（行No＝ " & String.Join(", ", errLines) & " ）", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If

        g_bD16_OkClick = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Full match is tested before zero, so a line with MeiKin 0 and KesiRui 0 counts as All; any
    ''' other value, including over-clearing such as 1200 on 1000, is Itibu.
    ''' </summary>
    Private Shared Function LineKesiKbn(ByVal PI_KesiRui As Decimal, ByVal PI_MeiKin As Decimal) As genmKesiKbn
        If PI_KesiRui = PI_MeiKin Then
            Return genmKesiKbn.All
        ElseIf PI_KesiRui = 0 Then
            Return genmKesiKbn.Mi
        Else
            Return genmKesiKbn.Itibu
        End If
    End Function

    ''' <summary>行の今回消込額から消込累計・消込区分・変更フラグを求める</summary>
    Private Sub SpdInput_On_KonKesiKin(ByVal PI_Row As Integer)
        ' Rows outside 0 to UriBd.Length - 2 have no matching line and are ignored.
        If PI_Row < 0 OrElse PI_Row >= g_UriHd.UriBd.Length - 1 Then Exit Sub
        With g_UriHd.UriBd(PI_Row + 1)
            .KonKesiKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_Row, fldId.KON_KESI_KIN)
            ' Example: OtherKesiKin 300 plus an entered 400 gives KesiRui 700; on MeiKin 1000 that
            ' is Itibu.
            .KesiRui = .OtherKesiKin + .KonKesiKin
            .KesiKbn = LineKesiKbn(.KesiRui, .MeiKin)
            .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN = .KonKesiKin
            ' HenkoFlg is true only while the amount differs from KESI_KIN_Old, so typing the
            ' original value back clears it.
            .HenkoFlg = (.UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN <> .UriKesi(.NykHitIdx_in_UriKesi).KESI_KIN_Old)
        End With
        ' この行のセルだけ書き直す（他の行の入力途中の値を残す）
        RefreshSpdRow(PI_Row)
        RefreshTotal()
    End Sub

    Private Sub RefreshSpdFromArray()
        For i As Integer = 1 To g_UriHd.UriBd.Length - 1
            RefreshSpdRow(i - 1)
        Next
    End Sub

    Private Sub RefreshSpdRow(ByVal PI_Row As Integer)
        With g_UriHd.UriBd(PI_Row + 1)
            Dim nm As String = ""
            ' A KesiKbn outside the three cases leaves the code column blank.
            Select Case .KesiKbn
                Case genmKesiKbn.Mi : nm = "なし"
                Case genmKesiKbn.Itibu : nm = "一部"
                Case genmKesiKbn.All : nm = "全額"
            End Select
            SpdComm.SetCellValue_String(spd1_Main, PI_Row, fldId.KESI_KBN, nm)
            ' The current amount is written back from the array, so the cell shows the stored
            ' value.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_Row, fldId.KON_KESI_KIN, .KonKesiKin)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_Row, fldId.KESI_RUI, .KesiRui)
        End With
    End Sub

    ''' <summary>伝票の今回消込額・消込累計・消込区分・変更フラグを明細から集計する</summary>
    Private Sub RefreshTotal()
        Dim kbnSum As Integer = 0
        With g_UriHd
            ' Totals restart at zero on each call, so repeated calls do not accumulate.
            .KonKesiKin = 0
            .HenkoFlg = False
            For i As Integer = 1 To .UriBd.Length - 1
                .KonKesiKin += .UriBd(i).KonKesiKin
                kbnSum += CInt(.UriBd(i).KesiKbn)
                If .UriBd(i).HenkoFlg Then .HenkoFlg = True
            Next
            .KesiRui = .OtherKesiKin + .KonKesiKin
            ' The slip counts as All only when the line codes add up to twice the line count, and
            ' as Mi only when they add up to zero; any other sum gives Itibu.
            If kbnSum = 2 * (.UriBd.Length - 1) Then
                .KesiKbn = genmKesiKbn.All
            ElseIf kbnSum = 0 Then
                .KesiKbn = genmKesiKbn.Mi
            Else
                .KesiKbn = genmKesiKbn.Itibu
            End If
            SetNumericLabelText(lblKonKesiKin, .KonKesiKin)
            SetNumericLabelText(lblKesiRui, .KesiRui)
            ' The outstanding amount is the slip total minus everything cleared; a negative result
            ' is shown in red.
            SetNumericLabelText(lblMikesiKin, .DenKin - .KesiRui)
        End With
    End Sub

    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Decimal)
        PI_Label.ForeColor = If(PI_Value < 0, Color.Red, Color.Black)
        ' Decimals are dropped from the display, e.g. 1234567 shows as 1,234,567.
        PI_Label.Text = PI_Value.ToString("#,##0")
    End Sub

End Class
