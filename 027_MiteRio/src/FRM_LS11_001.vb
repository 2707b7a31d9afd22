' A form that totals payment balances per payee and shows, prints or exports the result. ReadData
' copies the screen and detail conditions into MDL_FK26_SIHA, which fills SupplierBalances. It
' then splits those rows by the chosen order into one DataTable per group in m_ds and appends
' total rows. ShowData turns each table into a copy of template sheet 0, and PrintData writes the
' same tables into an Excel template page by page. m_ds and SupplierBalances therefore must be
' rebuilt by a search before F6, F10 or F11, which SubChangeMode enables only after a successful
' one. The progress form lives in MDL_LS11_Main.m_frmSyori. It is created by each action, polled
' by Cancelled, and closed by CloseSyori.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

''' <summary>
''' 支払一覧表: the conditions, 集計 (F1) through MDL_FK26_SIHA into the grid with totals, 詳細設定
''' (FRM_LS11_002), 支払明細 (F6 or double-click, FRM_FK26_SIHA), 印刷 (F10) and エクセル (F11).
''' </summary>
Public Class FRM_LS11_001

#Region "定数定義"
    ''' <summary>
    ''' Used as the report and sheet name, the name of the single table in payee-code order, and the
    ''' title of every message box.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "支払一覧表"
    'Excel出力用 デザイン(テンプレート)の明細開始行・列数・頁行数・頁内明細数
    Private Const C_DSN_START_ROW As Integer = 10
    ''' <summary>
    ''' Detail cells span template columns 1 through 9. These columns receive the bold style and the
    ''' borders.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 9
    ''' <summary>
    ''' Passed to Page.Repeat as the height of one page block in the template.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 48
    Private Const C_DSN_MEI_CNT As Integer = 38

    '一覧の列定義 (designer の列順)
    Private Enum enmCol
        SihskCd
        SihskNm1
        SihskNm2
        Zenkai
        KonkaiPay
        Kurikosi
        KonkaiSir_Nuki
        KonkaiZei
        KonkaiSir
        KonkaiZan
        ListEnd
    End Enum

    ''' <summary>
    ''' InitErr hides the input panel. Init shows the panel. Hyoji shows the grid and is the only
    ''' mode that enables F6, F10 and F11.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum
#End Region

#Region "メンバー変数"
    '画面表示・印刷用 (帳票選択のグループごとに1テーブル、各テーブルの末尾が計行)
    Private m_ds As New DataSet
    ''' <summary>
    ''' The line index within the current page, used to compute the template row for styling. It is
    ''' reset with each new table and each page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    Public m_ExcelTemplateNm As String
