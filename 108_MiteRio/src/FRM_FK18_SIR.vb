''' <summary>
''' Shows the unit-price history for one supplier, item and currency taken from
''' FK18Sir.m_SansyoInfo, pulling up to 100 of the newest order and purchase detail lines into a
''' row-mode grid, and writes the chosen line's price back into that same shared structure. The
''' constructor sets the grid formatting, and the Load handler fills the header labels, restores the
''' layout and runs the first search. SearchData checks the criteria and builds SQL through
''' MakeSqlRead and its two subquery builders, then hands m_sSql and a fresh m_ds to the background
''' worker. The completed handler binds m_ds to the grid and re-enables the form. Column widths and
''' window placement are saved per form name to the program's ini file on close and read back on
''' load.
''' </summary>
Public Class FRM_FK18_SIR
    Private Const C_GAMEN_NAME As String = "仕入単価履歴"
    ''' <summary>
    ''' Lower bound for a visible column's width: drags below it are snapped back, and stored widths
    ''' below it are ignored on restore.
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5
    ''' <summary>
    ''' Grid column order; each member's name also serves as the DataField bound from the query
    ''' result, so renaming a member or a SQL alias stops that column filling. ColCnt is the column
    ''' count, 15.
    ''' </summary>
    Private Enum colIdx As Integer
        DENPYO_TYPE = 0
        DEN_YMD_Dsp
        HTU_NO
        DEN_NO_Dsp
        IRI_SUR
        CASE_SUR
        SUR
        JUR
        G_TANKA_FL
        TANKA
        KIN
        ZEI_KBN_Dsp
        JYU_NO
        SIRSK_NM
        CHOKUSO_NM1
        ColCnt
    End Enum
    ''' <summary>
    ''' Result set shared across threads: SearchData replaces it before starting the worker, DoWork
    ''' fills it, RunWorkerCompleted binds it to the grid, and SelectData reads the chosen row from
    ''' it.
    ''' </summary>
    Private m_ds As DataSet = Nothing
    ''' <summary>
    ''' SELECT text built on the UI thread by MakeSqlRead and read by DoWork, so it must be set
    ''' before RunWorkerAsync.
    ''' </summary>
    Private m_sSql As String = ""
    ''' <summary>
    ''' Carries DoWork's error text to RunWorkerCompleted, which shows it on the UI thread.
    ''' </summary>
    Private m_sBgErrMsg As String = ""


    Public Sub New()

        InitializeComponent()
        Dim wErrMsg As String = ""

        Try
            ' MyInitialize reads FK18Sir.m_SansyoInfo.TUKA_CD, so the currency must be set before this
            ' form is constructed. It also casts the designer's cell types, which is why
            ' InitializeComponent runs first.
            MyInitialize(wErrMsg)

        Catch ex As Exception
            ' Builds the message from the exception text plus the type and method name of the
            ' current frame; the other reporting Catch blocks in this class use the same pattern.
            Dim stack As New StackTrace(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf &
                      stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                      vbCrLf & stack.GetFrame(0).GetMethod().Name

        Finally
            ' An initialization failure is shown once and marks the form Abort, but construction
            ' itself still completes.
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面を初期化します
    ''' </summary>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns>エラーがあった場合には -1</returns>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step succeeds; the GoTo exits skip the assignment to 0 and leave
        ' PO_ErrMsg as the failing step set it.
        Dim RtnCode As Integer = -255   'ﾘﾀｰﾝｺｰﾄﾞ

        Try
            PO_ErrMsg = ""

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill

            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)        'Shift + space時の選択範囲固定

            With spd1_Main
                '★行の大きさが変更されないように設定
                .Columns(-1).Resizable = True
                ' Column widths stay user-resizable while row and header sizes are fixed; width
                ' changes feed ColumnWidthChanged and the ColWidth_ entries saved on close.
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '★スプレッドの全データ操作共通設定
                'スプレッドのセル範囲選択時の挙動指定
                Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
                'グリッドの動作モードを行選択モードにする
                .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                '列項目の自動ジェネレート機能：ON(DataSource)後に列が初期化されてしまう仕様のため
                .AutoGenerateColumns = False
                'データ型によるセル型の自動設定
                .DataAutoCellTypes = False
                '列サイズの自動設定
                .DataAutoSizeColumns = False
                'シート列数
                .ColumnCount = colIdx.ColCnt
                'DataSource により調整されるデータ列のあらかじめのデータフィールド名設定
                For ii As Integer = 0 To colIdx.ColCnt - 1
                    ' Binds each column to the enum name at the same index, e.g. column 9 gets
                    ' TANKA and column 13 SIRSK_NM; query columns with no matching name, such as
                    ' HDATA_NO or MNT_YMD, stay in m_ds but are not shown.
                    .Columns(ii).DataField = CType(ii, colIdx).ToString
                Next

                'データ セル設定
                Dim tmpCellTypeCurrency As FarPoint.Win.Spread.CellType.CurrencyCellType
                '数量
                tmpCellTypeCurrency = CType(.Columns(colIdx.SUR).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType)
                ' Decimal places come from global settings; the cast just before assumes the
                ' designer gave this column a CurrencyCellType, otherwise an InvalidCastException
                ' lands in the Catch and initialization fails.
                tmpCellTypeCurrency.DecimalPlaces = gKetaSUR_SYOSU_DISP
                '重量
                tmpCellTypeCurrency = CType(.Columns(colIdx.JUR).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType)
                tmpCellTypeCurrency.DecimalPlaces = gKetaJUR_SYOSU_DISP
                '単価／金額（表示時）
                If FK18Sir.m_SansyoInfo.TUKA_CD = "JPY" Then
                    '単価小数部桁数
                    tmpCellTypeCurrency = CType(.Columns(colIdx.TANKA).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType)
                    ' Yen prices use the global display decimals, while yen amounts below are
                    ' forced to whole numbers.
                    tmpCellTypeCurrency.DecimalPlaces = gKetaTANKA_SYOSU_DISP
                    '金額小数部桁数
                    tmpCellTypeCurrency = CType(.Columns(colIdx.KIN).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType)
                    tmpCellTypeCurrency.DecimalPlaces = 0
                Else
                    '外貨小数部桁数／“明細外貨単価・金額小数部桁数”
                    FK02.FK02_Search_Tuka(FK18Sir.m_SansyoInfo.TUKA_CD, False, "")
                    tmpCellTypeCurrency = CType(.Columns(colIdx.TANKA).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType)
                    ' FK02_Search_Tuka fills FK02.gusrFK02_Tuka for the current currency, and its
                    ' TANKA_KETA and KIN_KETA then set the price and amount decimals, so the
                    ' lookup must run before these reads.
                    tmpCellTypeCurrency.DecimalPlaces = FK02.gusrFK02_Tuka.TANKA_KETA  '単価小数部桁数
                    tmpCellTypeCurrency = CType(.Columns(colIdx.KIN).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType)
                    tmpCellTypeCurrency.DecimalPlaces = FK02.gusrFK02_Tuka.KIN_KETA    '金額小数部桁数
                End If

                'スプレッド用データテーブル 初期化
                .DataSource = Nothing

                '行数初期化
                .RowCount = 0

                ' The supplier-name column starts hidden; RunWorkerCompleted shows it only for an
                ' all-supplier search. Being hidden here also means RestoreColWidth skips it on
                ' load.
                .Columns(colIdx.SIRSK_NM).Visible = False

                ' Labels change with the currency because both subqueries return GAI_TANKA and
                ' GAI_KIN under the TANKA and KIN names for non-yen currencies.
                If FK18Sir.m_SansyoInfo.TUKA_CD = "JPY" Then
                    .Columns(colIdx.TANKA).Label = "単価"
                    .Columns(colIdx.KIN).Label = "金額"
                Else
                    .Columns(colIdx.TANKA).Label = "外貨単価"
                    .Columns(colIdx.KIN).Label = "外貨金額"
                End If
            End With

            '共通ボタン初期設定
            SetNrmCtlProperty()

            'ショートカット設定
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then GoTo PROC_EXIT

            '入力項目表示方法設定（伝票入力機能に依存する項目）
            If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> 0 Then GoTo PROC_EXIT

            'ボタン
            btnSelect.Enabled = False

            RtnCode = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

