' Builds the collection-status list. Search conditions from the screen are copied into the shared
' MDL_LU21_Main.m_Joken, and MDL_LU21_001.FncMakeWkTbl builds a work table from them. GetData then
' reads that table into m_ds, and ShowData writes its rows and month-based column titles into
' spdMain. FRM_LU21_002 edits the same m_Joken and, on OK, triggers a new aggregation. The four
' exclusion flags and the own-company output choice are restored from the program INI in the
' constructor and saved back on closing.
Imports MiteRio.MDL_LU21_001

''' <summary>
''' 回収状況一覧表（LU21）のメイン画面。どのファイルにも無かったため、データ部（MDL_LU21_001）の呼び方と
''' 同じ形の支払状況一覧表（LS21）の画面に倣い、最も簡素な形で書いたもの：帳票種別・回収予定月・請求先・
''' 入金グループ・事業所、詳細設定（FRM_LU21_002）、集計(F1) で WLU21_KAISYU_ITIRAN_1 を作って一覧表示、F11 エクセル。
''' 印刷は帳票デザイン（FkHb_ListFmtLU21_回収状況一覧表.xlsx）が無いため持たない。
''' 一覧表の共通の部分（ファンクションキー・F1・エクセル・終了ログ）は DetailListFormBase。
''' </summary>
Public Class FRM_LU21_001
    Inherits DetailListFormBase

    ''' <summary>
    ''' Named styles registered on spdMain by SetSpdDefine and assigned per cell by ShowData, so the
    ''' names must match in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    Private Const C_XLS_SHEET_NM As String = "回収状況一覧表"

    ''' <summary>一覧の列（デザイナの列順）</summary>
    Private Enum enmCol As Integer
        SeqskCd
        SeqskRm
        Jisseki_YouKaisyu
        Jisseki_Nyukin
        Jisseki_Ritu
        Tairyu_Zenzengetu
        Tairyu_Zengetu
        Tairyu_Tougetu
        Tairyu_Kei
        Yotei_Zengetu
        Yotei_Tougetu
        Yotei_Yokugetu
        ListEnd
    End Enum

    ''' <summary>
    ''' Header titles computed from the chosen month in GetKaisyuItiranData and written to the
    ''' column headers only by ShowData, which therefore must run after it.
    ''' </summary>
    Private m_titleJissekiMon As String
    Private m_titleTairyuZenzen As String
    Private m_titleTairyuZen As String
    Private m_titleTairyuTou As String
    Private m_titleYoteiZen As String
    Private m_titleYoteiTou As String
    Private m_titleYoteiYoku As String

    Public Sub New()
        InitializeComponent()
        Dim strMsg As String = ""
        Try
            ' この画面では F5～F10 を使わない（印刷の帳票デザインが無い）
            InitListScreen(C_XLS_SHEET_NM, spdMain)

            ' ReadIni が除外条件と自社商事分出力を前回値で上書きする
            MDL_LU21_Main.m_Joken.Initialize()
            ReadIni()

            ' SetSpdDefine shows its own message on failure, so strMsg stays empty here and the
            ' remaining combo setup is skipped.
            If SetSpdDefine() <> 0 Then Exit Sub

            ' 並びは TyohyoSyu の値の順
            cboTyohyo.AddList("請求先コード順", TyohyoSyu.Cd)
            cboTyohyo.AddList("主担当者別請求先コード順", TyohyoSyu.Tanto)
            cboTyohyo.AddList("請求先カナ順", TyohyoSyu.Km)
            cboTyohyo.AddList("主担当者別請求先カナ順", TyohyoSyu.TantoKm)
            cboTyohyo.SelectedIndex = 0

            ' Setting Value does not raise Validated, so the handler is called directly to fill
            ' lblKikan for the default month.
            txtYoteituki.Value = New Date(Now.Year, Now.Month, 1)
            txtYoteiTuki_Validated(Nothing, Nothing)

            txtSeqskCdFr.Text = "" : txtSeqskCdFr.CdCheck()
            txtSeqskCdTo.Text = "" : txtSeqskCdTo.CdCheck()

            FK04.FK04_SetCombo_NyukinGrp(True, strMsg, cboNyukinGrpKbn)
            cboNyukinGrpKbn.SelectedIndex = 0

            FK04.FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
            ' Selects the office whose code equals m_Joken.TokJigyouCd as it stands after
            ' Initialize and ReadIni.
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LU21_Main.m_Joken.TokJigyouCd)

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the code that created the form to dispose it instead of showing it.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LU21_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try
            ' A negative return skips the mode change; any message left in strMsg is shown by
            ' Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub
            SubChangeMode(False)
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_LU21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saving on every close keeps changes made in FRM_LU21_002 even when no aggregation
        ' followed them.
        WriteIni()
    End Sub

    Protected Overrides Sub SubF1Syori()
        ' F1 from the base class runs the same aggregation as the search button.
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            SpdComm.SetFocusIndicator(Me.spdMain)
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            ' Exit Try leaves intRtn at -255; the message each helper put in strMsg is then shown
            ' by Finally.
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right) <> 0 Then Exit Try
            '通貨表示
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg) <> 0 Then Exit Try

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Using disposes the dialog even when Exit Sub leaves early on a non-OK result.
        Using frm As New FRM_LU21_002
            ' 詳細設定を OK で閉じたときだけ集計し直す
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        End Using
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Try
            ' The form is disabled and the wait cursor shown for the whole run; Finally restores
            ' both on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck has already shown its message, so strMsg stays empty and nothing is
            ' shown twice.
            If FncErrCheck() < 0 Then Exit Try
            FK01.FK01_WriteOpeLog("集計", cboTyohyo.Text & ", 回収予定月: " & txtYoteituki.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            ' Clearing first means a failed or empty run leaves no rows from the previous result.
            spdMain.ActiveSheet.RowCount = 0
            SubChangeMode(False)

            ' Progress form with three steps; GetKaisyuItiranData advances it to step 2 and checks
            ' for cancel, and step 3 is counted after ShowData.
            MDL_LU21_Main.m_frmSyori = New FRM_COM09_001(CType(Me, Form), True, New String() {"ワーク作成中", "データ取得中", "データ表示中"})
            MDL_LU21_Main.m_frmSyori.SetBarValue(1, 0, 0)

            If GetKaisyuItiranData() < 0 Then Exit Try

            ' 会社計の 1 行は必ずあるので、1 行以下は明細なし
            If m_ds.Tables(0).Rows.Count <= 1 Then
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If

            If ShowData() < 0 Then Exit Try

            MDL_LU21_Main.m_frmSyori.CountUp(3)
            SubChangeMode(True)
            Me.ActiveControl = spdMain

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name

        Finally
            ' The shared progress form is closed and cleared on every path, so the next run always
            ' creates a new one.
            If Not MDL_LU21_Main.m_frmSyori Is Nothing Then
                MDL_LU21_Main.m_frmSyori.Close()
                MDL_LU21_Main.m_frmSyori = Nothing
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when a month is set and the customer range is valid. Otherwise it focuses the
    ''' offending box, restores the form, shows the message itself and returns -255. Codes are
    ''' compared as strings, so from 200 to 100 is rejected, and a range with an empty end is not
    ''' checked.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        If Not txtYoteituki.Value.HasValue Then
            Me.ActiveControl = txtYoteituki
            strMsg = "回収予定月を指定してください"
        ElseIf Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" AndAlso txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
            Me.ActiveControl = txtSeqskCdFr
            strMsg = "請求先の範囲指定が不正です"
        Else
            Return 0
        End If
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return -255
    End Function

    ''' <summary>画面の条件を m_Joken に入れ、ワークを作って GetData で読む</summary>
    Private Function GetKaisyuItiranData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            ' Day 1 of the chosen month; both YoteiTuki and the titles derive from it.
            Dim dtmWk As Date = New Date(txtYoteituki.Value.Value.Year, txtYoteituki.Value.Value.Month, 1)

            With MDL_LU21_Main.m_Joken
                ' The index is cast to TyohyoSyu, so the combo entries added in the constructor
                ' must stay in enum order.
                .Tyohyo = CType(cboTyohyo.SelectedIndex, TyohyoSyu)
                ' InvariantInfo keeps a Gregorian yyyyMM such as 202401 whatever the current
                ' culture's calendar.
                .YoteiTuki = dtmWk.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                .SeqskCdFr = Trim(txtSeqskCdFr.Text)
                .SeqskCdTo = Trim(txtSeqskCdTo.Text)
                ' No selection becomes an empty string rather than Nothing.
                .NyukinGrpKbn = If(cboNyukinGrpKbn.SelectedItem Is Nothing, "", cboNyukinGrpKbn.SelectedItem.Text.Trim())
                .TokJigyouCd = If(cboJigyou.SelectedItem Is Nothing, "", CStr(cboJigyou.SelectedItem.Tag))
            End With

            ' 例: 202401 → 2024年01月回収実績、11月以前・12月分・1月分、12月以前・1月予定・2月以降
            m_titleJissekiMon = dtmWk.ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "年" & dtmWk.ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "月回収実績"
            ' AddMonths rolls over the year, so January gives 11 here; the titles carry only the
            ' month number.
            m_titleTairyuZenzen = dtmWk.AddMonths(-2).Month.ToString & "月以前"
            m_titleTairyuZen = dtmWk.AddMonths(-1).Month.ToString & "月分"
            m_titleTairyuTou = dtmWk.Month.ToString & "月分"
            m_titleYoteiZen = dtmWk.AddMonths(-1).Month.ToString & "月以前"
            m_titleYoteiTou = dtmWk.Month.ToString & "月予定"
            m_titleYoteiYoku = dtmWk.AddMonths(1).Month.ToString & "月以降"

            ' Must come after the With block, since the work table is built from m_Joken.
            If MDL_LU21_001.FncMakeWkTbl(strMsg) <> 0 Then Exit Try
            MDL_LU21_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' m_ds comes from the base class; the previous DataSet is disposed before a fresh one
            ' is filled.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            If GetData(m_ds, strMsg) < 0 Then Exit Try

            MDL_LU21_Main.m_frmSyori.CountUp(2)
            ' DoEvents lets the progress form handle a pending Cancel click before the flag is
            ' read; cancel is checked only here, after the data has been read.
            System.Windows.Forms.Application.DoEvents()
            If MDL_LU21_Main.m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>GetData の行（明細・担当者計・会社計）をその順に一覧へ。計の行は合計色</summary>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Try
            Dim rows As DataRowCollection = m_ds.Tables(0).Rows

            With spdMain.ActiveSheet
                .RowCount = 0

                ' 見出しの 2 行目はエクセル出力の列見出しになる
                For r As Integer = 0 To 1
                    ' Both header rows get the same text: the kana title for the two kana sort
                    ' orders and the code title otherwise.
                    If MDL_LU21_Main.m_Joken.Tyohyo = TyohyoSyu.Km Or MDL_LU21_Main.m_Joken.Tyohyo = TyohyoSyu.TantoKm Then
                        .ColumnHeader.Cells(r, enmCol.SeqskCd).Text = "請求先カナ"
                    Else
                        .ColumnHeader.Cells(r, enmCol.SeqskCd).Text = "請求先コード"
                    End If
                Next
                ' Row 0 holds the month title over the actuals; row 1 holds the Tairyu and Yotei
                ' month titles from GetKaisyuItiranData.
                .ColumnHeader.Cells(0, enmCol.Jisseki_YouKaisyu).Text = m_titleJissekiMon
                .ColumnHeader.Cells(1, enmCol.Tairyu_Zenzengetu).Text = m_titleTairyuZenzen
                .ColumnHeader.Cells(1, enmCol.Tairyu_Zengetu).Text = m_titleTairyuZen
                .ColumnHeader.Cells(1, enmCol.Tairyu_Tougetu).Text = m_titleTairyuTou
                .ColumnHeader.Cells(1, enmCol.Yotei_Zengetu).Text = m_titleYoteiZen
                .ColumnHeader.Cells(1, enmCol.Yotei_Tougetu).Text = m_titleYoteiTou
                .ColumnHeader.Cells(1, enmCol.Yotei_Yokugetu).Text = m_titleYoteiYoku

                ' One spread row per DataRow in the data's order, so detail and total rows keep
                ' the order GetData returned.
                For i As Integer = 0 To rows.Count - 1
                    .AddRows(.RowCount, 1)
                    Dim row As Integer = .RowCount - 1

                    .Cells(row, enmCol.SeqskCd).StyleName = C_STYLENAME_TEXT
                    .Cells(row, enmCol.SeqskRm).StyleName = C_STYLENAME_TEXT
                    .Cells(row, enmCol.Jisseki_Ritu).StyleName = C_STYLENAME_TEXT_RIGHT
                    ' These ranges span contiguous enmCol values, e.g. Tairyu_Zenzengetu through
                    ' Tairyu_Kei covers the four Tairyu columns.
                    .Cells(row, enmCol.Jisseki_YouKaisyu, row, enmCol.Jisseki_Nyukin).StyleName = C_STYLENAME_CURRENCY
                    .Cells(row, enmCol.Tairyu_Zenzengetu, row, enmCol.Tairyu_Kei).StyleName = C_STYLENAME_CURRENCY
                    .Cells(row, enmCol.Yotei_Zengetu, row, enmCol.Yotei_Yokugetu).StyleName = C_STYLENAME_CURRENCY

                    ' Item(...).ToString turns a DBNull value into an empty cell.
                    .Cells(row, enmCol.SeqskCd).Text = rows(i).Item("SEQSK_CD").ToString
                    .Cells(row, enmCol.SeqskRm).Text = rows(i).Item("SEQSK_RM").ToString
                    .Cells(row, enmCol.Jisseki_YouKaisyu).Text = rows(i).Item("JISSEKI_YOUKAISYU").ToString
                    .Cells(row, enmCol.Jisseki_Nyukin).Text = rows(i).Item("JISSEKI_NYUKN").ToString
                    .Cells(row, enmCol.Jisseki_Ritu).Text = rows(i).Item("JISSEKI_RITU").ToString
                    .Cells(row, enmCol.Tairyu_Zenzengetu).Text = rows(i).Item("TAIRYU_ZENZENGETU").ToString
                    .Cells(row, enmCol.Tairyu_Zengetu).Text = rows(i).Item("TAIRYU_ZENGETU").ToString
                    .Cells(row, enmCol.Tairyu_Tougetu).Text = rows(i).Item("TAIRYU_TOUGETU").ToString
                    .Cells(row, enmCol.Tairyu_Kei).Text = rows(i).Item("TAIRYU_KEI").ToString
                    .Cells(row, enmCol.Yotei_Zengetu).Text = rows(i).Item("YOTEI_ZENGETU").ToString
                    .Cells(row, enmCol.Yotei_Tougetu).Text = rows(i).Item("YOTEI_TOUGETU").ToString
                    .Cells(row, enmCol.Yotei_Yokugetu).Text = rows(i).Item("YOTEI_YOKUGETU").ToString

                    '合計行をハイライト
                    If CInt(rows(i).Item("SORT_KEY2")) <> 0 Then
                        ' SORT_KEY2 is 0 on detail rows; any other value marks a total row, which
                        ' is coloured across every column.
                        .Cells(row, 0, row, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                        .Cells(row, 0, row, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                    End If
                Next
            End With

            intRtn = 0
        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + objFrame.GetMethod().ReflectedType.ToString + vbCrLf + objFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>エクセル出力中は画面を使えなくする</summary>
    Protected Overrides ReadOnly Property ExcelWaitCursor As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Function ExcelOpeLog() As String
        ' The month is m_Joken.YoteiTuki from the last aggregation, while the sort order and
        ' customer codes are read from the screen as it is now.
        Return cboTyohyo.Text & ", 回収予定月: " & MDL_LU21_Main.m_Joken.YoteiTuki & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text
    End Function

    Protected Overrides Function MakeExcelJoken(ByVal PO_Joken As Text.StringBuilder) As String
        PO_Joken.AppendLine(cboTyohyo.Text & " ")
        ' YoteiTuki 202401 formatted with ####/## gives 2024/01.
        PO_Joken.AppendLine("回収予定月: " & Format(CInt(MDL_LU21_Main.m_Joken.YoteiTuki), "####/##") & " ")
        PO_Joken.AppendLine("請求先: " & txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)
        Return C_XLS_SHEET_NM
    End Function

    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        ' If To is empty or below From, it takes From's code and name, e.g. From 100 with To empty
        ' gives To 100, because an empty string sorts below any code.
        If txtSeqskCdTo.Text < txtSeqskCdFr.Text Then
            txtSeqskCdTo.Text = txtSeqskCdFr.Text
            lblSeqskRmTo.Text = lblSeqskRmFr.Text
        End If
    End Sub

    ''' <summary>回収予定月の期間（前月の締め日の翌日～当月の締め日）を lblKikan に出す</summary>
    Private Sub txtYoteiTuki_Validated(sender As Object, e As EventArgs) Handles txtYoteituki.Validated
        If txtYoteituki.Value.HasValue = False Then
            lblKikan.Text = ""
            Exit Sub
        End If
        ' Characters 3 and 4 of gunyKESSAN_MD are used as the closing day for both ends of the
        ' period.
        Dim strDD As String = FK01.gunyKESSAN_MD.Substring(2, 2)
        Dim strTo As String = txtYoteituki.Value.Value.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & strDD
        Dim strFr As String = txtYoteituki.Value.Value.AddMonths(-1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & strDD
        ' The value 99 is passed to Com06_99toDD to turn it into a real day before the date is
        ' parsed.
        If strDD = "99" Then
            strTo = Com06.Com06_99toDD(strTo)
            strFr = Com06.Com06_99toDD(strFr)
        End If
        ' Example with day 20 and month 2024/03: strFr is 20240220 and strTo is 20240320, so the
        ' label runs from 2024-02-21 to 2024-03-20 in Com06_DayFmt's format.
        Dim dtm As New DateTime(CInt(strFr.Substring(0, 4)), CInt(strFr.Substring(4, 2)), CInt(strFr.Substring(6, 2)))
        lblKikan.Text = Com06.Com06_DayFmt(dtm.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)) & "～" & Com06.Com06_DayFmt(strTo)
    End Sub

    ''' <summary>除外条件と自社商事分出力の前回値（無ければ除外なし・自社商事分込み）</summary>
    Private Sub ReadIni()
        Dim strWk As String = ""
        With MDL_LU21_Main.m_Joken
            ' Each flag is true only when the key is read successfully and equals 1, and a missing
            ' key leaves it false. And evaluates both sides, so Com05_IniGet always runs before
            ' strWk is compared.
            .Jogai_YouKaisyu0 = (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_YouKaisyu0", strWk) = 0 And strWk = "1")
            .Jogai_Kaisyu0 = (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", strWk) = 0 And strWk = "1")
            .Jogai_All0 = (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strWk) = 0 And strWk = "1")
            .Jogai_100per = (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_100per", strWk) = 0 And strWk = "1")
            ' A missing or non-numeric Jisya value falls back to Ari, the value FRM_LU21_002 shows
            ' as radJisyaKomi.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", strWk) = 0 AndAlso IsNumeric(strWk) Then
                .Jisya = CType(CInt(strWk), JisyaSyuturyoku)
            Else
                .Jisya = JisyaSyuturyoku.Ari
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the same keys ReadIni reads, with the form's name as the section, flags as 1 or 0,
    ''' and Jisya as its integer value.
    ''' </summary>
    Private Sub WriteIni()
        With MDL_LU21_Main.m_Joken
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_YouKaisyu0", If(.Jogai_YouKaisyu0, "1", "0"))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Kaisyu0", If(.Jogai_Kaisyu0, "1", "0"))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", If(.Jogai_All0, "1", "0"))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_100per", If(.Jogai_100per, "1", "0"))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", CStr(CInt(.Jisya)))
        End With
    End Sub

End Class
