' Builds the unpaid-balance list for a report layout, period, payee code range, office and tax
' display. The aggregate button, or F1 through SubF1Syori, copies the inputs into m_Joken, then
' calls two work-table builders and GetData to fill m_ds. ShowData then paints m_ds into spdMain.
' m_Joken, m_ds and the progress form m_frmSyori are shared with the data code. The progress form
' exists only for one run and is closed in Finally. Excel output and its log use ExcelOpeLog and
' MakeExcelJoken.
Imports FarPoint.Win.Spread

''' <summary>
''' 未払残高一覧表（LS33）のメイン画面。どのファイルにも無かったため、呼び出し先のデータモジュール（MDL_LS33_001）と
''' 同じ形の買掛残高一覧表（LS30）の画面から、最も簡素な形で書いたもの：帳票種別・対象期間・支払先・事業所・税表示を
''' 指定し、集計(F1) で未払ワーク（WLS33_MIHARAI_1/_2）を作って支払先ごとの未払残高を一覧表示、F11 エクセル。
''' 一覧表の共通の部分（ファンクションキー・F1・エクセル・終了ログ）は DetailListFormBase。
''' </summary>
Partial Public Class FRM_LS33_001
    Inherits DetailListFormBase

    ''' <summary>一覧の列</summary>
    Private Enum enmCol
        ''' <summary>
        ''' Enum values are column indexes. ZenZan through KonZan must stay next to each other and
        ''' in the same order as kinCols in ShowData, which writes column ZenZan + j. ListEnd gives
        ''' the column count.
        ''' </summary>
        SihskCd = 0         '支払先コード（カナ順の帳票では仕入先カナ）
        SirskRm             '仕入先略名
        ZenZan              '前期繰越残高
        SirZeioff           '仕入額_税抜
        SirZei              '仕入額_消費税
        SirGokei            '仕入額_合計
        ShaGenyokin         '支払額_現預金
        ShaTegata           '支払額_手形
        ShaNebiki           '支払額_値引
        ShaSousai           '支払額_相殺
        ShaGokei            '支払額_合計
        KonZan              '残高
        ListEnd
    End Enum

    Public Sub New()

        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            InitListScreen(C_MSGBOX_TITLE, spdMain)

            ' m_Joken is reset before its ZeiSyutuHou and SirJigyouCd are read for the defaults
            ' below.
            m_Joken.Initialize()

            ' 帳票種別（並びは TyohyoSyu の値の順）
            cboTyohyo.AddList("支払先コード順", MDL_LS33_001.TyohyoSyu.Cd)
            cboTyohyo.AddList("分類１別支払先コード順", MDL_LS33_001.TyohyoSyu.Bnr1)
            cboTyohyo.AddList("主担当者別支払先コード順", MDL_LS33_001.TyohyoSyu.Tanto)
            cboTyohyo.AddList("支払先カナ順", MDL_LS33_001.TyohyoSyu.Kana)
            cboTyohyo.AddList("分類１別支払先カナ順", MDL_LS33_001.TyohyoSyu.Bnr1Kana)
            cboTyohyo.AddList("主担当者別支払先カナ順", MDL_LS33_001.TyohyoSyu.TantoKana)
            cboTyohyo.SelectedIndex = 0

            ' 税表示（並びは genmZeiSansyutu の値の順）
            cboZeiSyutuHou.AddList("一括税", FKDef.genmZeiSansyutu.Denpyo)
            cboZeiSyutuHou.AddList("調整税", FKDef.genmZeiSansyutu.Gyou)
            cboZeiSyutuHou.SelectedIndex = If(m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou, 1, 0)

            ' If filling the office list fails, its message goes to strErrMsg and the rest of
            ' set-up is skipped. Finally shows it and sets Abort, and Main then does not run the
            ' form.
            If FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou) <> 0 Then Exit Try
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.SirJigyouCd, True, -1, 0)

            '期間の初期値＝今月
            txtKikanFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtKikanTo.Text = Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")

            SetSpdDefine()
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

    Protected Overrides Sub SubF1Syori()
        btnSearch_Click(Nothing, Nothing)
    End Sub

    ''' <summary>一覧の列見出しと幅（支払額の見出しは薄青）</summary>
    Private Sub SetSpdDefine()
        Dim heads() As String = {"支払先コード", "仕入先略名", "前期繰越残高", "仕入額(税抜)", "消費税", "仕入合計",
                                 "現預金", "手形", "値引", "相殺", "支払合計", "残高"}
        With spdMain_Sheet1
            .RowCount = 0
            .ColumnCount = enmCol.ListEnd
            .RowHeader.Visible = False
            For j As Integer = 0 To enmCol.ListEnd - 1
                .ColumnHeader.Cells(0, j).Text = heads(j)
                ' Column widths: 110 for the key column, 160 for the short name, 85 for each
                ' amount column.
                .Columns(j).Width = If(j = enmCol.SihskCd, 110, If(j = enmCol.SirskRm, 160, 85))
            Next
            ' The range ShaGenyokin to ShaGokei covers just the five payment columns.
            For j As Integer = enmCol.ShaGenyokin To enmCol.ShaGokei
                .ColumnHeader.Columns(j).BackColor = gcolorLightBlue
            Next
        End With
    End Sub

    ''' <summary>集計：未払ワークを作り、支払先ごとの未払残高を一覧に表示する</summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim MyErr As String = ""
        Try
            ' The form stays disabled with a wait cursor until Finally restores it on every path,
            ' including validation exits.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力チェック
            If Trim(txtKikanFr.Text) = "" OrElse Trim(txtKikanTo.Text) = "" Then
                ActiveControl = If(Trim(txtKikanFr.Text) = "", CType(txtKikanFr, Control), txtKikanTo)
                MyErr = "期間を指定してください"
                Exit Try
            End If
            ' Dates are compared as text. This orders them correctly only because both are
            ' same-length digit strings.
            If txtKikanFr.Text > txtKikanTo.Text Then
                ActiveControl = txtKikanTo
                MyErr = "期間の範囲指定が不正です"
                Exit Try
            End If
            ' The payee range is checked only when both ends are filled.
            If Trim(txtSihskCdFr.Text) <> "" AndAlso Trim(txtSihskCdTo.Text) <> "" AndAlso txtSihskCdFr.Text > txtSihskCdTo.Text Then
                ActiveControl = txtSihskCdFr
                MyErr = "支払先の範囲指定が不正です"
                Exit Try
            End If

            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text &
                             ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            '集計条件
            m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, MDL_LS33_001.TyohyoSyu)
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.SihskCdFr = Trim(txtSihskCdFr.Text)
            m_Joken.SihskCdTo = Trim(txtSihskCdTo.Text)
            ' Throws if no office is selected. The Catch reports that.
            m_Joken.SirJigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            m_Joken.ZeiSyutuHou = CType(cboZeiSyutuHou.SelectedIndex, FKDef.genmZeiSansyutu)

            ' Old rows are cleared and the mode reset before the build starts, so a failed run
            ' never leaves the previous result on show.
            spdMain_Sheet1.RowCount = 0
            SubChangeMode(False)

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ワーク１作成中", "ワーク２作成中", "データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Each builder returns nonzero on failure with its message in MyErr. GetData counts as
            ' failed only when it returns a negative value.
            If FncMakeWkTbl_1(MyErr) <> 0 Then Exit Try
            If FncMakeWkTbl_2(MyErr) <> 0 Then Exit Try

            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result set is disposed before it is replaced.
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet()
            If GetData(m_ds, MyErr) < 0 Then Exit Try
            m_frmSyori.CountUp(2)

            ' 会社計の１行だけならデータなし
            If m_ds.Tables(0).Rows.Count <= 1 Then
                MyErr = "集計結果は０件でした。"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            ShowData()
            m_frmSyori.CountUp(3)
            SubChangeMode(True)
            ActiveControl = spdMain

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            MyErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The progress form is closed and cleared on every exit. This stops a later run from
            ' finding a stale one.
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

    ''' <summary>
    ''' 取得データを一覧へ。支払先の行、分類・担当者の計（SORT_KEY2 = 1）、会社計（SORT_KEY1 = 10）の順に来る。
    ''' 支払額は符号を反転して出す（LS30 と同じ）。計の行は合計色。
    ''' </summary>
    Private Sub ShowData()
        Dim sht As SheetView = spdMain_Sheet1
        Dim dt As DataTable = m_ds.Tables(0)
        Dim blnKana As Boolean = (m_Joken.Tyohyo = MDL_LS33_001.TyohyoSyu.Kana Or m_Joken.Tyohyo = MDL_LS33_001.TyohyoSyu.Bnr1Kana Or
                                  m_Joken.Tyohyo = MDL_LS33_001.TyohyoSyu.TantoKana)
        Dim kinCols() As String = {"ZEN_ZAN", "SIR_ZEIOFF", "SIR_ZEI", "SIR_GOKEI", "SHA_GENYOKIN", "SHA_TEGATA", "SHA_NEBIKI", "SHA_SOUSAI", "SHA_GOKEI", "KON_ZAN"}

        sht.ColumnHeader.Cells(0, enmCol.SihskCd).Text = If(blnKana, "仕入先カナ", "支払先コード")
        sht.RowCount = dt.Rows.Count
        For i As Integer = 0 To dt.Rows.Count - 1
            Dim row As DataRow = dt.Rows(i)
            sht.Cells(i, enmCol.SihskCd).Text = If(blnKana, row("SIRSK_KM").ToString, row("SIHSK_CD").ToString)
            sht.Cells(i, enmCol.SirskRm).Text = row("SIRSK_RM").ToString
            For j As Integer = 0 To kinCols.Length - 1
                ' A null amount is shown as 0. Payment columns are negated: a SHA_TEGATA of -5000
                ' shows as 5000.
                Dim v As Decimal = If(IsDBNull(row(kinCols(j))), 0D, CDec(row(kinCols(j))))
                If kinCols(j).StartsWith("SHA_") Then v = v * -1
                ' 通貨型のセルは F11 エクセルで数値のまま書き出される
                sht.Cells(i, enmCol.ZenZan + j).CellType = New FarPoint.Win.Spread.CellType.CurrencyCellType With {
                    .DecimalPlaces = 0, .ShowSeparator = True, .ShowCurrencySymbol = False}
                sht.Cells(i, enmCol.ZenZan + j).Value = v
                sht.Cells(i, enmCol.ZenZan + j).HorizontalAlignment = CellHorizontalAlignment.Right
            Next
            ' Any nonzero SORT_KEY2 marks a total row, and the whole row gets the total colors.
            If CInt(row("SORT_KEY2")) <> 0 Then
                sht.Cells(i, 0, i, sht.ColumnCount - 1).BackColor = gcolorGokeiBack
                sht.Cells(i, 0, i, sht.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same wording as the operation log written when aggregating.
    ''' </summary>
    Protected Overrides Function ExcelOpeLog() As String
        Return "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text &
               ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text
    End Function

    ''' <summary>
    ''' The period comes from m_Joken, so it is the last aggregated one. The layout, payee range and
    ''' names are read from the controls as they are now. The return value is the title.
    ''' </summary>
    Protected Overrides Function MakeExcelJoken(ByVal PO_Joken As Text.StringBuilder) As String
        PO_Joken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
        PO_Joken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
        PO_Joken.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & "～" & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
        PO_Joken.AppendLine(If(m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou, "税表示: 調整税", "税表示: 一括税"))
        Return C_MSGBOX_TITLE
    End Function

End Class