PROC_EXIT:
        Return RtnCode
    End Function

    ''' <summary>
    ''' Runs after the constructor: fills the header labels, restores widths and window placement,
    ''' sets the default criteria and starts the first search. An Exit Sub after a failed name
    ''' lookup still runs Finally, which disables searching and selecting; a lookup that returned
    ''' Com01Err.Inv leaves no message, so the form simply stays without search.
    ''' </summary>
    Private Sub FRM_FK18_SIR_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim WK_ERRMSG As String = ""
        Dim WK_Setting As String = ""
        Dim WK_SirskNm1 As String = ""
        Dim WK_SirskNm2 As String = ""
        Dim WK_HinNm1 As String = ""
        Dim WK_HinNm2 As String = ""
        Dim FLG_Initialized As Boolean = False

        Try
            lblSirskCd.Text = FK18Sir.m_SansyoInfo.SIRSK_CD
            lblHinCd.Text = FK18Sir.m_SansyoInfo.HIN_CD
            lblTukaCd.Text = FK18Sir.m_SansyoInfo.TUKA_CD
            ' When gunyGAIKOKU_RIYO is 0 the currency code is hidden, though it still filters both
            ' subqueries.
            If gunyGAIKOKU_RIYO = 0 Then
                lblTukaCd_Title.Visible = False
                lblTukaCd.Visible = False
            End If

            '仕入先名称取得
            If GetSirskNm(FK18Sir.m_SansyoInfo.SIRSK_CD, WK_SirskNm1, WK_SirskNm2, WK_ERRMSG) <> 0 Then Exit Sub
            ' The two name parts are joined by one space, so an empty second part leaves a
            ' trailing space.
            lblSirskNm.Text = WK_SirskNm1 & " " & WK_SirskNm2

            '商品名称取得
            If GetHinNm(FK18Sir.m_SansyoInfo.HIN_CD, WK_HinNm1, WK_HinNm2, WK_ERRMSG) <> 0 Then Exit Sub
            lblHinNm.Text = WK_HinNm1 & " " & WK_HinNm2

            '列幅復元
            RestoreColWidth()

            'フォーム位置、サイズ復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", WK_Setting) = 0 AndAlso
                IsNumeric(WK_Setting) Then
                ' A saved Minimized state is not restored; the form is placed right/top as on
                ' first use. Maximized is restored directly, and for any other state the four
                ' saved bounds are applied one by one, each only if numeric, so a missing entry
                ' keeps the designer value.
                Select Case CInt(WK_Setting)
                    Case FormWindowState.Minimized
                        Com09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)

                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized

                    Case Else
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", WK_Setting) = 0 AndAlso
                        IsNumeric(WK_Setting) Then
                            Me.Left = CInt(WK_Setting)
                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", WK_Setting) = 0 AndAlso
                        IsNumeric(WK_Setting) Then
                            Me.Top = CInt(WK_Setting)
                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", WK_Setting) = 0 AndAlso
                        IsNumeric(WK_Setting) Then
                            Me.Width = CInt(WK_Setting)
                        End If

                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", WK_Setting) = 0 AndAlso
                        IsNumeric(WK_Setting) Then
                            Me.Height = CInt(WK_Setting)
                        End If

                End Select
            Else
                ' A missing or non-numeric WindowState entry falls back to the same right/top
                ' placement.
                Com09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
            End If

            chkAllSirsk.Checked = False
            chkTarget_Htu.Checked = True
            chkTarget_Sir.Checked = True
            SearchData()

            ' SearchData handles its own errors, so this flag becomes true even when the first
            ' search fails; it only records that Load reached the search.
            FLG_Initialized = True

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            WK_ERRMSG = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name

        Finally
            ' Only when Load stopped before the first search do the search and select buttons stay
            ' disabled, so neither the button nor F1 can start a search afterwards.
            If Not FLG_Initialized Then
                btnSearch.Enabled = False
                btnSelect.Enabled = False
            End If

            If WK_ERRMSG <> "" Then
                ' The form is shown first so the message appears with the form already visible.
                MyBase.Show()
                MessageBox.Show(WK_ERRMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' SearchData disables the form for the length of a query; this pairs that with the wait cursor
    ''' and progress animation, and re-enabling stops both.
    ''' </summary>
    Private Sub FRM_FK18_SIR_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' F1, F5 and Escape mirror the search, select and cancel buttons and act only while the
    ''' matching button is enabled, so a disabled button also blocks its key; focus moves to the
    ''' button first.
    ''' </summary>
    Private Sub FRM_FK18_SIR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    'KeyDownを完全に無効にする
                    e.Handled = True
                    btnSearch.Focus()
                    SearchData()
                End If

            Case Keys.F5
                If btnSelect.Enabled Then
                    'KeyDownを完全に無効にする
                    e.Handled = True
                    btnSelect.Focus()
                    SelectData()
                End If

            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Disposes the result set, then saves column widths and the window state and bounds; any
    ''' exception is swallowed, so an error here does not stop the form closing.
    ''' </summary>
    Private Sub FRM_FK18_SIR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '列幅保存
            SaveColWidth()

            'フォーム位置、サイズ保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            ' WindowState was stored as its integer value, which Load compares against
            ' FormWindowState members; the bounds are saved whatever the state.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' For a date control with a value, selects two characters starting at offset 4 of its text; an
    ''' empty control is left as is.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    '値がある場合、日付の一部を選択しておく
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Hides only the header labels at once; the supplier filter and the grid's supplier-name
    ''' column change at the next search.
    ''' </summary>
    Private Sub chkAllSirsk_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllSirsk.CheckedChanged
        With chkAllSirsk
            '全仕入先検索時は仕入先コード・名称を非表示
            lblSirskCd.Visible = Not .Checked
            lblSirskNm.Visible = Not .Checked
        End With
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData()
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        ' btnSelect is enabled only after a search returns rows, so double-click and Enter on an
        ' empty grid do nothing.
        If btnSelect.Enabled Then
            SelectData()
        End If
    End Sub

    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        With spd1_Main
            ' Each extent covers a contiguous column range; every visible column in it narrower
            ' than C_DISPCOL_WIDTH_MIN is widened back, e.g. a drag to 2 becomes 5, while hidden
            ' columns keep any width.
            For Each cwcEx As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
                For ii As Integer = cwcEx.FirstColumn To cwcEx.LastColumn
                    With .Columns(ii)
                        If .Visible Then
                            If .Width < C_DISPCOL_WIDTH_MIN Then
                                .Width = C_DISPCOL_WIDTH_MIN
                            End If
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        ' Enter in the grid takes the active row, like the select button.
        If e.KeyCode = Keys.Enter Then
            If btnSelect.Enabled Then
                e.Handled = True
                SelectData()
            End If
        End If
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads ColWidth_&lt;column name&gt; for each visible column and applies it only when numeric
    ''' and at least C_DISPCOL_WIDTH_MIN, e.g. 3 is ignored and 80 applied. It runs after
    ''' MyInitialize, so columns hidden there keep their designer width.
    ''' </summary>
    Private Sub RestoreColWidth()
        Dim wkMsg As String = ""
        Dim wkSetting As String = ""

        Try
            For ii As Integer = 0 To colIdx.ColCnt - 1
                With spd1_Main.Columns(ii)
                    If .Visible Then
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(ii, colIdx).ToString(), wkSetting) = 0 AndAlso
                        IsNumeric(wkSetting) Then
                            If CInt(wkSetting) >= C_DISPCOL_WIDTH_MIN Then
                                .Width = CInt(wkSetting)
                            End If
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf &
                      stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                      vbCrLf & stack.GetFrame(0).GetMethod().Name

        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes every column's width, hidden ones included, under the same ColWidth_&lt;name&gt; keys
    ''' that RestoreColWidth reads, so renaming an enum member orphans its stored width.
    ''' </summary>
    Private Sub SaveColWidth()
        For ii As Integer = 0 To colIdx.ColCnt - 1
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(ii, colIdx).ToString(), CStr(spd1_Main.Columns(ii).Width))
        Next
    End Sub

    ''' <summary>
    ''' 検索条件の「表示対象」選択要否を設定します
    ''' </summary>
    ''' <param name="PI_Enabled">選択要否</param>
    Private Sub ChangeEnabled_Target(ByVal PI_Enabled As Boolean)
        ' Disabling the target panel also paints it in the shared locked colour so the state is
        ' visible.
        With pnlTarget
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    Private Sub SetNrmCtlProperty()
        '全NrmCtlのPropertyを設定


    End Sub

    ''' <summary>
    ''' 全てのショートカットキーを登録します。
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:異常終了</returns>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Registers the form's shortcuts through GcShortcut1; the exclusion list is empty, so no
        ' key is excluded. Returns 0 on success, or -255 with PO_ErrMsg on an exception.
        Dim rtn As Integer = -255
        Dim aryExcludeKeys As New List(Of String)

        Try
            PO_ErrMsg = ""

            aryExcludeKeys.Clear()

            CtlDef.SetShortcuts(Me, GcShortcut1, aryExcludeKeys.ToArray, True)

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 伝票入力機能に依存する項目の表示方法の設定を行います
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:異常終了</returns>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            With spd1_Main
                ' The pack-quantity and case-quantity columns show only when gunyUSE_IRISU_CASE is
                ' Ari; because they are hidden before RestoreColWidth runs, their widths are not
                ' restored either.
                If gunyUSE_IRISU_CASE <> genmKyokaKbn.Ari Then
                    '入数、ケース数列非表示
                    .Columns(colIdx.IRI_SUR).Visible = False
                    .Columns(colIdx.CASE_SUR).Visible = False
                End If
            End With

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 仕入先コードから仕入先名称を取得します
    ''' </summary>
    ''' <param name="PI_SirskCd">仕入先コード</param>
    ''' <param name="PO_SirskNm1">名称１</param>
    ''' <param name="PO_SirskNm2">名称２</param>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns></returns>
    Private Function GetSirskNm(ByVal PI_SirskCd As String, ByRef PO_SirskNm1 As String, ByRef PO_SirskNm2 As String, ByRef PO_ErrMsg As String) As Integer
        ' Reads the two name parts from M42_SIRSK for the code within the current company, with
        ' single quotes doubled in the literals. Returns 0 on success, 15 with no message when
        ' ExecuteAdapter reports Com01Err.Inv, and -255 with PO_ErrMsg for other failures or
        ' exceptions.
        Dim rtn As Integer = -255
        Dim iRet As Com01Def.Com01Err   'ＳＱＬ処理結果格納
        Dim sbSql As New System.Text.StringBuilder
        Dim ds_sirsk As DataSet = Nothing

        Try
            PO_SirskNm1 = ""
            PO_SirskNm2 = ""
            PO_ErrMsg = ""

            '仕入先コードから仕入先名称取得
            With sbSql
                .Length = 0
                .AppendLine("SELECT ")
                .AppendLine(" M42.SIRSK_NM1, M42.SIRSK_NM2 ")
                .AppendLine("FROM ")
                .AppendLine(" M42_SIRSK AS M42 ")
                .AppendLine("WHERE ")
                .AppendLine(" M42.SIRSK_CD = '" & Replace(Trim(PI_SirskCd), "'", "''") & "' AND ")
                .AppendLine(" M42.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            End With
            ds_sirsk = New DataSet()
            iRet = gcnnMain.ExecuteAdapter(sbSql.ToString, ds_sirsk, "")
            If iRet <> 0 Then
                If iRet = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "仕入先マスタの読み込みに失敗しました。"
                End If
                GoTo PROC_EXIT
            End If
            ' Only the first row is read; if the table has no rows, Rows(0) throws and the Catch
            ' returns -255 with the exception text.
            With ds_sirsk.Tables(0).Rows(0)
                PO_SirskNm1 = CStr(.Item("SIRSK_NM1")).Trim
                PO_SirskNm2 = CStr(.Item("SIRSK_NM2")).Trim
            End With

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        Finally
            ' The DataSet is disposed on every path, including the GoTo exit, because leaving the
            ' Try by a jump still runs Finally.
            Try
                If (ds_sirsk IsNot Nothing) Then
                    ds_sirsk.Dispose()
                    ds_sirsk = Nothing
                End If
            Catch ex As Exception
                Exit Try
            End Try
        End Try
PROC_EXIT:
        Return rtn
    End Function

    ''' <summary>
    ''' 商品コードから商品名称を取得します
    ''' </summary>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PO_HinNm">名称１</param>
    ''' <param name="PO_HinNm2">名称２</param>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns></returns>
    Private Function GetHinNm(ByVal PI_HinCd As String, ByRef PO_HinNm As String, ByRef PO_HinNm2 As String, ByRef PO_ErrMsg As String) As Integer
        ' Same pattern as GetSirskNm against M52_HIN: 0 on success, 15 with no message on
        ' Com01Err.Inv, and -255 otherwise.
        Dim rtn As Integer = -255
        Dim iRet As Com01Def.Com01Err   'ＳＱＬ処理結果格納
        Dim sbSql As New System.Text.StringBuilder
        Dim ds_h As DataSet = Nothing

        Try
            PO_HinNm = ""
            PO_HinNm2 = ""
            PO_ErrMsg = ""

            '取得
            With sbSql
                .Length = 0
                .AppendLine("SELECT ")
                .AppendLine(" M52.HIN_NM, M52.HIN_NM2 ")
                .AppendLine("FROM ")
                .AppendLine(" M52_HIN AS M52 ")
                .AppendLine("WHERE ")
                .AppendLine(" M52.HIN_CD = '" & Replace(Trim(PI_HinCd), "'", "''") & "' AND ")
                .AppendLine(" M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            End With
            ds_h = New DataSet()
            iRet = gcnnMain.ExecuteAdapter(sbSql.ToString, ds_h, "")
            If iRet <> 0 Then
                If iRet = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                End If
                GoTo PROC_EXIT
            End If
            ' As in GetSirskNm, only the first row is read, and an empty table throws into the
            ' Catch.
            With ds_h.Tables(0).Rows(0)
                PO_HinNm = CStr(.Item("HIN_NM")).Trim
                PO_HinNm2 = CStr(.Item("HIN_NM2")).Trim
            End With

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        Finally
            Try
                If (ds_h IsNot Nothing) Then
                    ds_h.Dispose()
                    ds_h = Nothing
                End If
            Catch ex As Exception
                Exit Try
            End Try
        End Try

PROC_EXIT:
        Return rtn
    End Function

    ''' <summary>
    ''' 検索条件エラーチェック処理
    ''' </summary>
    ''' <param name="PO_FocusCtl">エラー時にフォーカスを設定するコントロール</param>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns>エラーがあった場合には -1</returns>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the criteria pass, or -255 with a message and a control to focus.
        Dim rtn As Integer = -255

        Try
            '戻り値に異常を設定
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' The only rule: at least one of the order and purchase targets must be on, with focus
            ' sent to the purchase checkbox otherwise. This guarantees MakeSqlRead always has a
            ' subquery to use.
            If Not chkTarget_Htu.Checked AndAlso
                Not chkTarget_Sir.Checked Then
                PO_ErrMsg = "表示対象が全てOFFだと該当するデータはありません。"
                PO_FocusCtl = chkTarget_Sir
                GoTo PROC_EXIT
            End If

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                                vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

PROC_EXIT:
        Return rtn
    End Function

    ''' <summary>
    ''' 検索ボタンを押下されたときの処理
    ''' </summary>
    Private Sub SearchData()
        Dim wkERRMSG As String = ""
        Dim wkControl As Control = Nothing
        Dim bFlg As Boolean = False

        Try
            ' Disabling the form fires EnabledChanged to start the wait display; it stays disabled
            ' until RunWorkerCompleted, or until Finally below if the worker never started.
            Me.Enabled = False

            ' 前回の検索結果をクリア 
            spd1_Main.RowCount = 0

            '検索条件エラーチェック
            If ErrCheck_Joken(wkControl, wkERRMSG) <> 0 Then
                Exit Try
            End If

            '検索条件に合致するデータ抽出SQL作成
            If MakeSqlRead(m_sSql, wkERRMSG) <> 0 Then Exit Try
            'メモリ解放
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            ' DoWork fills m_ds in place, so a fresh empty DataSet must exist before the worker
            ' starts; the old one is disposed first.
            m_ds = New DataSet()

            ' Starts DoWork on a background thread; binding and re-enabling happen in
            ' RunWorkerCompleted back on the UI thread.
            bgwKnsk.RunWorkerAsync()

            ' Set only once the worker has started, so Finally leaves the form disabled and shows
            ' no message, handing both to RunWorkerCompleted.
            bFlg = True

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            wkERRMSG = ex.Message & vbCrLf & vbCrLf &
                       stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                       vbCrLf & stack.GetFrame(0).GetMethod().Name
        Finally
            ' Reached when the search failed before the worker started: results are cleared, the
            ' form re-enabled, focus moved to the failing criterion and the message shown.
            If Not bFlg Then
                '起動時の検索エラー時等
                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                    Exit Try
                End Try

                Me.Enabled = True

                'エラー時はフォーカスをセット
                Try
                    If wkControl IsNot Nothing Then
                        If wkControl.Enabled Then wkControl.Focus()
                    End If
                    wkControl = Nothing
                Catch ex As Exception
                    Exit Try
                End Try

                If wkERRMSG <> "" Then
                    MessageBox.Show(wkERRMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' データ検索のためのＳＱＬ文を作成します。
    ''' </summary>
    ''' <param name="PO_Sql">(OUT)作成したSELECT文</param>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns>エラーがあった場合には -1</returns>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds each checked subquery, combines them, and wraps the result in an outer query that
        ' keeps the newest 100 lines. Returns 0 on success, or -255 with PO_ErrMsg.
        Dim rtn As Integer = -255
        Dim sbSql As New System.Text.StringBuilder
        Dim sqlHtu As String = ""
        Dim sqlSir As String = ""
        Dim sqlUnion As String = ""

        Try
            PO_Sql = ""

            PO_ErrMsg = ""

            '発注データサブクエリ作成
            If chkTarget_Htu.Checked Then
                If MakeSqlRead_HtuData(sqlHtu, PO_ErrMsg) <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '仕入データサブクエリ作成
            If chkTarget_Sir.Checked Then
                If MakeSqlRead_SirData(sqlSir, PO_ErrMsg) <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '発注、仕入ともに検索対象の場合は２つのサブクエリを UNION ALL する
            If sqlHtu <> "" And sqlSir <> "" Then
                With sbSql
                    .Length = 0
                    .AppendLine("( ")
                    .AppendLine(sqlHtu)
                    .AppendLine(") ")
                    .AppendLine("UNION ALL ")
                    .AppendLine("( ")
                    .AppendLine(sqlSir)
                    .AppendLine(") ")
                    sqlUnion = .ToString()
                End With
            ElseIf sqlHtu <> "" Then
                sqlUnion = sqlHtu
            Else
                sqlUnion = sqlSir
            End If

            '前後サブクエリ作成
            With sbSql
                .Length = 0
                ' TOP 100 is applied after the ordering below, so the newest 100 lines across both
                ' sources are kept.
                .AppendLine("SELECT TOP 100 ")
                .AppendLine(" HTU_SIR.* ")
                .AppendLine("FROM ")
                .AppendLine(" ( ")
                .AppendLine(sqlUnion)
                .AppendLine(" ) AS HTU_SIR ")
                ' Newest first by DEN_YMD, with order number, slip number and MNT_YMD breaking
                ' ties; these names refer to the derived table, which is why both subqueries
                ' select DEN_NO and MNT_YMD though the grid shows neither.
                .AppendLine("ORDER BY ")
                .AppendLine(" HTU_SIR.DEN_YMD DESC, HTU_SIR.HTU_NO DESC, ")
                .AppendLine(" HTU_SIR.DEN_NO DESC, HTU_SIR.MNT_YMD DESC ")

                PO_Sql = .ToString()

            End With

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

PROC_EXIT:
        Return rtn
    End Function

    ''' <summary>
    ''' 発注データからの検索サブクエリ作成
    ''' </summary>
    ''' <param name="PO_Sql">(OUT)SELECT文</param>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns>エラーがあった場合には -1</returns>
    Private Function MakeSqlRead_HtuData(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        ' Order lines: the D21 header joined to D22 detail on company and HDATA_NO, limited to
        ' this currency, item, company, the listed DENKU_CD values and, unless all suppliers are
        ' checked, this supplier.
        Dim rtn As Integer = -255
        Dim sbSql As New System.Text.StringBuilder

        Try
            PO_Sql = ""

            PO_ErrMsg = ""

            '発注←発注ヘッダーTBL発注明細TBL
            With sbSql
                .Length = 0
                .AppendLine("SELECT ")
                .AppendLine(" '発注' AS DENPYO_TYPE, ")
                .AppendLine(" D21.DEN_YMD, ")
                ' Formats the eight-character DEN_YMD as characters 1-4, 5-6 and 7-8 joined by
                ' slashes for DEN_YMD_Dsp.
                .AppendLine(" (SUBSTRING(D21.DEN_YMD, 1, 4) + '/' + ")
                .AppendLine("  SUBSTRING(D21.DEN_YMD, 5, 2) + '/' + ")
                .AppendLine("  SUBSTRING(D21.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
                .AppendLine(" D21.HDATA_NO, ")
                .AppendLine(" D21.HTU_NO, ")
                ' Order lines have no slip number, so DEN_NO is 0 for sorting and DEN_NO_Dsp is
                ' nine spaces, keeping the columns in step with the purchase subquery.
                .AppendLine(" 0 AS DEN_NO, ")
                .AppendLine(" SPACE(9) AS DEN_NO_Dsp, ")
                .AppendLine(" D21.TAX_PROC_FL, ")
                ' TAX_PROC_FL 2 displays 内; any other value, NULL included, falls to ELSE and
                ' displays 外.
                .AppendLine(" (CASE D21.TAX_PROC_FL ")
                .AppendLine("   WHEN " & CStr(2) & " THEN '内' ")
                .AppendLine("   ELSE '外' ")
                .AppendLine("  END) AS ZEI_KBN_Dsp, ")
                .AppendLine(" D22.IRI_SUR, ")
                .AppendLine(" D22.CASE_SUR, ")
                .AppendLine(" D22.SUR, ")
                .AppendLine(" D22.JUR, ")
                .AppendLine(" D22.G_TANKA_FL, ")
                ' Non-yen currencies read the foreign-currency price and amount but alias them as
                ' TANKA and KIN, so grid binding and SelectData need no currency check.
                If FK18Sir.m_SansyoInfo.TUKA_CD = "JPY" Then
                    .AppendLine(" D22.TANKA, ")
                    .AppendLine(" D22.KIN, ")
                Else
                    .AppendLine(" D22.GAI_TANKA AS TANKA, ")
                    .AppendLine(" D22.GAI_KIN AS KIN, ")
                End If
                .AppendLine(" D21.JDATA_NO, ")
                .AppendLine(" D21.JYU_NO, ")
                .AppendLine(" D21.SIRSK_NM1 + ' ' + D21.SIRSK_NM2 AS SIRSK_NM, ")
                .AppendLine(" D21.CHOKUSO_NM1, ")
                .AppendLine(" D22.MNT_YMD ")
                .AppendLine("FROM ")
                .AppendLine(" D21_HTU_HD AS D21 ")
                .AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
                .AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ")
                .AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ")
                .AppendLine("WHERE ")
                ' Omitted when all suppliers are searched; each condition ends with AND and the
                ' company condition closes the WHERE clause, so that one must stay last.
                If Not chkAllSirsk.Checked Then
                    '仕入先固定検索
                    .AppendLine(" D21.SIRSK_CD = '" & Replace(FK18Sir.m_SansyoInfo.SIRSK_CD.Trim, "'", "''") & "' AND ")
                End If
                ' Currency and item are always filtered, so the history covers only prices in this
                ' currency for this item.
                .AppendLine(" D21.TUKA_CD = '" & Replace(FK18Sir.m_SansyoInfo.TUKA_CD.Trim, "'", "''") & "' AND ")
                .AppendLine(" D22.HIN_CD = '" & Replace(FK18Sir.m_SansyoInfo.HIN_CD.Trim, "'", "''") & "' AND ")
                .AppendLine(" D22.DENKU_CD IN ('010', '020', '030') AND ")
                .AppendLine(" D21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
                PO_Sql = .ToString()
            End With

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 仕入データからの検索サブクエリ作成
    ''' </summary>
    ''' <param name="PO_Sql">(OUT)SELECT文</param>
    ''' <param name="PO_ErrMsg">返されるエラー メッセージ。</param>
    ''' <returns>エラーがあった場合には -1</returns>
    Private Function MakeSqlRead_SirData(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        ' Purchase lines: the D31 header joined to D32 detail on company and DATA_NO, with the
        ' same filters as the order subquery but its own DENKU_CD values.
        Dim rtn As Integer = -255
        Dim sbSql As New System.Text.StringBuilder

        Try
            PO_Sql = ""

            PO_ErrMsg = ""

            '仕入←仕入ヘッダーTBL仕入明細TBL
            With sbSql
                .Length = 0
                .AppendLine("SELECT ")
                .AppendLine(" '仕入' AS DENPYO_TYPE, ")
                .AppendLine(" D31.DEN_YMD, ")
                .AppendLine(" (SUBSTRING(D31.DEN_YMD, 1, 4) + '/' + ")
                .AppendLine("  SUBSTRING(D31.DEN_YMD, 5, 2) + '/' + ")
                .AppendLine("  SUBSTRING(D31.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
                .AppendLine(" D32.HDATA_NO, ")
                ' A purchase line with no order number shows nine spaces, the same width as the
                ' blank slip number on order lines.
                .AppendLine(" ISNULL(D32.HTU_NO, SPACE(" & CStr(9) & ")) AS HTU_NO, ")
                .AppendLine(" D31.DEN_NO, ")
                ' The slip number is kept numeric for sorting and also cast to text for display.
                .AppendLine(" CAST(D31.DEN_NO AS varchar(9)) AS DEN_NO_Dsp, ")
                .AppendLine(" D31.TAX_PROC_FL, ")
                .AppendLine(" (CASE D31.TAX_PROC_FL ")
                .AppendLine("   WHEN " & CStr(2) & " THEN '内' ")
                .AppendLine("   ELSE '外' ")
                .AppendLine("  END) AS ZEI_KBN_Dsp, ")
                .AppendLine(" D32.IRI_SUR, ")
                .AppendLine(" D32.CASE_SUR, ")
                .AppendLine(" D32.SUR, ")
                .AppendLine(" D32.JUR, ")
                .AppendLine(" D32.G_TANKA_FL, ")
                ' Same currency aliasing as the order subquery; the two must stay in step or the
                ' UNION columns diverge.
                If FK18Sir.m_SansyoInfo.TUKA_CD = "JPY" Then
                    .AppendLine(" D32.TANKA, ")
                    .AppendLine(" D32.KIN, ")
                Else
                    .AppendLine(" D32.GAI_TANKA AS TANKA, ")
                    .AppendLine(" D32.GAI_KIN AS KIN, ")
                End If
                .AppendLine(" D32.JDATA_NO, ")
                .AppendLine(" D32.JYU_NO, ")
                .AppendLine(" D31.SIRSK_NM1 + ' ' + D31.SIRSK_NM2 AS SIRSK_NM, ")
                .AppendLine(" D31.CHOKUSO_NM1, ")
                .AppendLine(" D32.MNT_YMD ")
                .AppendLine("FROM ")
                .AppendLine(" D31_SIR_HD AS D31 ")
                .AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
                .AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
                .AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
                .AppendLine("WHERE ")
                If Not chkAllSirsk.Checked Then
                    '仕入先固定検索
                    .AppendLine(" D31.SIRSK_CD = '" & Replace(FK18Sir.m_SansyoInfo.SIRSK_CD.Trim, "'", "''") & "' AND ")
                End If
                .AppendLine(" D31.TUKA_CD = '" & Replace(FK18Sir.m_SansyoInfo.TUKA_CD.Trim, "'", "''") & "' AND ")
                .AppendLine(" D32.HIN_CD = '" & Replace(FK18Sir.m_SansyoInfo.HIN_CD.Trim, "'", "''") & "' AND ")
                .AppendLine(" D32.DENKU_CD IN ('110', '120', '130') AND ")
                .AppendLine(" D31.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

                PO_Sql = .ToString()
            End With

            rtn = 0

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 選択データで発注単価採用処理
    ''' </summary>
    Private Sub SelectData()
        Dim WK_ERRMSG As String = ""            'エラーメッセージ格納

        Try
            ' Does nothing, with no message, when there are no results or no active row.
            If m_ds Is Nothing OrElse
                    m_ds.Tables.Count = 0 OrElse
                    m_ds.Tables(0).Rows.Count = 0 OrElse
                    spd1_Main.ActiveRowIndex < 0 Then
                Exit Try
            End If

            With FK18Sir.m_SansyoInfo
                ' IsSelected, SelTanka and SelGTankaFl are the result handed back through the
                ' shared structure, set here just before the form closes.
                .IsSelected = True
                ' The grid's active row index is used directly as the DataTable row index, so the
                ' grid rows must stay in the table's order. TANKA holds the foreign-currency price
                ' for non-yen currencies; a NULL makes CDec throw, and the error is shown instead
                ' of closing.
                .SelTanka = CDec(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("TANKA"))
                .SelGTankaFl = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex)("G_TANKA_FL")).Trim
            End With

            Me.Close()

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            WK_ERRMSG = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name

        Finally
            If WK_ERRMSG <> "" Then
                MessageBox.Show(WK_ERRMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgwKnsk_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKnsk.DoWork

        Try
            ' Result starts as Com01Err.Err and is raised only for Ok or Inv; exceptions are
            ' caught here, so the completed handler gets a Result rather than e.Error.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""

            ' Fills the shared m_ds from m_sSql; Inv passes through as a non-error result, so the
            ' completed handler binds whatever m_ds holds.
            Select Case gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
            End Select

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf &
                          stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                          vbCrLf & stack.GetFrame(0).GetMethod().Name
        End Try

    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged

    End Sub

    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim wkERRMSG As String = ""
        Dim bFlg As Boolean = False


        Try
            ' Treats -255 as failure; any other result, Inv included, goes on to bind m_ds, so a
            ' search with no lines shows an empty grid without a message.
            If CInt(e.Result) = -255 Then
                If m_sBgErrMsg <> "" Then
                    wkERRMSG = m_sBgErrMsg
                Else
                    wkERRMSG = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

            With spd1_Main
                'データグリッドにデータを転送
                .DataSource = m_ds
                '初期選択
                .SetActiveCell(0, colIdx.TANKA)

                ' Row 0 of the TANKA column has just been made active; the supplier-name column
                ' appears only for an all-supplier search, where lines may come from different
                ' suppliers.
                If chkAllSirsk.Checked Then
                    .Columns(colIdx.SIRSK_NM).Visible = True
                Else
                    .Columns(colIdx.SIRSK_NM).Visible = False
                End If

                ' RowCount follows the bound table, so select by button, F5, Enter or double-click
                ' is possible only with at least one line.
                btnSelect.Enabled = spd1_Main.RowCount > 0 '(発注or仕入の取得が1件以上ある場合に採用可能）
            End With

            bFlg = True

        Catch ex As Exception
            Dim stack As New StackTrace(0)
            wkERRMSG = ex.Message & vbCrLf & vbCrLf &
                        stack.GetFrame(0).GetMethod().ReflectedType.ToString() &
                        vbCrLf & stack.GetFrame(0).GetMethod().Name

        Finally
            Try
                ' After a failed search the grid, result set and SQL are cleared, so SelectData
                ' finds nothing to take.
                If Not bFlg Then
                    '起動時の検索エラー時等
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                End If
            Catch ex As Exception
                Exit Try
            End Try

            ' Re-enabling stops the wait display through EnabledChanged; Show makes the form
            ' visible before focus is set and any message appears.
            Me.Enabled = True
            MyBase.Show()

            'フォーカス設定
            Try
                ' With rows, focus goes to the grid; with none, to the next tab-order control
                ' after pnlJoken1, so the user can change the criteria.
                If (spd1_Main.RowCount > 0) Then
                    spd1.Focus()
                Else
                    'データ件数が０件の場合検索条件にフォーカス移動
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception
                Exit Try
            End Try

            If wkERRMSG <> "" Then
                MessageBox.Show(wkERRMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
