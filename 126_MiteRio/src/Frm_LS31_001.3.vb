' Builds the search results of a ledger screen in a FarPoint Spread control, one sheet per
' supplier code. btnSearch_Click runs the steps in order: FncErrCheck, SetSpdDefine,
' GetDaityoData, then ShowData_S or ShowData_T depending on chkSirsk_Out. btnSyosai_Click reruns
' that search after its dialog closes with OK. Sheet 0 is the template: SetSpdDefine sets its
' styles and column visibility, and ShowData_T clones it for each supplier sheet. State is shared
' through m_Joken (criteria), m_ds and m_dsZan (loaded tables), m_sirKei and m_denKei (running
' totals) and m_frmSyori (progress form, whose cancel flag is checked between steps).
Imports MiteRio.FK01
Imports MiteRio.MDL_LS31_001
Imports MiteRio.MDL_LS31_Main

Imports FarPoint.Win.Spread

Partial Public Class FRM_LS31_001
    Inherits MiteRio.FRM_COM01_001

    '================================================================================================
    'スプレッド定義
    '================================================================================================

    '================================================================================================
    'データ領域定義
    '================================================================================================


#Region " メソッド宣言 "
    ''' <summary>
    ''' Prepares sheet 0, the template that later supplier sheets are copied from, so it runs on
    ''' every search before any sheet is cloned. Returns 0 on success and -255 if a style call fails
    ''' or an exception occurs. Any text left in strEM is shown in Finally.
    ''' </summary>
    Private Overloads Function SetSpdDefine() As Integer
        Dim strEM As String = ""    'エラーメッセージ
        Dim nRtn As Integer = -255
        Try
            '----------------------------------------------------------------
            'スプレッド設定
            '----------------------------------------------------------------
            'シートタブの表示位置
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'スプレッドの行選択表示を行う
            Call SpdComm.SetFocusIndicator(spdMain)
            '仕入先コード入力制限
            Call SpdComm.ChangeInputmap(spdMain)
            'スプレッドのセル参照スタイルをR1C1形式にする
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            'スプレッドのオペレーションモードを設定する
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            '行ヘッダを非表示にする
            spdMain.Sheets(0).RowHeader.Visible = False
            '一応ノート編集を支持しとく
            spdMain.Sheets(0).AllowNoteEdit = False

            '全体共通事項
            '文字列のスタイルを設定
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strEM, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' Each named style must be registered before cells can refer to it by name. A non-zero
            ' result from the helper stops the remaining setup, and the function returns -255.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strEM, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strEM, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            '金額(負記号表示設定)
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strEM, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' These three currency styles differ only in decimal places, which come from
            ' gKetaTANKA_SYOSU_DISP, gKetaSUR_SYOSU_DISP and gKetaJUR_SYOSU_DISP. The value range
            ' is ±99999999999999 for every style.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strEM, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strEM, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strEM, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            '-----------------------------------------------------
            'カラム
            '規格タイトル
            spdMain.Sheets(0).ColumnHeader.Cells(0, 3).Text = gstrKIKAKU_TITLE

            '------------------------------------------------------
            ' 消込額は表示しない（非表示）とする
            spdMain.Sheets(0).Columns(C_DSN_COLS_KESIARI).Visible = False '消込額を非表示
            '残額非表示
            spdMain.Sheets(0).Columns(16).Visible = False

            ' Column 12 is hidden only when gunyUSE_SHA_KESI equals Nasi. Because the template is
            ' reset on each search, the column is visible again in every other case.
            If gunyUSE_SHA_KESI = FKDef.genmKyokaKbn.Nasi Then
                spdMain.Sheets(0).Columns(12).Visible = False
            End If

            '仕入先計の項目欄非表示
            If chkSirsk_Out.Checked = True Then
                spdMain.Sheets(0).Columns(11).Visible = False
                '掛なし・前払ありの場合は項目列を表示
            ElseIf chkKaiKake.Checked = False AndAlso chkMaeHarai.Checked = True Then
                spdMain.Sheets(0).Columns(11).Visible = True
                '掛あり・前払なしの場合は項目列を表示
            ElseIf chkKaiKake.Checked = True AndAlso chkMaeHarai.Checked = False Then
                spdMain.Sheets(0).Columns(11).Visible = True
                '現金のみの場合は項目列を非表示
            ElseIf chkKaiKake.Checked = False AndAlso chkMaeHarai.Checked = False AndAlso chkGenKin.Checked = True Then
                spdMain.Sheets(0).Columns(11).Visible = False
            Else
                spdMain.Sheets(0).Columns(11).Visible = True
            End If


            ' Reached only if every style call succeeded, so nRtn stays -255 on any early Exit
            ' Try.
            nRtn = 0
        Catch exp As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and method after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strEM = exp.Message & ControlChars.NewLine & ControlChars.NewLine & _
               sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & _
               sf.GetMethod().Name
        Finally
            ' Parsed as (strEM = "") = False, which means the message box appears only when strEM
            ' holds text.
            If strEM = "" = False Then
                MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    '========================================================================================
    '関数名 : btnSyosai_Click()
    '処理説明 : 
    '引数 : sender：呼び出し元インスタンス
    '       e：イベント発生時のデータを格納している引数
    '戻り値 : 
    '========================================================================================
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        ' Opens the detail dialog modally. Only an OK result triggers a fresh search from the top;
        ' Cancel or closing the dialog leaves the current results unchanged.
        Dim strEM As String = ""    'エラーメッセージ

        Dim frmSyosai As FRM_LS31_002 = Nothing

        Try
            ' The dialog is created inside Try so that Finally can dispose it even when ShowDialog
            ' or the search throws.
            frmSyosai = New FRM_LS31_002
            If frmSyosai.ShowDialog(Me) <> DialogResult.OK Then Exit Try

            '再検索（トップから表示を行う塩梅で）
            Call btnSearch_Click(Nothing, Nothing)
        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strEM = exp.Message & ControlChars.NewLine & ControlChars.NewLine & _
               sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & _
               sf.GetMethod().Name
            ' Re-enables the form and resets the cursor, in case the exception left them in the
            ' busy state.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strEM = "" = False Then
                MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not (frmSyosai Is Nothing) Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try
    End Sub


    '========================================================================================
    '関数名 : btnSearch_Click()
    '処理説明 : 
    '引数 : sender：呼び出し元インスタンス
    '       e：イベント発生時のデータを格納している引数
    '戻り値 : 
    '========================================================================================
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Runs the whole search: validate, log, reset the sheets, load data, render it, then
        ' switch to display mode. The form is disabled with a wait cursor for the whole run.
        ' Finally always re-enables it and closes any progress form still open.
        Dim strEM As String = ""    'エラーメッセージ
        Dim hWnd As IntPtr          'ウィンドウハンドル

        Dim si As Integer

        Try
            ' Disabling the form blocks a second click while DoEvents is pumping messages during
            ' the long load.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then Exit Try

            '検索時処理
            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                             ", 支払先コード: " & txtSihskCdFr.Text & " ～ " & txtSihskCdTo.Text)

            'スプレッドの初期化(見出し)
            If SetSpdDefine() <> 0 Then Exit Try

            'スプレッドの初期化
            spdMain.Visible = False

            '行数を初期化
            spdMain.Sheets(0).RowCount = 0

            '２シート目以降を削除
            For si = 1 To spdMain.Sheets.Count - 1
                ' The upper bound is evaluated once, so the loop runs Count-1 times. Each
                ' RemoveAt(1) removes the sheet that slid into index 1. Example: with 4 sheets,
                ' the loop runs 3 times and leaves only sheet 0, the template.
                spdMain.Sheets.RemoveAt(1)
            Next

            '進捗表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' The progress form is stored in m_frmSyori so that GetDaityoData and ShowData_T can
            ' update it and check its cancel flag.
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If GetDaityoData() < 0 Then Exit Try


            ' chkSirsk_Out picks the rendering path. It must match the choice GetDaityoData made
            ' when it loaded the data, because that method reads the same checkbox into
            ' m_Joken.chkSirsk_Out.
            If (chkSirsk_Out.Checked = False) Then
                '3.1.0.13(2)対応
                '3.1.0.13(3)(1)一覧表示条件判定
                '表示処理
                If ShowData_S() < 0 Then Exit Try
            Else
                '表示処理
                If ShowData_T() < 0 Then Exit Try
            End If


            '----------------------------------------------------------------
            'アクティブシートの先頭列にアクティブセルを移動する
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                ' ShowData_T makes sheet 1 active when it created at least one supplier sheet.
                ' These four calls first scroll so the top-left cell is visible, then place the
                ' active cell at (0,0) without scrolling further.
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                ' When no supplier sheet was added, or the active sheet is empty, sheet 0 is shown
                ' again and selected so that the control is not left on a hidden or blank sheet.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            hWnd = Me.Handle
            FK01_FncToTopGamen(hWnd, strEM)

            'メッセージを閉じる
            m_frmSyori.Close()
            ' Clearing m_frmSyori on the success path stops Finally from closing the progress form
            ' a second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'モードの入れ替え
            SubChangeMode(MyMode.Hyoji)


        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strEM = exp.Message & ControlChars.NewLine & ControlChars.NewLine & _
               sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & _
               sf.GetMethod().Name
        Finally

            ' This block runs only when an early exit or an exception left the progress form open.
            ' Errors while closing it are swallowed so that the form is still re-enabled and the
            ' original message is still shown.
            Try
                If Not m_frmSyori Is Nothing Then
                    'トップ画面に戻す
                    hWnd = Me.Handle
                    FK01_FncToTopGamen(hWnd, "")

                    'メッセージを閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex2 As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strEM = "" = False Then
                MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region " 内部関数宣言 "

    '========================================================================================
    '関数名 : FncErrCheck()
    '処理説明 : 
    '引数 : 
    '戻り値 : 
    '========================================================================================
    Private Function FncErrCheck() As Integer
        ' Checks the search criteria in a fixed order and stops at the first failure. It focuses
        ' the failing control, shows the message, and returns -255; it returns 0 only when every
        ' check passes.
        Dim strEM As String = ""    'エラーメッセージ
        Dim nRtn As Integer = -255

        Try
            '期間From
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strEM = "期間を指定してください"
                '期間To
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strEM = "期間を指定してください"
                '期間From、To逆転チェック
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strEM = "期間の範囲指定が不正です"
                '仕入先From、To逆転チェック
            ElseIf Trim(txtSirskCdFr.Text) <> "" And Trim(txtSirskCdTo.Text) <> "" AndAlso txtSirskCdFr.Text > txtSirskCdTo.Text Then
                Me.ActiveControl = txtSirskCdFr
                strEM = "仕入先の範囲指定が不正です"
                '支払先From、To逆転チェック
            ElseIf Trim(txtSihskCdFr.Text) <> "" And Trim(txtSihskCdTo.Text) <> "" AndAlso txtSihskCdFr.Text > txtSihskCdTo.Text Then
                Me.ActiveControl = txtSihskCdFr
                strEM = "支払先の範囲指定が不正です"
            ElseIf chkGenKin.Checked = False AndAlso _
                chkKaiKake.Checked = False AndAlso _
                chkMaeHarai.Checked = False Then
                ' At least one of the cash, payable and prepaid boxes must be on. GetDaityoData's
                ' target choice relies on this, treating the all-unchecked case as All.
                Me.ActiveControl = chkKaiKake
                strEM = "対象を１つ以上選択してください"
            Else
                nRtn = 0
                Exit Try
            End If

            ' The caller disabled the form. It is re-enabled here so that the message box and the
            ' focused control can be used. strEM is cleared afterwards so Finally does not show
            ' the same message twice.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strEM = ""
        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strEM = exp.Message & ControlChars.NewLine & ControlChars.NewLine & _
               sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & _
               sf.GetMethod().Name
        Finally
            If strEM = "" = False Then
                MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Copies the criteria into m_Joken, loads the ledger rows into m_ds and the supplier balance
    ''' list into m_dsZan, and sets a primary key on the ledger rows. In Meisai mode it also marks
    ''' the last row of each slip. Returns -255 on a query error, on cancel, or when the balance
    ''' list is empty.
    ''' </summary>
    Private Function GetDaityoData() As Integer
        Dim strEM As String = ""    'エラーメッセージ
        Dim nRtn As Integer = -255

        Try
            'データ集計
            '集計条件を設定
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.SihskCdFr = Trim(txtSihskCdFr.Text)
            m_Joken.SihskCdTo = Trim(txtSihskCdTo.Text)
            ' The supplier code range is stored only when chkSirsk_Out is on. Otherwise m_Joken
            ' keeps whatever range it already held.
            If (chkSirsk_Out.Checked = True) Then
                m_Joken.SirskCdFr = Trim(txtSirskCdFr.Text)
                m_Joken.SirskCdTo = Trim(txtSirskCdTo.Text)
            End If
            m_Joken.GenkinSir = chkGenKin.Checked
            m_Joken.KaikakeSir = chkKaiKake.Checked
            m_Joken.MaeHaraiSir = chkMaeHarai.Checked
            m_Joken.chkSirsk_Out = chkSirsk_Out.Checked
            m_Joken.SirJigyouCd = cboSirJigyou.SelectedItem.Tag
            m_Joken.ZeiSyutuHou = cboZeiSyutuHou.SelectedIndex
            ' Maps the checkboxes to Taisyo. Payable plus prepaid gives All, prepaid only gives
            ' Mae, and payable only gives Kai. When neither is checked (cash only, since
            ' FncErrCheck requires one box), the result is All. The inner checks on the second
            ' branch can only reach Kai.
            If chkMaeHarai.Checked Then
                If chkKaiKake.Checked Then m_Joken.Taisyo = Taisyo.All Else m_Joken.Taisyo = Taisyo.Mae
            ElseIf chkKaiKake.Checked Then
                If chkMaeHarai.Checked Then m_Joken.Taisyo = Taisyo.All Else m_Joken.Taisyo = Taisyo.Kai
            Else
                m_Joken.Taisyo = Taisyo.All
            End If
            'データ取得（ＤＢ）
            m_frmSyori.SetBarValue(2, 0, 0)
            ' The previous search's datasets are disposed before new ones are built, so each
            ' search starts from fresh tables.
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            If (m_Joken.chkSirsk_Out = True) Then
                m_ds = New DataSet
                '3.1.0.13(2)対応
                '3.1.0.13(3)(2)表示データ取得
                If GetData_T(m_ds, strEM) < 0 Then Exit Try
            Else
                m_ds = New DataSet
                '3.1.0.13(2)(3)(2)表示データ取得
                If GetData_S(m_ds, strEM) < 0 Then Exit Try
            End If

            'キーを設定
            '項　　　　目	桁数	備      考
            'データ種別	1桁	データ種別を区別するためのコード
            '伝票NO（0～9999999999）	10桁
            '･仕入データの場合はデータ種別「1」＋仕入電票ID（7桁）＋仕入行番号(2桁)
            '･仕入返品データの場合はデータ種別「1」＋仕入返品ID（7桁）＋仕入返品行番号(2桁)
            '･仕入消込データの場合はデータ種別「1」＋仕入消込ID（7桁）＋仕入消込行番号(2桁)
            '･仕入打消データの場合はデータ種別「1」＋仕入打消ID（7桁）＋仕入打消行番号(2桁)
            '･仮勘定・預り金消込データの場合はデータ種別「1」＋仮勘定・預り金消込ID（7桁）＋仮勘定・預り金消込行番号（2桁）
            '･仮勘定・預り金打消データの場合はデータ種別「1」＋仮勘定・預り金打消ID（7桁）＋仮勘定・預り金打消行番号(2桁)
            '･期首残データの場合はデータ種別「0」＋初期残高の行番号（2桁）
            m_ds.Tables(0).PrimaryKey = New DataColumn() {m_ds.Tables(0).Columns("DATA_TYPE"), _
                                                          m_ds.Tables(0).Columns("DATA_NO"), _
                                                          m_ds.Tables(0).Columns("LINE_NO")}

            '進捗表示
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a Cancel click before CancelClicked is read.
            ' Cancelling reports a message and returns -255.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then strEM = "処理を中止しました。" : Exit Try

            '残数取得
            If Not (m_dsZan Is Nothing) Then
                m_dsZan.Dispose()
                m_dsZan = Nothing
            End If

            '3.1.0.13(3)集計条件指定対応（残数取得）
            If (m_Joken.chkSirsk_Out = True) Then
                m_dsZan = New DataSet
                If GetSirsk(m_dsZan, strEM) < 0 Then Exit Try
            Else
                m_dsZan = New DataSet

                If GetZandaka_S(m_dsZan, strEM) < 0 Then Exit Try
            End If

            ' An empty supplier or balance list ends the search with a no-results message. Ledger
            ' rows alone are not enough, because ShowData_T iterates over this table.
            If m_dsZan.Tables(0).Rows.Count = 0 Then
                strEM = "集計結果は０件でした。" : Exit Try
            End If

            '進捗表示
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then strEM = "処理を中止しました。" : Exit Try

            '伝票計のソートキーを設定
            If m_Joken.DenKei = DenpyoKei.Meisai Then
                Dim dt As DataTable
                dt = m_ds.Tables(0)
                dt.Columns.Add(New DataColumn("LAST_LINE", System.Type.GetType("System.String")))

                If dt.Rows.Count <> 0 Then
                    Dim ri As Integer
                    For ri = 1 To dt.Rows.Count - 1
                        If (CStr(dt.Rows(ri - 1)("SIRSK_CD")) = CStr(dt.Rows(ri)("SIRSK_CD")) And _
                            CInt(dt.Rows(ri - 1)("DATA_TYPE")) = CInt(dt.Rows(ri)("DATA_TYPE")) And _
                            CInt(dt.Rows(ri - 1)("DATA_NO")) = CInt(dt.Rows(ri)("DATA_NO"))) Then
                            dt.Rows(ri - 1)("LAST_LINE") = ""
                        Else
                            dt.Rows(ri - 1)("LAST_LINE") = "1"
                        End If
                    Next
                    ' The final row always closes its group. With one row the loop body never
                    ' runs, and this line alone marks it.
                    dt.Rows(dt.Rows.Count - 1)("LAST_LINE") = "1"
                End If
            End If
            nRtn = 0
        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strEM = exp.Message & ControlChars.NewLine & ControlChars.NewLine & _
               sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & _
               sf.GetMethod().Name
        Finally
            If strEM = "" = False Then
                MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Renders one sheet per row of m_dsZan.Tables(0). Each sheet gets that supplier's ledger rows
    ''' from m_ds, followed by slip totals and a supplier total. The output depends on
    ''' m_Joken.DenKei: Denpyo gives totals only, Meisai gives detail rows only, and any other value
    ''' gives both. Returns -255 on error or cancel.
    ''' </summary>
    Private Function ShowData_T() As Integer
        Dim strEM As String = ""    'エラーメッセージ

        '3.1.0.13(2)対応
        '3.1.0.13(3)(3)出力データ設定

        Dim dtData As DataTable
        Dim drData As DataRow
        Dim dtSirsk As DataTable
        Dim spdSheet As SheetView

        Dim snk As Integer

        Dim nRtn As Integer = -255

        Try

            dtData = m_ds.Tables(0)
            dtSirsk = m_dsZan.Tables(0)
            spdSheet = spdMain.ActiveSheet

            m_sirKei.SirskCd = "12345678901234567890"
            '進捗表示
            m_frmSyori.SetBarValue(dtSirsk.Rows.Count, 0, 0)

            ' The outer loop follows the supplier list, so suppliers appear in m_dsZan's order.
            ' Each one costs a linear scan of dtData to find its first ledger row.
            For snk = 0 To dtSirsk.Rows.Count - 1
                '該当データ検索
                drData = Nothing
                For i As Integer = 0 To dtData.Rows.Count - 1
                    If Trim(dtSirsk.Rows(snk).Item("SIRSK_CD")) = Trim(dtData.Rows(i).Item("SIRSK_CD")) Then
                        drData = dtData.Rows(i)
                        Exit For
                    End If
                Next

                ' A supplier with no ledger rows is skipped only when Jogai_Hassei0 is set.
                ' Otherwise it still gets a sheet showing only its balance and total. The progress
                ' count advances either way.
                If Not (m_Joken.Jogai_Hassei0 = True And drData Is Nothing) Then

                    '仕入先計初期化
                    m_sirKei.Initialize(False, dtSirsk.Rows(snk), 0, 0)

                    '新規のシートを作る
                    Dim copySheet As FarPoint.Win.Spread.SheetView
                    copySheet = Nothing
                    ' Serializing sheet 0 to XML and loading it back yields a separate SheetView
                    ' carrying the template's headers, styles and column visibility. The sheet
                    ' name comes from m_sirKei.KeiNm through CheckSameSheetNm, so duplicate names
                    ' are adjusted.
                    copySheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                      FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                    If copySheet Is Nothing Then
                        strEM = "シートのコピーに失敗しました" : Exit Try
                    End If
                    copySheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_sirKei.KeiNm, False, 0)
                    copySheet.Visible = True

                    spdMain.Sheets.Add(copySheet)
                    spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                    spdMain.ActiveSheet.RowCount = 0

                    '見出し設定
                    If m_Joken.Bikou_Up = Bikou_Up_Hyo.Cyokusosaki Then
                        spdMain.ActiveSheet.ColumnHeader.Cells(0, C_DSN_COLS_KESINASI_ZANNASI).Text = "直送先名1"
                    Else
                        spdMain.ActiveSheet.ColumnHeader.Cells(0, C_DSN_COLS_KESINASI_ZANNASI).Text = "仕入先コード + 仕入先略名"
                    End If
                    ' Column 11's header is blanked on the supplier sheets, whatever visibility
                    ' SetSpdDefine gave it.
                    spdMain.ActiveSheet.ColumnHeader.Cells(1, 11).Text = " "
                    spdMain.ActiveSheet.ColumnHeader.Cells(0, 11).Text = " "

                    '伝票計初期化
                    If drData Is Nothing Then
                        m_denKei.Initialize(True, Nothing, 0, 0)
                    Else
                        m_denKei.Initialize(True, drData, m_sirKei.KaiStartZan, m_sirKei.MaeStartZan)

                        'データ出力
                        Dim snd As Integer = dtData.Rows.IndexOf(drData)
                        Dim snm As Integer = snd
                        Dim dtatypeO As Integer = 0
                        Dim dataNoO As Integer = 0
                        ' Walks forward from the first matching row and stops at the first row
                        ' whose trimmed SIRSK_CD differs from m_sirKei.SirskCd. This works only if
                        ' each supplier's rows are contiguous in dtData.
                        Do While dtData.Rows.Count > snm AndAlso m_sirKei.SirskCd = Trim(dtData.Rows(snm).Item("SIRSK_CD"))
                            ' A row with the same DATA_TYPE and DATA_NO as the previous row
                            ' continues the current slip. Any change starts a new one. The
                            ' previous values start at 0 before the first row.
                            If dtatypeO = CInt(dtData.Rows(snm).Item("DATA_TYPE")) And _
                               dataNoO = CInt(dtData.Rows(snm).Item("DATA_NO")) Then
                                If m_Joken.DenKei = DenpyoKei.Denpyo Then
                                    '処理なし
                                Else
                                    If AddRowMeisai(dtData.Rows(snm), strEM) < 0 Then Exit Try
                                End If
                            Else
                                ' On a slip change after the first row, the finished slip's total
                                ' row is written (except in Meisai mode) and its amounts are added
                                ' to the supplier total before m_denKei is reset.
                                If snm <> snd Then      '先頭行以外
                                    '伝票計
                                    If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                        If AddRowKei(False, strEM) < 0 Then Exit Try
                                    End If

                                    '仕入先計へ加算および次伝票開始準備
                                    CalcAddSirKei()
                                    m_denKei.Initialize(True, dtData.Rows(snm), m_sirKei.KaiCurrentZan, m_sirKei.MaeCurrentZan)
                                End If

                                If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                                    '明細
                                    If AddRowMeisai(dtData.Rows(snm), strEM) < 0 Then Exit Try
                                End If
                            End If
                            'シートのデータを設定
                            CalcAddDenKei(dtData.Rows(snm))
                            ' Every row, whether or not it produced a detail line, is added to the
                            ' slip total before the previous-key values are updated.
                            dtatypeO = dtData.Rows(snm).Item("DATA_TYPE")
                            dataNoO = dtData.Rows(snm).Item("DATA_NO")
                            snm = snm + 1
                        Loop

                        ' Closes the last slip, which the loop itself never totals because no slip
                        ' change follows it.
                        If m_Joken.DenKei <> DenpyoKei.Meisai Then
                            If AddRowKei(False, strEM) < 0 Then Exit Try
                        End If

                    End If

                    '仕入先計へ加算および次仕入先開始準備
                    CalcAddSirKei()

                    ' The supplier total row is written even when the supplier had no ledger rows.
                    ' In that case m_denKei was initialized with Nothing and zero balances.
                    If AddRowKei(True, strEM) < 0 Then Exit Try
                End If

                '処理件数Up
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then strEM = "処理を中止しました。" : Exit Try
            Next

            'ウィンドウ枠固定
            For sn As Integer = 0 To spdMain.Sheets.Count - 1
                ' Keeps the last two rows of each sheet pinned at the bottom while the rows above
                ' scroll.
                spdMain.Sheets(sn).FrozenTrailingRowCount = 2
            Next

            '一覧シートを非表示にする
            If spdMain.Sheets.Count > 1 Then
                ' Once any supplier sheet exists, the template sheet is hidden and the first
                ' supplier sheet is selected. btnSearch_Click relies on ActiveSheetIndex being
                ' above 0 to position the cursor.
                spdMain.Sheets(0).Visible = False
                spdMain.ActiveSheetIndex = 1
            End If

            nRtn = 0
        Catch exp As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strEM = exp.Message & ControlChars.NewLine & ControlChars.NewLine & _
               sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & _
               sf.GetMethod().Name
        Finally
            If strEM = "" = False Then
                MessageBox.Show(strEM, "仕入先元帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

#End Region

End Class