#End Region

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim wstrErrMsg As String = ""
        Dim wstrIniVal As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '前回画面サイズ復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wstrIniVal) = 0 And wstrIniVal <> "" Then
                If wstrIniVal = CStr(CInt(FormWindowState.Maximized)) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wstrIniVal = CStr(CInt(FormWindowState.Normal)) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wstrIniVal) = 0 And wstrIniVal <> "" Then Me.Width = CInt(wstrIniVal)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wstrIniVal) = 0 And wstrIniVal <> "" Then Me.Height = CInt(wstrIniVal)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wstrIniVal) = 0 And wstrIniVal <> "" Then Me.Top = CInt(wstrIniVal)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wstrIniVal) = 0 And wstrIniVal <> "" Then Me.Left = CInt(wstrIniVal)
                End If
            End If

            'プレビュー・直接印刷
            chkPreview.Checked = True
            wstrIniVal = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", wstrIniVal)
            If wstrIniVal = "0" Then chkPreview.Checked = False

            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '印刷条件初期化
            MDL_LS11_Main.m_Joken.Initialize()

            'Iniファイル読込 (除外パターン)
            Call ReadIni()

            ' Docked controls are laid out from the back of the z-order forward. Sending pnlTitle
            ' last puts it at the back, so title and footer claim their edges before the Fill
            ' panels take the rest.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden until the first successful search. The tabs sit at the bottom
            ' because each group becomes its own sheet.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            spdBody.TabStripPlacement = TabStripPlacement.Bottom
            Call SpdComm.SetFocusIndicator(spdBody)
            Call SpdComm.ChangeInputmap(spdBody)
            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False
            spdBody_Sheet1.RowHeader.Visible = False

            '締切日初期値 (当月末日)
            Me.txtSimeDate.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            chkOnlyPreSimeSirsk.Checked = False

            '帳票選択コンボ初期化
            cboTyohyo.Items.Clear()
            ' The Tag of each item is an enmTyohyo value. ReadData reads it back to choose sorting
            ' and grouping.
            cboTyohyo.AddList("支払先コード順", enmTyohyo.SihskCd)
            cboTyohyo.AddList("主担当者別支払先コード順", enmTyohyo.Tan_SihskCd)
            cboTyohyo.AddList("仕入先分類別支払先コード順", enmTyohyo.Bnr1_SihskCd)
            cboTyohyo.SelectedIndex = 0

            '事業所セット
            Call FK04.FK04_SetCombo_Jigyou(True, wstrErrMsg, cboJigyou)
            Call FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_LS11_Main.m_Joken.JigyouCd, True, 0, 0)

            txtSihskCdFr.Text = "" : txtSihskCdFr.CdCheck()
            txtSihskCdTo.Text = "" : txtSihskCdTo.CdCheck()

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            ' Abort tells a caller that tests DialogResult before showing the form to skip it, as
            ' btnSyosai_Click does for FRM_LS11_002.
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LS11_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wstrErrMsg As String = ""
        Try
            'アクティブな子画面登録
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, wstrErrMsg) < 0 Then Exit Sub
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            Call SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub FRM_LS11_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Window state and bounds are saved even when maximized. The constructor reads the bounds
        ' back only for Normal.
        FK01.FK01_WriteOpeLog("終了", "")
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", If(chkPreview.Checked, "1", "0"))
        Call WriteIni()
    End Sub

    Private Sub FRM_LS11_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'F1キーで集計
        If Not CtlDef.GetCustomControlIsDroppedDown(ActiveControl) AndAlso Me.Enabled = True Then
            If e.KeyCode = Keys.F1 Then
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub txtSihskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSihskCdFr.Validated
        '開始だけ入力されたら終了に同じコード
        If txtSihskCdTo.Text < txtSihskCdFr.Text Then
            txtSihskCdTo.Text = txtSihskCdFr.Text
            lblSihskRmTo.Text = lblSihskRmFr.Text
        End If
    End Sub

    ''' <summary>詳細設定: OK なら新しい条件で集計し直す</summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' A dialog that failed to initialize is not shown. Only OK triggers the new search, which
        ' runs after Using has disposed the dialog.
        Using frm As New FRM_LS11_002()
            If frm.DialogResult = DialogResult.Abort Then Exit Sub
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End Using
        btnSearch_Click(Nothing, Nothing)
    End Sub

    ''' <summary>集計 (F1)</summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim wstrErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Detail, print and Excel are switched off before m_ds is rebuilt. Only
            ' SubChangeMode(Hyoji) turns them back on, so after a failed or empty search they stay
            ' off.
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

            'エラーチェック
            If FncErrCheck(wstrErrMsg) < 0 Then Exit Try

            FK01.FK01_WriteOpeLog("検索", "事業所コード: " & cboJigyou.Text _
                                & ", 締切日: " & Me.txtSimeDate.Text _
                                & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            spdBody.Visible = False
            ' Two progress captions, one for the read step and one for the display step. ReadData
            ' and ShowData update this form through MDL_LS11_Main.m_frmSyori.
            MDL_LS11_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            If ReadData(wstrErrMsg) < 0 Then Exit Try

            ' Sets the progress range to the balance row count before ShowData counts up once per
            ' sheet row.
            MDL_LS11_Main.m_frmSyori.SetBarValue(MDL_FK26_SIHA.SupplierBalances.Rows.Count, 0, 0)
            If ShowData(wstrErrMsg) < 0 Then Exit Try

            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            ' Runs on success, error and Exit Try alike, so the progress window always closes and
            ' the form is always re-enabled.
            Call CloseSyori()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '進捗を閉じ、アクティブな子画面を起動フォームに戻す
    Private Sub CloseSyori()
        Try
            ' Errors from restoring the top screen or closing the progress form are swallowed. The
            ' field is cleared regardless, so later Cancelled calls return False.
            Call FK01.FK01_FncToTopGamen(Me.Handle, "")
            If MDL_LS11_Main.m_frmSyori IsNot Nothing Then MDL_LS11_Main.m_frmSyori.Close()
        Catch ex As Exception
        End Try
        MDL_LS11_Main.m_frmSyori = Nothing
    End Sub

    ''' <summary>
    ''' Returns -1 with a message and focus on the offending box, or 0 when the input passes.
    ''' </summary>
    Private Function FncErrCheck(ByRef PO_ErrMsg As String) As Integer
        If txtSimeDate.Text.Trim = "" Then
            PO_ErrMsg = "締切日を入力してください"
            Me.ActiveControl = txtSimeDate
            Return -1
        End If
        ' The range is checked only when both ends are filled. The check is lexical, so "9" > "10"
        ' is rejected as a reversed range.
        If txtSihskCdFr.Text.Trim <> "" And txtSihskCdTo.Text.Trim <> "" Then
            If txtSihskCdFr.Text > txtSihskCdTo.Text Then
                PO_ErrMsg = "支払先の範囲指定が不正です"
                Me.ActiveControl = txtSihskCdFr
                Return -1
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 集計: 画面と詳細設定の条件を MDL_FK26_SIHA に渡して支払先ごとの残高を取り、帳票選択の順に
    ''' グループ分けしたテーブルを m_ds に作る。各テーブルの末尾に計行、グループ別なら最後に総合計行。
    ''' </summary>
    Public Function ReadData(ByRef PO_ErrMsg As String) As Integer

        Dim wobjRows() As DataRow
        Dim wstrKey As String = ""
        Dim wstrTableRm As String = ""

        ' Cleared first, so a failed or cancelled read leaves m_ds empty, never mixed with the
        ' previous result.
        m_ds.Tables.Clear()

        With MDL_LS11_Main.m_Joken
            .SimeYmd = txtSimeDate.Text.Replace("/", "")
            .onlyPreSime = chkOnlyPreSimeSirsk.Checked
            ' Requires selected items in cboTyohyo and cboJigyou, whose Tags carry the order and
            ' the business code.
            .Tyohyo = CType(cboTyohyo.SelectedItem.Tag, enmTyohyo)
            .JigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            .SihskCdFr = txtSihskCdFr.Text.Trim
            .SihskCdTo = txtSihskCdTo.Text.Trim
        End With

        If MDL_LS11_Main.m_frmSyori IsNot Nothing Then MDL_LS11_Main.m_frmSyori.SetBarValue(3, 0, 0)

        '-- 集計パラメータ設定
        Call MDL_FK26_SIHA.gusrFK26_Joken.Initialize()
        With MDL_FK26_SIHA.gusrFK26_Joken
            .ProgramId = MDL_LS11_Main.C_PG_ID
            .SimeYmd = MDL_LS11_Main.m_Joken.SimeYmd
            .onlyPreSime = MDL_LS11_Main.m_Joken.onlyPreSime
            .SupplierCodeFrom = MDL_LS11_Main.m_Joken.SihskCdFr
            .SupplierCodeTo = MDL_LS11_Main.m_Joken.SihskCdTo
            .SirskBnrCd1 = MDL_LS11_Main.m_Joken.SirskBnrCd1
            .TanCd = MDL_LS11_Main.m_Joken.TanCd
            .SirskKbn1 = MDL_LS11_Main.m_Joken.SirskKbn1
            .SirskKbn2 = MDL_LS11_Main.m_Joken.SirskKbn2
            .SirskKbn3 = MDL_LS11_Main.m_Joken.SirskKbn3
            .SirskKbn4 = MDL_LS11_Main.m_Joken.SirskKbn4
            .SirskKbn5 = MDL_LS11_Main.m_Joken.SirskKbn5
            .BusinessCode = MDL_LS11_Main.m_Joken.JigyouCd
            .Jogai = MDL_LS11_Main.m_Joken.Jogai
        End With

        ' -255 means the aggregation itself failed. -1 means an empty result or a cancel. Callers
        ' test only for < 0.
        If MDL_FK26_SIHA.FK26_GetData_Sihsk(PO_ErrMsg) < 0 Then Return -255

        If MDL_FK26_SIHA.SupplierBalances.Rows.Count < 1 Then
            PO_ErrMsg = "集計結果は０件でした。"
            Return -1
        End If

        If Cancelled(PO_ErrMsg) Then Return -1

        Dim SummaryTable As DataTable = MDL_FK26_SIHA.SupplierBalances
        ' Rows are sorted by group key first and payee code second, so each group's rows are
        ' adjacent. The key-change loop below depends on this adjacency.
        Select Case MDL_LS11_Main.m_Joken.Tyohyo
            Case enmTyohyo.Tan_SihskCd
                '主担当者別支払先コード順
                wobjRows = SummaryTable.Select("", "EIG_TNT_CD ASC, SIHSK_CD ASC")
                wstrKey = "EIG_TNT_CD"
                wstrTableRm = "TAN_NM"
            Case enmTyohyo.Bnr1_SihskCd
                '仕入先分類別支払先コード順
                wobjRows = SummaryTable.Select("", "SIRSK_BNR_CD1 ASC, SIHSK_CD ASC")
                wstrKey = "SIRSK_BNR_CD1"
                wstrTableRm = "SIRSK_BNR_NM1"
            Case Else
                '支払先コード順
                wobjRows = SummaryTable.Select("", "SIHSK_CD ASC")
        End Select

        ' Clone copies the schema without rows. PrimaryKey is removed so the source's key does not
        ' apply, for example to the two total rows with empty SIHSK_CD that the last grouped table
        ' receives.
        Dim dtData As DataTable = NewGroupTable(SummaryTable)
        dtData.TableName = C_XLS_SHEET_NM

        For ii As Integer = 0 To wobjRows.Length - 1
            If MDL_LS11_Main.m_Joken.Tyohyo <> enmTyohyo.SihskCd Then
                'キーが変わったらそこまでのグループを閉じて計行を付ける
                If ii <> 0 AndAlso CStr(wobjRows(ii - 1).Item(wstrKey)) <> CStr(wobjRows(ii).Item(wstrKey)) Then
                    Call AddTable(dtData)
                    Call AddGokeiRow(m_ds.Tables.Count - 1)
                    dtData = NewGroupTable(SummaryTable)
                End If
                'テーブル名称 (空白なら全角空白)
                If CStr(wobjRows(ii).Item(wstrTableRm)).Trim = "" Then
                    dtData.TableName = "　"
                Else
                    dtData.TableName = CStr(wobjRows(ii).Item(wstrTableRm))
                End If
            End If
            ' ImportRow copies the row's values into the clone without detaching it from
            ' SupplierBalances.
            dtData.ImportRow(wobjRows(ii))
        Next

        '最後を追加
        Call AddTable(dtData)
        Call AddGokeiRow(m_ds.Tables.Count - 1)

        '総合計行 (グループ別のとき: 各テーブルの計行を足して最後のテーブルに付ける)
        If MDL_LS11_Main.m_Joken.Tyohyo <> enmTyohyo.SihskCd Then Call AddGokeiRow(-1)

        If Cancelled(PO_ErrMsg) Then Return -1

        Return 0

    End Function

    Private Function NewGroupTable(ByVal PI_Src As DataTable) As DataTable
        Dim dt As DataTable = PI_Src.Clone
        dt.PrimaryKey = Nothing
        Return dt
    End Function

    'テーブル名重複回避して m_ds に追加
    Private Sub AddTable(ByVal PI_dt As DataTable)
        ' Groups with equal names get a two-digit suffix. Example: "East" already taken becomes
        ' "East01", and if that is also taken, "East02".
        If m_ds.Tables.Contains(PI_dt.TableName) Then
            Dim j As Integer = 1
            Dim baseNm As String = PI_dt.TableName
            While m_ds.Tables.Contains(baseNm & j.ToString("00"))
                j += 1
            End While
            PI_dt.TableName = baseNm & j.ToString("00")
        End If
        m_ds.Tables.Add(PI_dt)
    End Sub

    '進行状況の中止ボタン
    Private Function Cancelled(ByRef PO_ErrMsg As String) As Boolean
        If MDL_LS11_Main.m_frmSyori Is Nothing Then Return False
        ' Each call advances bar 0. DoEvents processes pending messages so a click on the cancel
        ' button is registered while this long loop runs on the UI thread.
        MDL_LS11_Main.m_frmSyori.CountUp(0)
        Application.DoEvents()
        If MDL_LS11_Main.m_frmSyori.CancelClicked Then
            PO_ErrMsg = "処理を中止しました。"
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' 計行を追加する。PI_TblIdx = -1 は総合計: 各テーブルの末尾 (計行) を足して最後のテーブルに付ける。
    ''' 計行の SIHSK_CD は空 (支払明細を開かない)。
    ''' </summary>
    Private Sub AddGokeiRow(ByVal PI_TblIdx As Integer)

        ' The six amount columns summed for every total row. CDec expects a number in each.
        Dim cols() As String = {"ZENZAN", "SIH_KIN", "KURIKOSI", "SIR_KIN", "IKKATUZEI", "KONZAN"}
        Dim sums(cols.Length - 1) As Decimal
        Dim rows As New List(Of DataRow)

        ' -1 takes only each table's last row, its group total, so the grand total equals the sum
        ' of group totals. Example: group totals of 100 and 250 in ZENZAN give 350.
        If PI_TblIdx = -1 Then
            For Each dt As DataTable In m_ds.Tables
                rows.Add(dt.Rows(dt.Rows.Count - 1))
            Next
        Else
            ' A group total sums every row in the table, so it must be added before the table
            ' holds any total row.
            For Each dr As DataRow In m_ds.Tables(PI_TblIdx).Rows
                rows.Add(dr)
            Next
        End If
        For Each dr As DataRow In rows
            For c As Integer = 0 To cols.Length - 1
                sums(c) += CDec(dr.Item(cols(c)))
            Next
        Next

        Dim target As DataTable = m_ds.Tables(If(PI_TblIdx = -1, m_ds.Tables.Count - 1, PI_TblIdx))
        Dim wdr As DataRow = target.NewRow
        wdr.Item("SIHSK_CD") = ""
        If PI_TblIdx = -1 Then
            ' The grand total is labelled with gstrKaiRyk. A group total carries its table name.
            wdr.Item("SIHSK_NM1") = "＊" & gstrKaiRyk & " 計＊"
        Else
            wdr.Item("SIHSK_NM1") = "＊" & target.TableName & " 計＊"
        End If
        wdr.Item("SIHSK_NM2") = ""
        For c As Integer = 0 To cols.Length - 1
            wdr.Item(cols(c)) = sums(c)
        Next
        target.Rows.Add(wdr)

    End Sub

    ''' <summary>画面表示: テーブルごとにシート (デザイナのシート0をコピー)</summary>
    Private Function ShowData(ByRef PO_ErrMsg As String) As Integer

        ' Removes every sheet except designer sheet 0, working from the end so the remaining
        ' indexes stay valid.
        For sheetIndex As Integer = spdBody.Sheets.Count - 1 To 1 Step -1
            spdBody.Sheets.RemoveAt(sheetIndex)
        Next

        For ii As Integer = 0 To m_ds.Tables.Count - 1

            ' Serializing sheet 0 to XML and loading it back gives a separate sheet with the same
            ' columns, formats and settings.
            Dim wsprSheet As SheetView = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView),
                                                FarPoint.Win.Serializer.GetObjectXml(spdBody.Sheets(0), "CopySheet"), "CopySheet"), SheetView)
            If wsprSheet Is Nothing Then
                PO_ErrMsg = "シートのコピーに失敗しました"
                Return -255
            End If
            wsprSheet.SheetName = SpdComm.CheckSameSheetNm(spdBody, m_ds.Tables(ii).TableName, False, 0)
            wsprSheet.Visible = True
            spdBody.Sheets.Add(wsprSheet)

            With wsprSheet
                ' Setting RowCount to 0 first drops any rows the template had before sizing the
                ' sheet to the table.
                .RowCount = 0
                .RowCount = m_ds.Tables(ii).Rows.Count

                For jj As Integer = 0 To m_ds.Tables(ii).Rows.Count - 1
                    Dim wdr As DataRow = m_ds.Tables(ii).Rows(jj)
                    .Cells(jj, enmCol.SihskCd).Text = wdr.Item("SIHSK_CD").ToString
                    .Cells(jj, enmCol.SihskNm1).Text = wdr.Item("SIHSK_NM1").ToString
                    .Cells(jj, enmCol.SihskNm2).Text = wdr.Item("SIHSK_NM2").ToString
                    .Cells(jj, enmCol.Zenkai).Value = CDec(wdr.Item("ZENZAN"))
                    .Cells(jj, enmCol.KonkaiPay).Value = CDec(wdr.Item("SIH_KIN"))
                    .Cells(jj, enmCol.Kurikosi).Value = CDec(wdr.Item("KURIKOSI"))
                    '仕入額(税抜) = 今回仕入額 - 消費税額
                    .Cells(jj, enmCol.KonkaiSir_Nuki).Value = CDec(wdr.Item("SIR_KIN")) - CDec(wdr.Item("IKKATUZEI"))
                    .Cells(jj, enmCol.KonkaiZei).Value = CDec(wdr.Item("IKKATUZEI"))
                    .Cells(jj, enmCol.KonkaiSir).Value = CDec(wdr.Item("SIR_KIN"))
                    .Cells(jj, enmCol.KonkaiZan).Value = CDec(wdr.Item("KONZAN"))
                    If MDL_LS11_Main.m_frmSyori IsNot Nothing Then MDL_LS11_Main.m_frmSyori.CountUp(1)
                Next

                '末尾固定 (グループ別の最後のシートは計行と総合計行)
                Dim nTrail As Integer = If(MDL_LS11_Main.m_Joken.Tyohyo <> enmTyohyo.SihskCd And ii = m_ds.Tables.Count - 1, 2, 1)
                .FrozenTrailingRowCount = nTrail
                .Cells(.RowCount - nTrail, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                .Cells(.RowCount - nTrail, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
            End With
        Next

        ' The template sheet is hidden and the first data sheet, at index 1, becomes active.
        spdBody.Sheets(0).Visible = False
        spdBody.ActiveSheetIndex = 1

        Return 0

    End Function

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim f6f10f11 As FRM_COM01_001.SyoriBtnState = If(PI_Mode = MyMode.Hyoji, FRM_COM01_001.SyoriBtnState.CanUse, FRM_COM01_001.SyoriBtnState.OutOfUse)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, f6f10f11)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, f6f10f11)
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, f6f10f11)
        Select Case PI_Mode
            Case MyMode.InitErr
                pnl1.Visible = False
            Case MyMode.Init
                pnl1.Visible = True
                Me.ActiveControl = txtSimeDate
            Case MyMode.Hyoji
                spdBody.Visible = True
                Me.ActiveControl = spdBody
        End Select
    End Sub

    ''' <summary>
    ''' No action. F5 stays disabled in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>支払明細 (F6): 選択行の支払先の明細画面を開く。計行 (コード空) は何もしない。</summary>
    Protected Overrides Sub SubF6Syori()

        Dim wstrErrMsg As String = ""

        Try
            ' Only the first selection's top row is used.
            Dim wSels() As FarPoint.Win.Spread.Model.CellRange = spdBody.ActiveSheet.GetSelections
            If wSels.Length = 0 Then
                wstrErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            Dim SihskCd As String = spdBody.ActiveSheet.Cells(wSels(0).Row, enmCol.SihskCd).Text
            ' Total rows have an empty code, so selecting one silently does nothing.
            If SihskCd = "" Then Exit Try

            ' The row is looked up in SupplierBalances from the last search. Single quotes are
            ' doubled for the filter expression. If no row matches, indexing (0) throws and the
            ' catch shows the message.
            Dim dr As DataRow = MDL_FK26_SIHA.SupplierBalances.Select("SIHSK_CD = '" & SihskCd.Replace("'", "''") & "' ")(0)
            Dim frm As New FRM_FK26_SIHA(dr)
            ' Shown modeless, so several detail forms can stay open beside the list.
            frm.Show()

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' No action. F7, F8 and F9 stay disabled in every mode.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>印刷 (F10): テンプレートに印字してプレビュー (または直接印刷)</summary>
    Protected Overrides Sub SubF10Syori()

        Dim wstrErrMsg As String = ""
        Dim wstrPrinterNm As String = ""

        Try
            ' Checks the active sheet, which is a data sheet after a search because the template
            ' sheet is hidden.
            If spdBody.ActiveSheet.RowCount = 0 Then
                wstrErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wstrErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("印刷", "事業所コード: " & cboJigyou.Text _
                                & ", 締切日: " & Me.txtSimeDate.Text _
                                & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            'プリンタ (詳細設定で保存した前回プリンタ)
            Dim wstrIni As String = ""
            Dim wstrWanErrMsg As String = ""
            ' The printer name saved under the ini key held by MDL_LS11_Main.m_iniKeyPrinterNm is
            ' checked by Com02_CheckWanPrinter before use.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_LS11_Main.m_iniKeyPrinterNm, wstrIni)
            wstrPrinterNm = Com02.Com02_CheckWanPrinter(wstrIni, wstrWanErrMsg, False)
            If wstrPrinterNm = "" Then wstrPrinterNm = wstrWanErrMsg
            If chkPreview.Checked = False And wstrPrinterNm = "" Then
                wstrErrMsg = "使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください"
                Exit Try
            End If
            ' The chosen printer becomes the default for the print run. Finally restores
            ' gstrDefaultPrinterNm even on error or cancel.
            FK01.FK01_SetDefaultPrinter(wstrPrinterNm)

            MDL_LS11_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            If PrintData(wstrErrMsg) < 0 Then Exit Try
            ' The progress window is closed before the preview opens. The second CloseSyori in
            ' Finally is harmless because the field is already Nothing.
            Call CloseSyori()

            Dim wformPreview As New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM, wstrPrinterNm)
            ' The document is fetched by the same name that PrintData passed to Report.Start.
            wformPreview.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If chkPreview.Checked Then
                wformPreview.ShowDialog(Me)
            Else
                wformPreview.PrintDirect()
            End If
            wformPreview.Dispose()

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            '既定のプリンタへ戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Call CloseSyori()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>エクセル (F11): 一覧を条件付きで Excel へ</summary>
    Protected Overrides Sub SubF11Syori()

        Dim wstrErrMsg As String = ""

        Try
            If spdBody.ActiveSheet.RowCount = 0 Then
                wstrErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "事業所コード: " & cboJigyou.Text _
                                & ", 締切日: " & Me.txtSimeDate.Text _
                                & ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            ' Three header lines describing the conditions are passed with the grid to the export.
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("締切日: " & Com06.Com06_DayFmt(txtSimeDate.Text))
            sb.AppendLine("支払先: " & txtSihskCdFr.Text & " " & lblSihskRmFr.Text & " ～ " & txtSihskCdTo.Text & " " & lblSihskRmTo.Text)
            sb.AppendLine("出力順: " & Me.cboTyohyo.SelectedItem.Text)

            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdBody, sb, wstrErrMsg)

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            Call CloseSyori()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#Region "印刷関係"

    ''' <summary>データ印字: テーブルごとに改頁、頁内 C_DSN_MEI_CNT 行で改頁 (末尾の計行は前の行と同じ頁)</summary>
    Private Function PrintData(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when every row was written and the report ended. Any error or cancel
        ' leaves -255.
        Dim xlsRpt As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1
        Dim wintPage As Integer = 1
        Dim wintMeisaiRowCnt As Integer = 0
        Dim ret As Integer = -255

        Try
            ' The bar covers all rows, total rows included, because each written row calls
            ' Cancelled once.
            Dim wintMeisaiCount As Integer = 0
            For Each dt As DataTable In m_ds.Tables
                wintMeisaiCount += dt.Rows.Count
            Next
            MDL_LS11_Main.m_frmSyori.SetBarValue(wintMeisaiCount, 0, 0)

            xlsRpt.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            xlsRpt.Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)
            xlsRpt.Report.File()

            ' Page 1 is opened before the loop. Its header takes its group code from the first
            ' table's first row.
            Call MakeNewPage(wintPage, m_ds.Tables(0).Rows(0), m_ds.Tables(0).TableName)

            For tableIndex As Integer = 0 To m_ds.Tables.Count - 1
                Dim wdtTable As DataTable = m_ds.Tables(tableIndex)
                ' Each later table starts on a new page with its own group header.
                If tableIndex <> 0 Then
                    wintPage += 1
                    Call MakeNewPage(wintPage, wdtTable.Rows(0), wdtTable.TableName)
                    wintMeisaiRowCnt = 0
                End If
                m_xlsOutRowCount = 0

                For rowIndex As Integer = 0 To wdtTable.Rows.Count - 1
                    Dim dr As DataRow = wdtTable.Rows(rowIndex)

                    '改ページ判断
                    If rowIndex <> 0 And rowIndex <> wdtTable.Rows.Count - 1 And wintMeisaiRowCnt >= C_DSN_MEI_CNT Then
                        wintPage += 1
                        Call MakeNewPage(wintPage, dr, wdtTable.TableName)
                        wintMeisaiRowCnt = 0
                        m_xlsOutRowCount = 0
                    End If

                    For Each nm As String In {"**前回支払残", "**今回支払額", "**繰越金額", "**今回仕入額", "**仕入額(税抜)", "**消費税額", "**今回支払残"}
                        xlsRpt.Cell(nm, 0, wintMeisaiRowCnt).Attr.Format = "#,##0"
                    Next

                    xlsRpt.Cell("**支払先コード", 0, wintMeisaiRowCnt).Value = dr.Item("SIHSK_CD")
                    xlsRpt.Cell("**支払先名１＋２", 0, wintMeisaiRowCnt).Value = CStr(dr.Item("SIHSK_NM1")) & " " & CStr(dr.Item("SIHSK_NM2"))
                    xlsRpt.Cell("**前回支払残", 0, wintMeisaiRowCnt).Value = dr.Item("ZENZAN")
                    xlsRpt.Cell("**今回支払額", 0, wintMeisaiRowCnt).Value = dr.Item("SIH_KIN")
                    xlsRpt.Cell("**繰越金額", 0, wintMeisaiRowCnt).Value = dr.Item("KURIKOSI")
                    xlsRpt.Cell("**今回仕入額", 0, wintMeisaiRowCnt).Value = dr.Item("SIR_KIN")
                    xlsRpt.Cell("**仕入額(税抜)", 0, wintMeisaiRowCnt).Value = CDec(dr.Item("SIR_KIN")) - CDec(dr.Item("IKKATUZEI"))
                    xlsRpt.Cell("**消費税額", 0, wintMeisaiRowCnt).Value = dr.Item("IKKATUZEI")
                    xlsRpt.Cell("**今回支払残", 0, wintMeisaiRowCnt).Value = dr.Item("KONZAN")

                    ' The absolute template row of this line. Example: the third line on a page,
                    ' with m_xlsOutRowCount 2, gives 10 + 2 - 1 = 11.
                    Dim wintRow As Integer = C_DSN_START_ROW + m_xlsOutRowCount - 1
                    '計行は太字
                    If CStr(dr.Item("SIHSK_CD")) = "" Then
                        xlsRpt.Pos(1, wintRow, C_DSN_COLS, wintRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.BOLD
                    End If
                    '一行明細罫線
                    xlsRpt.Pos(1, wintRow, C_DSN_COLS, wintRow).Attr.LineRight(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                    xlsRpt.Pos(1, wintRow, C_DSN_COLS, wintRow).Attr.LineTop(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                    xlsRpt.Pos(1, wintRow, C_DSN_COLS, wintRow).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)
                    xlsRpt.Pos(1, wintRow, 1, wintRow).Attr.LineLeft(CType(16777216, AdvanceSoftware.VBReport.BorderStyle), AdvanceSoftware.VBReport.xlColor.BLACK)

                    wintMeisaiRowCnt += 1
                    m_xlsOutRowCount += 1

                    ' Cancelling leaves ret at -255, so Finally ends the page and the report.
                    ' PO_ErrMsg already holds the cancel message.
                    If Cancelled(PO_ErrMsg) Then Exit Try
                Next
            Next

            xlsRpt.Page.End()
            xlsRpt.Report.End()
            ret = 0

        Catch ex As Exception
            Dim oSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSt.GetMethod.ReflectedType.ToString & vbCrLf & oSt.GetMethod.Name
        Finally
            ' After a failure the page and report are still ended, with errors ignored, so the
            ' report object is not left open for the next print.
            If ret <> 0 Then
                Try
                    xlsRpt.Page.End()
                Catch ex As Exception
                End Try
                Try
                    xlsRpt.Report.End()
                Catch ex As Exception
                End Try
            End If
        End Try

        Return ret

    End Function

    Private Sub MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_GroupRm As String)

        Dim xlsRpt As AdvanceSoftware.VBReport.CellReport = Me.XlsxReport1

        ' Page 1 starts the sheet. Every later page appends a copy of the repeated block.
        If PI_PageNo = 1 Then
            xlsRpt.Page.Start(C_XLS_SHEET_NM, "1")
        Else
            xlsRpt.Page.Next(True)
        End If
        xlsRpt.Page.Repeat(1, C_DSN_PAGEROW)

        xlsRpt.Cell("**会社コード", 0, 0).Value = gstrKaiCd
        xlsRpt.Cell("**会社略名", 0, 0).Value = gstrKaiRyk
        xlsRpt.Cell("**帳票選択", 0, 0).Value = "(" & cboTyohyo.SelectedItem.Text & ")"
        ' When Com06_DDto99 returns a value ending in "99", the heading shows year and month with
        ' 末日締分. Otherwise it shows the full date with 締分.
        If Com06.Com06_DDto99(MDL_LS11_Main.m_Joken.SimeYmd).EndsWith("99") Then
            xlsRpt.Cell("**締切日", 0, 0).Value = Com06.ToYMDFormat(MDL_LS11_Main.m_Joken.SimeYmd, Com06.FORMAT_DATE_TYPE.JP_YM) & "末日締分"
        Else
            xlsRpt.Cell("**締切日", 0, 0).Value = Com06.ToYMDFormat(MDL_LS11_Main.m_Joken.SimeYmd, Com06.FORMAT_DATE_TYPE.JP_YMD) & "締分"
        End If
        xlsRpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

        ' The group code comes from the row that opened the page. The group name is the table
        ' name, which AddTable may have suffixed.
        Select Case MDL_LS11_Main.m_Joken.Tyohyo
            Case enmTyohyo.Tan_SihskCd
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("EIG_TNT_CD")
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = PI_GroupRm
            Case enmTyohyo.Bnr1_SihskCd
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = PI_dr.Item("SIRSK_BNR_CD1")
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = PI_GroupRm
            Case Else
                xlsRpt.Cell("**帳票種別コード", 0, 0).Value = ""
                xlsRpt.Cell("**帳票種別名", 0, 0).Value = ""
        End Select

    End Sub

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#End Region

#Region "Iniファイル読込・書込"

    '除外パターン (詳細設定)
    Private Sub ReadIni()
        Dim wstrIniVal As String = ""
        ' Only a numeric value that is a defined enmFk26Jogai member is taken. Anything else keeps
        ' the value set by m_Joken.Initialize.
        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai", wstrIniVal) = 0 And wstrIniVal <> "" And IsNumeric(wstrIniVal) Then
            Dim v As Integer = CInt(wstrIniVal)
            If [Enum].IsDefined(GetType(MDL_FK26_SIHA.enmFk26Jogai), v) Then
                MDL_LS11_Main.m_Joken.Jogai = CType(v, MDL_FK26_SIHA.enmFk26Jogai)
            End If
        End If
    End Sub

    Private Sub WriteIni()
        ' Saved as the enum's integer, the form ReadIni parses back.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai", CStr(CInt(MDL_LS11_Main.m_Joken.Jogai)))
    End Sub

#End Region

    Private Sub spdBody_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdBody.CellDoubleClick
        ' Cancels the grid's own double-click handling so a double-click only opens the payee
        ' detail.
        e.Cancel = True
        Call SubF6Syori()
    End Sub

End Class
