' Maintains per-supplier unit prices for products. The user picks a supplier, a unit basis and a
' sort order; a background worker then loads the price rows into the spdMeisai grid. The user
' edits prices, adds rows or checks rows for deletion through floating editor controls, and F5
' writes the changes back in one transaction on a second worker. Editing runs in a fixed cycle:
' ShowEditor places a control over the active cell, and HideEditor copies the value back through
' CellUpdateFromEditor, which flags the row in the hidden HenkoFlg column and recalculates derived
' prices. txtSirskCd_Validated must run before loading, because it sets the currency, rate and
' rounding values that loading, styling and editing later read.
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' The private m_ fields are shared by the UI-thread handlers and the two BackgroundWorker DoWork
''' handlers. SubModeKakutei copies the load criteria from the controls into fields before it starts
''' the worker, so the worker never reads the key controls directly.
''' </summary>
Public Class FRM_M55_001

#Region "定数・列挙体"

    ''' <summary>
    ''' Used as the caption of every message box the form shows, including the ones marshalled from
    ''' worker threads.
    ''' </summary>
    Private Const C_PG_TITLE As String = "仕入先別商品単価登録"

    ''' <summary>
    ''' SetSpdDefine registers these names on spdMeisai, and SpdAddRow and
    ''' bgWorkerHyoji_RunWorkerCompleted assign them to cells by name, so each constant must match
    ''' in both places.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TANKA As String = "styTnk"
    ''' <summary>
    ''' Registered with the same settings as styTnk. SetGaiTankaStyle later replaces its cell type
    ''' with one whose decimal places come from the supplier's currency, and it does so before any
    ''' cell is given this style.
    ''' </summary>
    Private Const C_STYLENAME_GAI_TANKA As String = "styGaiTnk"

    ''' <summary>
    ''' Init is supplier entry with the grid hidden, Kakutei is grid editing with the key controls
    ''' locked, and InitErr disables every function button after a failed load.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Kakutei = 2
        Changed = 3
    End Enum

    Private Enum enmSortOrder
        HinCd = 0
        Kana = 1
        Trk = 2
        BnrHinCd = 3
    End Enum

    ''' <summary>
    ''' These are the grid's column indices; SetSpdDefine sets ColumnCount to Cnter + 1, which is
    ''' 16. HenkoFlg, TaniNm, KazeiSirCd and Cnter are hidden. The tax-included columns 11 to 13 are
    ''' also hidden when the supplier's currency is not JPY.
    ''' </summary>
    Public Enum enmCol
        HenkoFlg = 0
        DelBtn = 1
        HinCd = 2
        HinRm = 3
        HinNm2 = 4
        HinBnrNm = 5
        TaniNm = 6
        KazeiSirRm = 7
        HsirTnkNuki = 8
        HanbTnkNuki = 9
        SirTnkNuki = 10
        HsirTnkKomi = 11
        HanbTnkKomi = 12
        SirTnkKomi = 13
        KazeiSirCd = 14
        ''' <summary>
        ''' Holds the record counter of a loaded row. SpdAddRow sets it to -1 for a row added on
        ''' screen, and SetSpdCellLock, FncErrCheck_Kousin and KousinSirskHinTnk use that -1 to tell
        ''' new rows from stored ones.
        ''' </summary>
        Cnter = 15
    End Enum

#End Region

#Region "変数"
    ''' <summary>
    ''' Result buffer for m_clsSirTnk.GetSirskTnk. It holds the full row set after the load, and
    ''' SetHinInfo later reuses it for single-product lookups and reads only index 0.
    ''' </summary>
    Private m_sirskTnk As New List(Of CLS_M55_SirskTnk.gtypSirskTnk)

    ''' <summary>
    ''' The cell that currently owns the floating editor. ShowEditor updates it, and HideEditor,
    ''' ResizeEditor and the key handler all act on it.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The editor control currently placed over the active cell, or Nothing when the cell is not
    ''' editable or the editor was hidden. SetEditor chooses it, and HideEditor clears it after
    ''' committing.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set on a mouse press in the grid. It stops spdMeisai_Enter from forcing focus onto the old
    ''' editor while a click is choosing a new cell.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    ''' <summary>
    ''' Set when a scroll moves the editing cell out of view. It makes the scroll handlers keep
    ''' calling ResizeEditor even though m_curEditor is Nothing, so that ResizeEditor can show the
    ''' editor again once the cell returns.
    ''' </summary>
    Private m_EditorScrollOutFlg As Boolean = False

    Private m_mode As MyMode          '画面モード

    ''' <summary>
    ''' These are the load criteria captured by SubModeKakutei. They stay fixed while in Kakutei
    ''' mode because the controls they come from are locked there.
    ''' </summary>
    Private m_sirskCd As String
    Private m_gtankaFl As String
    Private m_allHin As Boolean
    Private m_useKakeRate As Boolean

    ''' <summary>
    ''' The currency record that SubModeKakutei fetches for the supplier. Its TANKA_KETA sets the
    ''' decimal places of the foreign-currency price editor and cell style.
    ''' </summary>
    Private m_typTuka As FK02.gtypTuka_Rec

#End Region

#Region "フォーム系処理(FormClosing)"

    '******************************************************************************
    '機能：フォーム初期処理
    '
    '引数：None
    '******************************************************************************
    Public Sub New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErr As String = ""

        ' Any failure here sets DialogResult to Abort after showing the message, so the caller can
        ' tell that the form could not be built.
        Try
            Me.Text = Me.lblFrmTitle.Text
            m_curEditor = Nothing

            ' Sending the panels to the back changes the docking order, so spdMeisai, docked Fill,
            ' takes up only the space the panels leave.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.spdMeisai.Dock = DockStyle.Fill

            'SPDの列固有部分中途部の定義
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so strErr stays empty and only
                ' the rest of construction is skipped.
                Exit Try
            End If

            ' クラスの設定
            m_clsSirTnk = New CLS_M55_SirskTnk(gcnnMain)
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)


            ' The three grid editors stay hidden until ShowEditor positions one over a cell.
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranStr.Visible = False
            With txtItiranNum
                .orgMaxValue = 999999999
                .orgMinValue = 0
                ' Nine integer digits match the 999999999 maximum, and the decimals follow
                ' gKetaTANKA_SYOSU_DISP. SetEditor reapplies these settings each time, because the
                ' foreign-currency price column can use a different number of decimals.
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            End With

            txtSirskCd.Text = ""
            txtSirskCd.CdCheck()
            txtSirskCd.ReadOnly = False

            With Me.cboTnkFl
                .Items.Clear()
                ' Each item pairs display text with a code. Index 0 becomes "P" and any other
                ' index becomes "K" in SubModeKakutei and SetHinInfo, so the item order must not
                ' change.
                .AddList("数量", "P")
                .AddList("重量", "K")
                .SelectedIndex = 0
            End With
            cboSortOrder.SelectedIndex = 0
            chkAllHin.Checked = False
            chkUseKakeRate.Checked = True

            lblTkaSyurui.Text = ""
            lblTkaKakeRate.Text = ""
            lblTaxProcFl.Text = ""
            ' The currency label and its title appear only when foreign-currency use is enabled;
            ' txtSirskCd_Validated fills the currency code.
            lblTukaCd_Title.Visible = (gunyGAIKOKU_RIYO = genmKyokaKbn.Ari)
            lblTukaCd.Visible = (gunyGAIKOKU_RIYO = genmKyokaKbn.Ari)
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub

    '******************************************************************************
    '機能：フォームロード処理
    '
    '引数：sender：呼出元オブジェクト
    '　　　e：イベント発生時の状態を含んでいるオブジェクト
    '戻値：None
    '******************************************************************************
    Private Sub FRM_M55_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErr As String = ""
        Dim strRtn As String = ""

        Try
            ' If registering the active program fails, the form stays out of Init mode and only
            ' the returned message is shown.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErr) < 0 Then
                Exit Try
            End If

            ' Registers shortcut handling for the three grid editors and the supplier code box.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranMstCd", "txtItiranNum", "txtItiranStr", "txtSirskCd"}, True)

            ' Window geometry comes from the program's ini section written in FormClosing. Both
            ' sides convert the window state with CType(..., String), so the stored value and the
            ' comparisons here use the same form.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strRtn) = 0 And strRtn <> "" Then
                If strRtn = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strRtn <> CType(FormWindowState.Minimized, String) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strRtn) = 0 And strRtn <> "" Then Me.Width = CType(strRtn, Integer)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strRtn) = 0 And strRtn <> "" Then Me.Height = CType(strRtn, Integer)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strRtn) = 0 And strRtn <> "" Then Me.Top = CType(strRtn, Integer)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strRtn) = 0 And strRtn <> "" Then Me.Left = CType(strRtn, Integer)
                End If
            End If
            ' Load ends in Init mode, with the supplier code focused and the grid hidden.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '******************************************************************************
    '機能：フォーム終了処理
    '
    '引数：sender：呼出元オブジェクト
    '　　　e：イベント発生時の状態を含んでいるオブジェクト
    '戻値：None
    '******************************************************************************
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' An enabled F5 button is the signal to confirm before closing. The confirmation defaults
        ' to No, so a stray Enter keeps the form open.
        If btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", C_PG_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                ' When m_curRow is still negative, no cell has been entered yet, so focus returns
                ' to the product code of the first row.
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.HinCd)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If
        ' Closing that goes ahead logs the exit and saves the window state and bounds that
        ' FRM_M55_001_Load reads back.
        Call FK01.FK01_WriteOpeLog("終了", "")

        'Iniファイルへ書き込み
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

    End Sub

#End Region

#Region "フォーム系処理(初期処理、モード変更、セルロック)"
    '******************************************************************************
    '機能：スプレッド関連情報の設定
    '
    '引数：
    '戻値：0:正常終了、0以外:異常終了
    '******************************************************************************
    Private Function SetSpdDefine() As Integer
        Dim strErr As String = ""
        Dim intRtn As Integer = -255

        Try
            Me.spdMeisai.TabStripPolicy = CType(1, FarPoint.Win.Spread.TabStripPolicy)

            'ﾌｫｰｶｽｲﾝﾃﾞｨｹｰﾀｰを設定
            SpdComm.SetFocusIndicator(Me.spdMeisai)
            'ｾﾙの色IME制御をする
            SpdComm.ChangeInputmap(Me.spdMeisai)

            ' The grid works in single-cell selection with no block selection, which keeps one
            ' current cell for the floating editor to sit on.
            Me.spdMeisai.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            'セル選択にする
            Me.spdMeisai.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With Me.spdMeisai.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            ' The four named styles follow. Each registration that fails leaves intRtn at -255,
            ' and the constructor then skips the rest of its setup.
            Me.spdMeisai.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            '削除チェック
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMeisai, _
                                    C_STYLENAME_DELCHK, strErr, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '通常ｴﾃﾞｨｯﾄﾏｽｸ
            If SpdComm.AddNamedStyle_Text(Me.spdMeisai, _
                                    C_STYLENAME_TEXT, strErr, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '単価マスク
            If SpdComm.AddNamedStyle_Currency(Me.spdMeisai, _
                                    C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, 0, 999999999, True, strErr, True, True, _
                                   True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Try

            '外貨単価
            If SpdComm.AddNamedStyle_Currency(Me.spdMeisai, _
                                    C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, 0, 999999999, True, strErr, True, True, _
                                   True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Try
            ' Header cell (0, 4) is the HinNm2 column, and its title comes from gstrKIKAKU_TITLE,
            ' the same text ShowSetumei uses. Rows start at zero; the load completion handler
            ' sizes the grid.
            With Me.spdMeisai.ActiveSheet
                '列ヘッダーのテキストを設定
                .ColumnHeader.Cells(0, 4).Text = gstrKIKAKU_TITLE
                '列数
                .ColumnCount = enmCol.Cnter + 1
                '行数
                .RowCount = 0

                ' HenkoFlg and Cnter are bookkeeping columns read by the save logic, and
                ' KazeiSirCd supplies the tax code for the tax-included recalculation, so all
                ' three stay in the sheet while hidden.
                .Columns(enmCol.HenkoFlg).Visible = False
                .Columns(enmCol.TaniNm).Visible = False
                .Columns(enmCol.KazeiSirCd).Visible = False
                .Columns(enmCol.Cnter).Visible = False
            End With

            intRtn = 0

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                       & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                       & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    '******************************************************************************
    '機能: スプレッド列ロック
    '
    '引数：PI_FirstRow  ：　開始行
    '    　PI_LastRow   ：　終了行
    '　　　PO_ErrMsg    ：　(0)エラーメッセージ
    '戻値：0:正常終了、0以外:異常終了
    '******************************************************************************
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, _
                                    ByRef PO_ErrMsg As String) _
            As Integer

        Dim intStart As Integer
        Dim intEnd As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' States are applied from broad to narrow. The delete check becomes editable, the
            ' whole span from HinCd to the last column becomes editable, and the following calls
            ' narrow it back.
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
            spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
            ' When all products are listed, product codes are never editable. Otherwise the code
            ' stays editable only on rows whose Cnter is "-1". The test reads only PI_FirstRow's
            ' counter and applies the result to the whole range.
            If m_allHin Then
                SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, enmCol.HinCd, SpdComm.genmCellState.UnEditable_Skip)
            Else
                If spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.Cnter).Text <> "-1" Then
                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, enmCol.HinCd, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If
            ' Columns 3 to 9 (names, category, unit, tax class and the two reference tax-excluded
            ' prices) and columns 11 to 12 become read-only. That leaves SirTnkNuki (10) and
            ' SirTnkKomi (13) as the editable prices.
            intStart = enmCol.HinRm
            intEnd = enmCol.HanbTnkNuki
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, intStart, PI_LastRow, intEnd, SpdComm.genmCellState.UnEditable_Skip)
            intStart = enmCol.HsirTnkKomi
            intEnd = enmCol.HanbTnkKomi
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, intStart, PI_LastRow, intEnd, SpdComm.genmCellState.UnEditable_Skip)

            ' Errors come back through PO_ErrMsg without a message box; callers such as
            ' SetLineBackColor and SpdAddRow show them.
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                        & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return intRtn
    End Function

    '******************************************************************************
    '機能：モード変更処理
    '
    '引数：PI_Mode ：　MyMode
    '戻値：None
    '******************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErr As String = ""

        Try
            ' InitErr hides pnl1 and disables every function button, so the user can only close
            ' the form.
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Init unlocks every key control and hides the grid. Rows from a previous load
                ' stay in the sheet until the next load resets RowCount.
                Case MyMode.Init
                    Me.grpKey.Visible = True
                    Me.grpMeisai.Visible = False
                    txtSirskCd.ReadOnly = False
                    cboSortOrder.ReadOnly = False
                    cboTnkFl.ReadOnly = False
                    chkUseKakeRate.Enabled = True
                    chkAllHin.Enabled = True
                    btnKakutei.Enabled = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = txtSirskCd

                ' Kakutei locks the key controls so the m_ criteria snapshot stays valid, and it
                ' enables F5 (save) and F6 (cancel).
                Case MyMode.Kakutei
                    txtSirskCd.ReadOnly = True
                    cboSortOrder.ReadOnly = True
                    cboTnkFl.ReadOnly = True
                    chkUseKakeRate.Enabled = False
                    chkAllHin.Enabled = False
                    btnKakutei.Enabled = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Any other value, Changed included, reaches only the error message. m_mode is
                ' still assigned afterwards.
                Case Else
                    strErr = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) _
                                & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub


#End Region

#Region "フォーム系処理(スプレッド、エディタ制御)"

#Region "スプレッド編集制御関連"

    ''' <summary>
    ''' A click on the delete check box marks the row changed and applies the deleted or normal cell
    ''' states through SetLineBackColor.
    ''' </summary>
    Private Sub spdMeisai_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        SetLineBackColor(e.Row)
    End Sub

    ''' <summary>
    ''' The floating editor is a separate control over the grid, so a column or row resize must move
    ''' it to the new cell bounds.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When focus reaches the grid by keyboard, it is passed on to the visible editor so typing
    ''' goes into the editor. After a mouse press, the click is left to EnterCell, which then shows
    ''' the right editor.
    ''' </summary>
    Private Sub spdMeisai_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMeisai.Enter
        If m_SpdMouseDownFlg = False _
                    AndAlso Not m_curEditor Is Nothing _
                    AndAlso m_curEditor.Visible = True _
                    AndAlso m_curEditor.Enabled Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Each cell entry positions and shows the matching editor, and LeaveCell commits and hides it
    ''' again, so at most one editor is active.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell        'セル単位でのEnterイベント
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMeisai_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMeisai.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMeisai_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    ''' <summary>
    ''' Frozen columns do not move on horizontal scroll, so only a cell past the frozen area needs
    ''' repositioning. The scroll-out flag keeps this running after the editor was hidden off
    ''' screen.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If Not m_curEditor Is Nothing OrElse m_EditorScrollOutFlg Then
            If m_curCol >= spdMeisai.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMeisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMeisai.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Same rule for vertical scroll: frozen rows stay in place, so only cells below them need
    ''' repositioning.
    ''' </summary>
    Private Sub spdMeisai_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        If Not m_curEditor Is Nothing OrElse m_EditorScrollOutFlg Then
            If m_curRow >= spdMeisai.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the single entry point for placing an editor. It validates the target, makes it the
    ''' active cell, asks SetEditor for a control, loads the cell value into it and overlays it on
    ''' the cell's rectangle. Focus ends on the editor, or on the grid when the cell has none.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strErr As String = ""

        Try
            ' Targets outside the sheet are ignored. This covers the calls that ask for row 0
            ' while the sheet is empty.
            If PI_Row < 0 Or spdMeisai.ActiveSheet.RowCount <= PI_Row Then Exit Sub
            If PI_Col < 0 Or spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub

            'カレントセルの値がかわらない場合はカーソルの移動のみ
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row

                'セル設定説明の表示
                ShowSetumei(PI_Row, PI_Col)
            End If

            '前回のエディタをクリア
            m_curEditor = Nothing

            'セルのアクティブ化
            spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            ' SetEditor reads m_curRow and m_curCol, so the current cell has to be recorded and
            ' activated before it is called.
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'コントロールの設定
            SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'last_valueの設定、sheetview.cellのtextを入れる
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                'NOP
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' A numeric editor gets the cell value as a Decimal, while text editors copy the
                ' displayed text. The combo box branch loads nothing.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CType(spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value, Decimal)
            Else
                m_curEditor.Text = spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is inset by 4 pixels and shrunk by 4. For example, a cell at (100, 40)
            ' sized 80 by 24 gives an editor at (104, 44) sized 76 by 20.
            Dim rect As Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = rect.Top + 4
            m_curEditor.Left = rect.Left + 4
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4

            '表示
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Whatever happened above, focus lands on the editor if one was chosen and otherwise
            ' on the grid.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Called after scrolling or resizing. The current cell's rectangle decides whether the editor
    ''' is hidden, shown again or only moved. The move uses a 2-pixel inset where ShowEditor uses 4.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim rect As Rectangle = SpdComm.GetCellRectangle(spdMeisai, spdMeisai.ActiveSheet, m_curRow, m_curCol)
        With rect
            ' A rectangle with a non-positive left or top is treated as scrolled out of view. The
            ' flag is raised only if an editor was showing, and HideEditor also commits its value.
            If .Left <= 0 Or .Top <= 0 Then
                If Not m_curEditor Is Nothing Then m_EditorScrollOutFlg = True
                HideEditor()
                Exit Sub
            End If

            ' This path runs once the cell is visible again after a scroll-out. The flag is
            ' cleared and the editor is rebuilt through ShowEditor.
            If m_curEditor Is Nothing Then
                m_EditorScrollOutFlg = False
                ShowEditor(m_curRow, m_curCol)
                Exit Sub
            End If

            m_curEditor.Top = .Top + 2
            m_curEditor.Left = .Left + 2
            m_curEditor.Width = .Width - 4
            m_curEditor.Height = .Height - 4
        End With
    End Sub

    ''' <summary>
    ''' Maps the current column to its editor. Only HinCd, SirTnkNuki and SirTnkKomi get one; every
    ''' other column, the delete check included, is handled by the grid itself.
    ''' </summary>
    Private Sub SetEditor()
        ' Cells locked by SetSpdCellLock or SetLineBackColor never get an editor, so deleted rows
        ' and reference columns cannot be edited.
        If SpdComm.GetCellState_Editable(Me.spdMeisai.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If
        Select Case m_curCol
            Case enmCol.HinCd
                m_curEditor = txtItiranMstCd
            ' The tax-excluded price uses the supplier currency's decimals when the currency is
            ' not JPY. The numeric editor is shared with SirTnkKomi, so its settings are reset on
            ' every choice.
            Case enmCol.SirTnkNuki
                m_curEditor = txtItiranNum
                If m_clsSirsk.myData.TUKA_CD = "JPY" Then
                    With txtItiranNum
                        .orgMaxValue = 999999999
                        .orgMinValue = 0
                        .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                    End With
                    m_curEditor = txtItiranNum
                Else
                    With txtItiranNum
                        .orgMaxValue = 999999999
                        .orgMinValue = 0
                        .SetInputFields(9, m_typTuka.TANKA_KETA, "")
                    End With
                    m_curEditor = txtItiranNum
                End If
            ' The tax-included price always uses the standard display decimals; its column is
            ' hidden for non-JPY suppliers.
            Case enmCol.SirTnkKomi
                With txtItiranNum
                    .orgMaxValue = 999999999
                    .orgMinValue = 0
                    .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                End With
                m_curEditor = txtItiranNum
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Commits before hiding, so leaving a cell, pressing a navigation key, saving or cancelling
    ''' all push the typed value into the sheet first.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strErr As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            Else
                Call CellUpdateFromEditor()
                Me.ActiveControl = spdMeisai
                m_curEditor.Hide()
                If PI_SpdFocus Then
                    Me.ActiveControl = spdMeisai
                End If
            End If
            ' Clearing the editor reference marks that no editor is active; spdMeisai_Enter and
            ' the scroll handlers rely on this.
            m_curEditor = Nothing
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editor's value into the current cell when it differs. A change flags the row and
    ''' then, by column, either fills product details (adding a blank row after the last one) or
    ''' recalculates the tax-included price.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim strErr As String = ""
        Dim blnUpd As Boolean = False
        Try


            Dim zeiritu As Integer
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'フォーカス移動
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMeisai.ActiveSheet
                ' CdCheck on the product code runs before the comparison, so the text compared is
                ' the one left after that check.
                If m_curEditor.Name = "txtItiranMstCd" Then
                    txtItiranMstCd.CdCheck()
                End If
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Numeric cells may display thousands separators, so commas are removed before
                    ' comparing. A cell showing "1,200" against editor text "1200" counts as
                    ' unchanged.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blnUpd = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    blnUpd = True
                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If
                ' HenkoFlg = 1 is what KousinSirskHinTnk looks for when it decides which rows to
                ' write.
                If blnUpd = True Then
                    .Cells(m_curRow, enmCol.HenkoFlg).Value = 1
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    Select Case m_curCol
                        ' A new code fills the product's names and prices from SetHinInfo. Filling
                        ' the last row appends a fresh blank row, so one empty input row always
                        ' remains at the bottom.
                        Case enmCol.HinCd
                            SetHinInfo(txtItiranMstCd.Text, m_curRow)
                            If m_curRow = .RowCount - 1 Then
                                SpdAddRow()
                            End If
                        ' Changing the tax-excluded price recomputes the tax-included one, using
                        ' today's rate for the row's tax code. Editing the tax-included price
                        ' changes only that cell.
                        Case enmCol.SirTnkNuki
                            Dim decTmp As Decimal
                            Dim decKomi As Decimal
                            decTmp = CType(.Cells(m_curRow, enmCol.SirTnkNuki).Value, Decimal)
                            ' If the rate lookup fails, the method exits and strErr, set by the
                            ' lookup, is shown in Finally.
                            If m_clsKazei.GetZeirit(.Cells(m_curRow, enmCol.KazeiSirCd).Text, _
                                                    Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), _
                                                    zeiritu, strErr) <> 0 Then Exit Sub
                            ' The rate is a whole percentage, rounded to display decimals with the
                            ' supplier's rounding mode. For example, 1000 at 10 gives 1000 × 110 /
                            ' 100 = 1100, and 999 at 8 gives 1078.92 before rounding.
                            decKomi = FK01_RoundDecimal(decTmp * (100 + zeiritu) / 100, gKetaTANKA_SYOSU_DISP, m_clsSirTnk.RoundingMode)
                            .Cells(m_curRow, enmCol.SirTnkKomi).Value = decKomi
                        Case Else
                            'NOP
                    End Select
                End If
            End With

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs on every delete check box click, whether it was checked or unchecked, and always marks
    ''' the row changed.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim strErr As String = ""

        Try
            With spdMeisai.ActiveSheet
                .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                .Cells(PI_Row, enmCol.HenkoFlg).Value = "1"
                ' A checked row has every column from HinCd onward locked and painted with the
                ' deleted-row color. Unchecking restores the normal states through SetSpdCellLock.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then    '削除チェック
                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    If SetSpdCellLock(PI_Row, PI_Row, strErr) < 0 Then Exit Sub
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Appends one blank input row. It gets the standard styles, zero prices and Cnter -1, which
    ''' marks it as new for the lock, check and save logic. Returns 0 on success and -255 otherwise.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        Dim strErr As String = ""
        Dim intRtn As Integer = -255

        Try
            With spdMeisai.ActiveSheet
                ' The row is added at index RowCount, so it always lands at the bottom.
                ' CellUpdateFromEditor relies on this when it adds a row after the last one is
                ' filled.
                .AddRows(.RowCount, 1)

                '追加行のスタイル設定
                Dim i As Integer = .RowCount - 1
                .Cells(i, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                .Cells(i, enmCol.HinCd, i, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(i, enmCol.HsirTnkNuki, i, enmCol.SirTnkKomi).StyleName = C_STYLENAME_TANKA
                ' For a foreign-currency supplier, the currency-specific style is rebuilt and then
                ' applied to the tax-excluded price cell only.
                If m_typTuka.TUKA_CD <> "JPY" Then
                    SetGaiTankaStyle()
                    .Cells(i, enmCol.SirTnkNuki, i, enmCol.SirTnkNuki).StyleName = C_STYLENAME_GAI_TANKA
                End If
                .Cells(i, enmCol.HsirTnkKomi).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                .Cells(i, enmCol.SirTnkKomi).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, False)

                ' Prices start at zero, so CellUpdateFromEditor and the save have a numeric value
                ' to read even before any entry.
                .Cells(i, enmCol.HsirTnkNuki, i, enmCol.SirTnkKomi).Value = 0
                .Cells(i, enmCol.Cnter).Value = -1

                ' Cnter is already -1 at this point, so the lock leaves the product code editable.
                ' GoTo leaves intRtn at -255, and Finally still runs on the way out.
                If SetSpdCellLock(i, i, strErr) < 0 Then GoTo STP_END

            End With
            intRtn = 0
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
STP_END:
        Return intRtn
    End Function

    ''' <summary>
    ''' Sets the help line for the grid column being entered. The PI_Row argument does not affect
    ''' the text.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case enmCol.DelBtn
                Me.lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.HinCd
                Me.lblSetumei.Text = "【商品ｺｰﾄﾞ】仕入先別単価を設定する商品コードを指定してください"
            Case enmCol.HinRm
                Me.lblSetumei.Text = "【商品略名】商品の略名です"
            Case enmCol.HinNm2
                Me.lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品の" & gstrKIKAKU_TITLE & "です"
            Case enmCol.HinBnrNm
                Me.lblSetumei.Text = "【分類名】商品の分類名です"
            Case enmCol.TaniNm
                Me.lblSetumei.Text = "【単位】商品の単位です"
            Case enmCol.KazeiSirRm
                Me.lblSetumei.Text = "【課税区分】商品の課税区分です"
            Case enmCol.HsirTnkNuki
                ' The reference price texts depend on m_useKakeRate, because the loaded reference
                ' prices then include the supplier's rate. The two sales-side entries also embed
                ' the price kind shown in lblTkaSyurui.
                If m_useKakeRate Then
                    Me.lblSetumei.Text = "【標準仕入単価(税抜)】商品の標準仕入単価(税抜)に仕入先の掛率を掛けた金額です"
                Else
                    Me.lblSetumei.Text = "【標準仕入単価(税抜)】商品の標準仕入単価(税抜)です"
                End If
            Case enmCol.HsirTnkKomi
                If m_useKakeRate Then
                    Me.lblSetumei.Text = "【標準仕入単価(税込)】商品の標準仕入単価(税込)に仕入先の掛率を掛けた金額です"
                Else
                    Me.lblSetumei.Text = "【標準仕入単価(税込)】商品の標準仕入単価(税込)です"
                End If
            Case enmCol.HanbTnkNuki
                If m_useKakeRate Then
                    Me.lblSetumei.Text = "【" & lblTkaSyurui.Text & "(税抜)】この仕入先が採用している単価(税抜)に仕入先の掛率を掛けた金額です"
                Else
                    Me.lblSetumei.Text = "【" & lblTkaSyurui.Text & "(税抜)】この仕入先が採用している単価(税抜)です"
                End If
            Case enmCol.HanbTnkKomi
                If m_useKakeRate Then
                    Me.lblSetumei.Text = "【" & lblTkaSyurui.Text & "(税込)】この仕入先が採用している単価(税込)に仕入先の掛率を掛けた金額です"
                Else
                    Me.lblSetumei.Text = "【" & lblTkaSyurui.Text & "(税込)】この仕入先が採用している単価(税込)です"
                End If
            Case enmCol.SirTnkNuki
                Me.lblSetumei.Text = "【単価(税抜)】この仕入先の税抜き商品単価です"
            Case enmCol.SirTnkKomi
                Me.lblSetumei.Text = "【単価(税込)】この仕入先の税込み商品単価です"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

#End Region
#End Region

#Region "フォーム系処理(ファンクションキー)"

    ''' <summary>
    ''' Shared Enter handler that shows help text for the key controls, chosen by control name.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) _
                                Handles txtSirskCd.Enter _
                                , cboTnkFl.Enter _
                                , cboSortOrder.Enter _
                                , chkAllHin.Enter _
                                , chkUseKakeRate.Enter _
                                , btnKakutei.Enter
        Select Case CType(sender, Control).Name
            Case "txtSirskCd"
                Me.lblSetumei.Text = "【仕入先】仕入先別商品単価を設定する仕入先を指定してください"
            Case "cboTnkFl"
                Me.lblSetumei.Text = "【原単価区分】原単価を設定する原単価区分を選択してください"
            Case "cboSortOrder"
                Me.lblSetumei.Text = "【表示順】商品を表示する順序を選択してください"
            Case "chkAllHin"
                Me.lblSetumei.Text = "【全商品を表示する】チェックをONにすると仕入先別単価が登録されていない商品も表示します。商品数によっては表示まで時間がかかります"
            Case "chkUseKakeRate"
                Me.lblSetumei.Text = "【得意先単価掛率で表示する】仕入先マスタに掛率が設定されている場合は掛率を掛けた金額で表示します"
            Case "btnKakutei"
                Me.lblSetumei.Text = "【単価入力へ進む】クリックすると商品を表示します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Shows help text for the function button that received focus; buttons with no function here
    ''' clear the line.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                            Handles btnF5.Enter _
                            , btnF6.Enter _
                            , btnF7.Enter _
                            , btnF8.Enter _
                            , btnF9.Enter _
                            , btnF10.Enter _
                            , btnF11.Enter _
                            , btnF12.Enter
        Select Case CType(sender, Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して仕入先指定に戻ります"
            Case "btnF7"
                Me.lblSetumei.Text = ""
            Case "btnF8"
                Me.lblSetumei.Text = ""
            Case "btnF9"
                Me.lblSetumei.Text = ""
            Case "btnF10"
                Me.lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                Me.lblSetumei.Text = ""
            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub


#End Region

#Region "フォーム系処理(コントロールイベント、その他)"

    ''' <summary>
    ''' Handles keys in the grid editors. Enter on an empty product code opens the lookup (as F4
    ''' would) instead of moving on; all other keys go to FncItiranKeyDown.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranMstCd.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranStr.KeyDown

        Dim strErr As String = ""

        Try
            If Me.ActiveControl.Name = "txtItiranMstCd" And e.KeyCode = Keys.Enter Then
                txtItiranMstCd.CdCheck()
                If txtItiranMstCd.Text = "" Then
                    e.Handled = True
                    txtItiranMstCd.ShowSansyo(New KeyEventArgs(Keys.F4))
                    Exit Sub
                End If
            End If
            Call FncItiranKeyDown(sender, e)
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' "txtItiran" and "cboItiran" are the first nine characters of grid editor names. Tab from
        ' an editor moves focus to the control after spdMeisai, so Tab leaves the grid instead of
        ' cycling through cells.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Cell navigation for unmodified Enter, arrow, Home and End keys. Each move commits and hides
    ''' the editor, works out the target cell and shows its editor. The return value reports whether
    ''' the key was consumed.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim strErr As String = ""
        Dim intT_G_PosR As Integer
        Dim intT_G_PosC As Integer

        Try
            ' While a drop-down is open, keys belong to it and no cell move happens.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode

                ' Enter moves to the cell that SpdComm.SubSearchNextCell returns from the current
                ' position.
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のENTERキーの場合
                        e.Handled = True
                        HideEditor()

                        '次のｾﾙを検索
                        SpdComm.SubSearchNextCell(Me.spdMeisai.ActiveSheet, m_curRow, m_curCol, intT_G_PosR, intT_G_PosC)
                        'ｸﾞﾘｯﾄﾞ内設定処理
                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    Else
                        '単以外の場合
                    End If

                ' Up on row 0 and Down on the last row are left unhandled, so the editor keeps the
                ' key.
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のキー押し下げの場合
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        'ｸﾞﾘｯﾄﾞ内設定名称セット
                        HideEditor()

                        intT_G_PosR = m_curRow - 1
                        intT_G_PosC = m_curCol

                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    Else
                        '単以外の場合
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のキー押し下げの場合

                        '明細最下行の処理
                        If m_curRow = spdMeisai.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        e.Handled = True
                        HideEditor()

                        intT_G_PosR = m_curRow + 1
                        intT_G_PosC = m_curCol

                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    Else
                        '単以外の場合
                    End If

                ' Left, Home, Right and End leave the cell only when the caret is at the matching
                ' edge with nothing selected. For "A001" with the caret at 0, Left moves to the
                ' previous column; with the caret at 2, the key stays inside the text.
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のキー押し下げの場合
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor()

                        intT_G_PosR = m_curRow
                        intT_G_PosC = m_curCol
                        ' Walks left to the nearest visible column and stays put if none is found.
                        ' From HinCd (2), the hidden HenkoFlg (0) is never reached because DelBtn
                        ' (1) is visible.
                        For i = m_curCol - 1 To 0 Step -1
                            If Me.spdMeisai.ActiveSheet.Columns(i).Visible Then
                                intT_G_PosC = i
                                Exit For
                            End If
                        Next
                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のキー押し下げの場合
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor()

                        intT_G_PosR = m_curRow
                        intT_G_PosC = m_curCol
                        ' Walks right to the nearest visible column. From SirTnkNuki (10) on a
                        ' non-JPY supplier, columns 11 to 15 are all hidden, so the target stays
                        ' at column 10.
                        For i = m_curCol + 1 To spdMeisai.ActiveSheet.Columns.Count - 1
                            If Me.spdMeisai.ActiveSheet.Columns(i).Visible Then
                                intT_G_PosC = i
                                Exit For
                            End If
                        Next
                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    End If
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のキー押し下げの場合
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor()

                        intT_G_PosR = m_curRow
                        ' Home always jumps to the delete check column of the current row.
                        intT_G_PosC = enmCol.DelBtn
                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' 単独のキー押し下げの場合
                        If m_curCol = spdMeisai.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        HideEditor()

                        intT_G_PosR = m_curRow
                        ' End targets index ColumnCount - 1, which is Cnter (15), whatever its
                        ' visibility.
                        intT_G_PosC = spdMeisai.ActiveSheet.ColumnCount - 1
                        ShowEditor(intT_G_PosR, intT_G_PosC)
                    End If
            End Select

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                     & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Returns e.Handled, which is True only when a move was made.
        Return e.Handled

    End Function


    ''' <summary>
    ''' Runs after a product is picked in the lookup. It fills the short name and product details,
    ''' and the change flag and trailing blank row follow when HideEditor later commits the new
    ''' code.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected

        With spdMeisai.ActiveSheet
            Select Case m_curCol
                Case enmCol.HinCd
                    .Cells(m_curRow, enmCol.HinRm).Text = txtItiranMstCd.m_Rm
                    SetHinInfo(txtItiranMstCd.Text, m_curRow)
                Case Else
                    'NOP
            End Select
        End With

    End Sub

    '******************************************************************************
    '機能：初期処理
    '
    '引数：Po_ErrMsg : (0)エラーメッセージ
    '戻値：0:正常終了、0以外:異常終了
    '******************************************************************************
    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            PO_ErrMsg = ""

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Sub


#End Region

#Region "ファンクションキー動作処理"
    '******************************************************************************
    '機能：F5クリック時処理　処理[ 仕入先別商品単価の登録/更新 ]
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF5Syori()
        Dim strErr As String = ""
        Dim blnF5AsyncStarted As Boolean = False

        Try

            ' Any value still in an editor is committed first, so the check and the save see it.
            Call HideEditor()

            lblSetumei.Text = ""
            ' The form stays disabled from here until bgWorkerKousin_RunWorkerCompleted. If the
            ' save never starts, Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' A failed check has already shown its message and re-focused the bad cell. Exit Sub
            ' still runs Finally, which restores the form because the worker flag is still False.
            If FncErrCheck_Kousin() < 0 Then
                Exit Sub
            End If
            blnF5AsyncStarted = True

            ' The save runs KousinSirskHinTnk on the worker thread, and the completion handler
            ' returns the form to Init mode.
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                              & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                              & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not blnF5AsyncStarted Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

    '******************************************************************************
    '機能：F6クリック時処理　処理[キャンセル ]
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF6Syori()
        Dim strErr As String = ""

        Try

            Call HideEditor()

            ' Declining keeps the data and restores the editor. This prompt defaults to Yes,
            ' unlike the closing prompt.
            If MessageBox.Show("表示内容を破棄してよろしいですか？", C_PG_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.HinCd)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If

                Exit Sub
            End If

            ' Returning to Init mode hides the grid. The rows themselves are replaced on the next
            ' load.
            Me.txtSirskCd.ReadOnly = False
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                          & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                          & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '******************************************************************************
    '機能：F7クリック時処理　本ファンクションキーについては処理概要にて使用禁止とされているが、
    '　　　項目定義書の為、後に処理を追加する場合の為、コーディングしている
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub

    '******************************************************************************
    '機能：F8クリック時処理　本ファンクションキーについては処理概要にて使用禁止とされているが、
    '　　　項目定義書の為、後に処理を追加する場合の為、コーディングしている
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    '******************************************************************************
    '機能：F9クリック時処理　本ファンクションキーについては処理概要にて使用禁止とされているが、
    '　　　項目定義書の為、後に処理を追加する場合の為、コーディングしている
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    '******************************************************************************
    '機能：F10クリック時処理　処理[ 入力内容の出力 ]
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF10Syori()
        Dim strErr As String = ""

        Try
            ' Opens the export form modally, pre-filled with this supplier, empty product code
            ' range, the same rate flag and the same unit basis.
            Dim sf22 As FRM_M55_002
            sf22 = New FRM_M55_002()
            With sf22
                .txtSirskCd.Text = Me.txtSirskCd.Text
                .txtSirskCd.CdCheck()
                .txtCd1.Text = ""
                .txtCd1.CdCheck()
                .txtCd2.Text = ""
                .txtCd2.CdCheck()
                .chkUseKakeRate.Checked = Me.chkUseKakeRate.Checked
                With .cboTnkFl
                    .Items.Clear()
                    .AddList("数量", "P")
                    .AddList("重量", "K")
                    ' The item list is rebuilt in the same order as this form's combo box, so
                    ' copying SelectedIndex picks the same basis.
                    .SelectedIndex = Me.cboTnkFl.SelectedIndex
                End With
                ' F10 shows as in use while the dialog is open, and Finally sets it back to usable
                ' even if the dialog fails.
                Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
                .ShowDialog(Me)
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly here.
                .Dispose()
            End With
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                          & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                          & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
        End Try

    End Sub

    '******************************************************************************
    '機能：F11クリック時処理　本ファンクションキーについては処理概要にて使用禁止とされているが、
    '　　　項目定義書の為、後に処理を追加する場合の為、コーディングしている
    '
    '引数：None
    '戻値：None
    '******************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "機能処理"

    '******************************************************************************
    '機能：キーチェック処理
    '
    '引数：
    '戻値：
    '******************************************************************************
    Private Function FncErrCheck_Key() As Integer
        ' Only checks that a supplier code is present. txtSirskCd_Validated clears codes that fail
        ' lookup, so an unknown code also fails here. Returns 0 when present and -255 otherwise.
        Dim intRtn As Integer = -255
        Dim strErr As String = ""

        Try
            If txtSirskCd.Text = "" Then
                MessageBox.Show("仕入先を入力して下さい", C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtSirskCd
                Exit Try
            End If
            intRtn = 0

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Validates the grid before saving. It returns 0 when the rows pass and -255 on the first
    ''' problem, after focusing the offending cell.
    ''' </summary>
    Private Function FncErrCheck_Kousin() As Integer
        Dim strErr As String = ""
        Dim intR As Integer
        Dim intRtn As Integer = -255
        Dim intPosR As Integer = -1
        Dim intPosC As Integer = -1

        Try


            With Me.spdMeisai.ActiveSheet
                ' The check box is locked in Kakutei mode, so its state matches m_allHin captured
                ' at load.
                If Me.chkAllHin.Checked = False _
                            AndAlso .RowCount = 0 Then
                    strErr = "明細を1行以上入力して下さい。"

                    intPosR = 0
                    intPosC = enmCol.HinCd
                    Exit Try
                End If

                If m_allHin = False Then
                    ' The last row is the blank input row and is checked only once it has been
                    ' edited. Only new, undeleted rows are checked, because loaded rows cannot
                    ' change their product code.
                    For intR = 0 To .RowCount - 1
                        ' For example, with stored row 0 holding "A001", new row 3 holding "A001"
                        ' fails as a duplicate at row 3. An untouched blank last row is skipped
                        ' because its HenkoFlg is not 1.
                        If CBool(.Cells(intR, enmCol.DelBtn).Value) = False AndAlso _
                                CType(.Cells(intR, enmCol.Cnter).Value, Integer) = -1 AndAlso _
                                (intR < .RowCount - 1 OrElse CInt(.Cells(intR, enmCol.HenkoFlg).Value) = 1) Then

                            If .Cells(intR, enmCol.HinCd).Text = "" Then
                                strErr = "商品ｺｰﾄﾞを入力して下さい。"
                                intPosR = intR
                                intPosC = enmCol.HinCd
                                Exit Try
                            End If

                            ' Each candidate is compared with every earlier row, including stored
                            ' and deleted ones, so only the later of two equal codes is reported.
                            For chk_row = 0 To intR - 1
                                If .Cells(chk_row, enmCol.HinCd).Text = .Cells(intR, enmCol.HinCd).Text Then
                                    strErr = "商品ｺｰﾄﾞが重複しています"
                                    intPosR = intR
                                    intPosC = enmCol.HinCd
                                    Exit Try
                                End If
                            Next
                        End If
                    Next
                End If
            End With

            intRtn = 0
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' When a cell position is known, the form is re-enabled and the editor shown before
            ' the message. strErr is then cleared so the message is not shown twice.
            If intPosR <> -1 And intPosC <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMeisai
                ShowEditor(intPosR, intPosC)

                If strErr <> "" Then
                    MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErr = ""
                End If
            End If

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn
    End Function

    '******************************************************************************
    '機能：MEISAIデータ登録処理
    '
    '引数：
    '戻値：
    '******************************************************************************
    Private Function KousinSirskHinTnk() As Integer
        ' Turns flagged rows into records for SirskHinTnkWriteList, which writes them all in one
        ' transaction. Runs on the bgWorkerKousin thread and returns 0 or -255.
        Dim strErr As String = ""
        Dim intR As Integer

        Dim lstData As New List(Of CLS_M55_SirskTnk.gtypSirskTnk)
        Dim rec As New CLS_M55_SirskTnk.gtypSirskTnk
        Dim intRtn As Integer = -255


        Try
            With Me.spdMeisai.ActiveSheet
                'データ設定
                For intR = 0 To .RowCount - 1
                    ' rec is reused for every row, so it is reset first; otherwise a directive
                    ' from the previous row would carry over.
                    rec.Initialize()

                    ' A new row (Cnter "-1") becomes Add unless deleted, and a deleted new row
                    ' yields nothing. A stored row becomes Del when checked and Upd otherwise.
                    ' Rows without the change flag yield no record.
                    If CInt(.Cells(intR, enmCol.HenkoFlg).Value) = 1 Then
                        If .Cells(intR, enmCol.Cnter).Text = "-1" Then
                            If CBool(Me.spdMeisai.ActiveSheet.Cells(intR, enmCol.DelBtn).Value) = False Then
                                rec.KousinSiji = MstDef.defKousin.Add
                            End If
                        Else
                            If CBool(Me.spdMeisai.ActiveSheet.Cells(intR, enmCol.DelBtn).Value) = True Then
                                rec.KousinSiji = MstDef.defKousin.Del
                            Else
                                rec.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Only rows given a directive are sent. Supplier code and unit basis come from
                    ' the load snapshot, not from the controls.
                    If rec.KousinSiji <> 0 Then
                        rec.SIRSK_CD = m_sirskCd
                        rec.HIN_CD = .Cells(intR, enmCol.HinCd).Text
                        rec.GTANKA_FL = m_gtankaFl

                        ' Deletes carry only the key fields; inserts and updates also carry both
                        ' prices and the row's counter.
                        If rec.KousinSiji = MstDef.defKousin.Add Or rec.KousinSiji = MstDef.defKousin.Upd Then
                            rec.SIR_TNK_NUKI = CType(.Cells(intR, enmCol.SirTnkNuki).Value, Decimal)
                            rec.SIR_TNK_KOMI = CType(.Cells(intR, enmCol.SirTnkKomi).Value, Decimal)
                            rec.CNTER = CType(.Cells(intR, enmCol.Cnter).Value, Integer)
                        End If

                        lstData.Add(rec)
                    End If
                Next
            End With

            'データ書込み
            If SirskHinTnkWriteList(lstData, strErr) < 0 Then Exit Try

            ' An empty record list also counts as success, because SirskHinTnkWriteList returns 0
            ' without opening a transaction.
            intRtn = 0
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    Private Function SirskHinTnkWriteList(ByRef PI_WriteData As List(Of CLS_M55_SirskTnk.gtypSirskTnk) _
                                    , ByRef PO_ErrMsg As String) As Integer

        ' Tracks whether a transaction is open, so Finally rolls back only a transaction this
        ' method actually began.
        Dim blnTransStart As Boolean            'トランザクション開始フラグ
        Dim intRet As Integer
        Dim rec As CLS_M55_SirskTnk.gtypSirskTnk
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            ' Nothing and an empty list both succeed at once, with no transaction.
            If PI_WriteData Is Nothing Then
                intRtn = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intRtn = 0
                Exit Try
            End If

            'トランザクションの開始
            If m_clsSirTnk.Database.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Records are processed in list order, which is grid row order. Each one is logged
            ' before its database call, and the first failing call leaves the loop with intRtn
            ' still -255.
            blnTransStart = True

            For num As Integer = 0 To PI_WriteData.Count - 1
                rec = PI_WriteData.Item(num)
                Select Case rec.KousinSiji
                    Case MstDef.defKousin.Del
                        Call FK01.FK01_WriteOpeLog("削除", _
                                "仕入先コード: " + Me.txtSirskCd.Text + _
                                ", 商品コード: " + rec.HIN_CD)
                        intRet = m_clsSirTnk.FncDelete(rec, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        Call FK01.FK01_WriteOpeLog("追加", _
                                "仕入先コード: " + Me.txtSirskCd.Text + _
                                ", 商品コード: " + rec.HIN_CD)
                        intRet = m_clsSirTnk.FncInsert(rec, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        Call FK01.FK01_WriteOpeLog("更新", _
                                "仕入先コード: " + Me.txtSirskCd.Text + _
                                ", 商品コード: " + rec.HIN_CD)
                        intRet = m_clsSirTnk.FncUpdate(rec, False, PO_ErrMsg)
                        If intRet <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            'トランザクションのコミット
            Call m_clsSirTnk.Database.Commit()
            ' The flag is cleared after commit, so the rollback in Finally does not run on
            ' success.
            blnTransStart = False
            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Any failure after BeginTrans, whether a returned error or an exception, rolls back
            ' the whole batch, so no partial set of rows is written.
            If intRtn <> 0 And blnTransStart = True Then
                Call m_clsSirTnk.Database.RollBack()                         ' ロールバック
                blnTransStart = False
            End If
        End Try

        Return intRtn

    End Function

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            ' -255 is set before the work begins, so an exception swallowed here still reaches the
            ' completion handler as a failure.
            e.Result = -255

            Dim Rtn As Integer = -255
            Rtn = KousinSirskHinTnk()

            e.Result = Rtn

        Catch ex As Exception

        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErr As String = ""

        Try
            ' Only -255 counts as failure here, and it leads to FK01_FncToTopGamenEx with the
            ' form's handle. A successful save returns to Init mode with the grid hidden.
            If CInt(e.Result) = -255 Then
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strErr)
                Exit Try
            End If

            Call InitControl(strErr)

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
            & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
            & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The confirm button and a lookup selection in txtSirskCd both start loading through
    ''' SubModeKakutei.
    ''' </summary>
    Private Sub btnKakutei_Click(sender As Object, e As EventArgs) Handles btnKakutei.Click
        Call SubModeKakutei()
    End Sub

    ''' <summary>
    ''' Validates the supplier, snapshots the criteria into m_ fields, fetches the currency and
    ''' starts bgWorkerHyoji. The form stays disabled until the worker's completion handler runs,
    ''' unless starting fails.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim strErr As String = ""
        Dim blnF5AsyncStarted As Boolean = False
        Try
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            Call FK01_WriteOpeLog("検索", "仕入先コード: " + txtSirskCd.Text)

            'キーチェック
            If FncErrCheck_Key() <> 0 Then
                Exit Try
            End If

            ' Index 0 of the unit-basis combo maps to "P", and any other index maps to "K".
            m_sirskCd = Me.txtSirskCd.Text
            If cboTnkFl.SelectedIndex = 0 Then
                m_gtankaFl = "P"
            Else
                m_gtankaFl = "K"
            End If
            If chkAllHin.Checked Then
                m_allHin = True
            Else
                m_allHin = False
            End If
            If chkUseKakeRate.Checked Then
                m_useKakeRate = True
            Else
                m_useKakeRate = False
            End If

            ' The currency code comes from lblTukaCd, which txtSirskCd_Validated fills, so
            ' validation must come before this step; the result is then read from gusrFK02_Tuka.
            FK02.FK02_Search_Tuka(lblTukaCd.Text, False, "")
            m_typTuka = gusrFK02_Tuka

            blnF5AsyncStarted = True
            ' The sort index is passed as the worker argument, so the worker does not read
            ' cboSortOrder itself.
            bgWorkerHyoji.RunWorkerAsync(cboSortOrder.SelectedIndex)

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not blnF5AsyncStarted Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strErr As String = ""

        Try
            e.Result = -255

            Dim Rtn As Integer = -255

            '抽出条件の設定
            m_clsSirTnk.m_Joken.Initialize()
            ' Criteria come only from the m_ snapshot fields set on the UI thread before the
            ' worker started.
            m_clsSirTnk.m_Joken.SirskCd = m_sirskCd
            m_clsSirTnk.m_Joken.GTankaFl = m_gtankaFl
            m_clsSirTnk.m_Joken.AllHin = m_allHin
            m_clsSirTnk.m_Joken.UseKakeRate = m_useKakeRate
            ' SelectedIndex arrives as the worker argument and is passed straight through, matching
            ' enmSortOrder and the designer's item order: code, kana, registration, then category
            ' and code.
            m_clsSirTnk.m_Joken.Junjo = CInt(e.Argument)

            '仕入先別商品単価データの取得
            Rtn = m_clsSirTnk.GetSirskTnk(m_sirskTnk, strErr)
            ' Return code 15 is treated as "no rows". Without the all-products option, the load
            ' goes on with an empty result and the user adds rows. With it, a message is shown and
            ' e.Result stays -255.
            If Rtn <> 0 Then
                If Rtn = 15 AndAlso Not m_allHin Then
                    '全品選択でないときはデータなしでも続行
                Else
                    If Rtn = 15 Then
                        ' Message boxes from the worker are marshalled to the UI thread with
                        ' Invoke.
                        Me.Invoke(New MethodInvoker(Sub() MessageBox.Show("商品マスタにデータが登録されていません", C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)))
                    End If
                    Exit Sub
                End If
            End If

            e.Result = 0
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
              & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                Me.Invoke(New MethodInvoker(Sub() MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)))
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Builds the grid from m_sirskTnk, applies styles and cell states, appends the blank input row
    ''' when products are not all listed, scrolls to the top-left cell and switches to Kakutei mode.
    ''' A failed load switches to InitErr.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strErr As String = ""

        Try
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strErr)
                Exit Try
            End If

            Dim sheet As FarPoint.Win.Spread.SheetView = spdMeisai.ActiveSheet
            ' Setting RowCount to 0 first drops the previous load's rows and their styles before
            ' the sheet is resized to the new count.
            sheet.RowCount = 0
            sheet.RowCount = m_sirskTnk.Count
            ' Both reference sales-side columns take their header from the supplier's price kind
            ' shown in lblTkaSyurui.
            sheet.Columns.Get(enmCol.HanbTnkKomi).Label = lblTkaSyurui.Text & "(円)"
            sheet.Columns.Get(enmCol.HanbTnkNuki).Label = lblTkaSyurui.Text & "(円)"
            If sheet.RowCount = 0 Then

            Else
                ' Styles are applied to the whole row range at once; the per-row loop below writes
                ' only values.
                sheet.Cells(0, enmCol.DelBtn, sheet.RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                sheet.Cells(0, enmCol.HinCd, sheet.RowCount - 1, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                sheet.Cells(0, enmCol.HsirTnkNuki, sheet.RowCount - 1, enmCol.SirTnkKomi).StyleName = C_STYLENAME_TANKA
                ' The foreign-currency style is rebuilt for this supplier before it is assigned to
                ' the price column.
                If m_typTuka.TUKA_CD <> "JPY" Then
                    SetGaiTankaStyle()
                    sheet.Cells(0, enmCol.SirTnkNuki, sheet.RowCount - 1, enmCol.SirTnkNuki).StyleName = C_STYLENAME_GAI_TANKA
                End If
                sheet.Cells(0, enmCol.HsirTnkKomi, sheet.RowCount - 1, enmCol.HsirTnkKomi).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                sheet.Cells(0, enmCol.SirTnkKomi, sheet.RowCount - 1, enmCol.SirTnkKomi).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, False)
                For i As Integer = 0 To m_sirskTnk.Count - 1
                    sheet.Cells(i, enmCol.HinCd).Text = Trim(m_sirskTnk(i).HIN_CD)
                    sheet.Cells(i, enmCol.HinRm).Text = Trim(m_sirskTnk(i).HIN_RM)
                    sheet.Cells(i, enmCol.HinNm2).Text = Trim(m_sirskTnk(i).HIN_NM2)
                    sheet.Cells(i, enmCol.HinBnrNm).Text = Trim(m_sirskTnk(i).HIN_BNR_NM1)
                    sheet.Cells(i, enmCol.TaniNm).Text = Trim(m_sirskTnk(i).TANI_NM)
                    sheet.Cells(i, enmCol.KazeiSirRm).Text = Trim(m_sirskTnk(i).KAZEI_SIRRM)
                    sheet.Cells(i, enmCol.HsirTnkNuki).Value = m_sirskTnk(i).HSIR_TNK_NUKI
                    sheet.Cells(i, enmCol.HanbTnkNuki).Value = m_sirskTnk(i).HANB_TNK_NUKI
                    sheet.Cells(i, enmCol.SirTnkNuki).Value = m_sirskTnk(i).SIR_TNK_NUKI
                    sheet.Cells(i, enmCol.HsirTnkKomi).Value = m_sirskTnk(i).HSIR_TNK_KOMI
                    sheet.Cells(i, enmCol.HanbTnkKomi).Value = m_sirskTnk(i).HANB_TNK_KOMI
                    sheet.Cells(i, enmCol.SirTnkKomi).Value = m_sirskTnk(i).SIR_TNK_KOMI
                    sheet.Cells(i, enmCol.KazeiSirCd).Text = Trim(m_sirskTnk(i).KAZEI_SIRCD)
                    sheet.Cells(i, enmCol.Cnter).Value = m_sirskTnk(i).CNTER
                Next

                ' One lock call covers every loaded row. The Cnter read in SetSpdCellLock is the
                ' first row's stored counter.
                If SetSpdCellLock(0, sheet.RowCount - 1, strErr) < 0 Then Exit Sub
            End If

            ' Without the all-products option, the grid always ends with one blank input row, even
            ' when nothing was loaded.
            If Not m_allHin Then
                '全品選択でないときは空行を追加
                If SpdAddRow() < 0 Then Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ' Activating a middle column with Top/Left alignment first, then the delete column
            ' with Nearest, scrolls the grid to its top-left corner.
            spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.HinNm2)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'レコード明細情報表示
            Me.grpMeisai.Visible = True
            ' The delete column has no editor, so focus ends on the grid. With zero rows,
            ' ShowEditor returns without doing anything.
            ShowEditor(0, enmCol.DelBtn)
            ShowSetumei(0, enmCol.DelBtn)

            Call SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                    & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                    & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' The form is re-enabled here on every path, including the failure path and an early
            ' Exit Sub.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "検索ヘルプイベント"
    ''' <summary>
    ''' Enter with a code moves to the next control. Enter with an empty box opens the supplier
    ''' lookup instead.
    ''' </summary>
    Private Sub txtSirskCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSirskCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtSirskCd.Text <> "" Then
                Me.SelectNextControl(txtSirskCd, True, True, True, True)
                Exit Sub
            Else
                txtSirskCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a lookup pick, the validation that loads supplier settings runs at once and then the
    ''' load starts, with no further keystroke.
    ''' </summary>
    Private Sub txtSirskCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtSirskCd.SansyoSelected
        txtSirskCd_Validated(Nothing, Nothing)
        Call SubModeKakutei()
    End Sub

    ''' <summary>
    ''' Loads the supplier record and copies its price kind, rate, tax handling, currency and
    ''' rounding mode into the labels, the grid headers and m_clsSirTnk. Loading and editing depend
    ''' on these values.
    ''' </summary>
    Private Sub txtSirskCd_Validated(sender As Object, e As EventArgs) Handles txtSirskCd.Validated
        Dim strErr As String = ""

        Try
            If txtSirskCd.Text = "" Then Exit Try
            ' An unknown code clears the box, so FncErrCheck_Key rejects it later. The labels keep
            ' their earlier text.
            If m_clsSirsk.GetOneSirsk(Me.txtSirskCd.Text, strErr, MstDef.defFindSiyoKbn.All) <> 0 Then
                Me.txtSirskCd.Text = ""
                Exit Try
            End If

            ' The price-kind text set here feeds the help texts and the reference column headers.
            Select Case m_clsSirsk.myData.TKA_SYURUI
                Case genmSirskTkaSyurui.HyojunUri
                    Me.lblTkaSyurui.Text = "標準売上単価"
                Case genmSirskTkaSyurui.HyojunSir
                    Me.lblTkaSyurui.Text = "標準仕入単価"
                Case genmSirskTkaSyurui.HyojunGenka
                    Me.lblTkaSyurui.Text = "標準原価単価"
            End Select
            ' The rate is shown as a percentage; a rate of 80 shows as "80%".
            Me.lblTkaKakeRate.Text = CStr(m_clsSirsk.myData.TKA_KAKE_RATE) & "%"
            Select Case m_clsSirsk.myData.TAX_PROC_FL
                Case genmTaxProcFl.SeiqSoto
                    Me.lblTaxProcFl.Text = "請求時外税"
                Case genmTaxProcFl.DenSoto
                    Me.lblTaxProcFl.Text = "伝票毎外税"
                Case genmTaxProcFl.DenUti
                    Me.lblTaxProcFl.Text = "伝票毎内税"
                Case genmTaxProcFl.Nasi
                    Me.lblTaxProcFl.Text = "税計算なし"
            End Select
            Me.lblTukaCd.Text = m_clsSirsk.myData.TUKA_CD
            ' The price column header shows the currency only when foreign-currency use is
            ' enabled, for example "単価(USD)" for a USD supplier.
            If gunyGAIKOKU_RIYO = genmKyokaKbn.Ari Then
                If m_clsSirsk.myData.TUKA_CD = "JPY" Then
                    Me.spdMeisai.ActiveSheet.ColumnHeader.Cells(1, enmCol.SirTnkNuki).Text = "単価(円)"
                Else
                    Me.spdMeisai.ActiveSheet.ColumnHeader.Cells(1, enmCol.SirTnkNuki).Text = "単価(" & m_clsSirsk.myData.TUKA_CD & ")"
                End If
            End If
            ' Tax-included columns are shown only for JPY suppliers, which also takes them out of
            ' arrow-key navigation.
            Dim blnJpyFl As Boolean = m_clsSirsk.myData.TUKA_CD = "JPY"
            Me.spdMeisai.ActiveSheet.Columns(enmCol.HsirTnkKomi).Visible = blnJpyFl
            Me.spdMeisai.ActiveSheet.Columns(enmCol.HanbTnkKomi).Visible = blnJpyFl
            Me.spdMeisai.ActiveSheet.Columns(enmCol.SirTnkKomi).Visible = blnJpyFl

            ' These values are handed to the data class ahead of the load; RoundingMode is also
            ' used for the tax-included rounding in CellUpdateFromEditor.
            m_clsSirTnk.m_sirTKA_KAKE_RATE = m_clsSirsk.myData.TKA_KAKE_RATE
            m_clsSirTnk.m_sirTKA_SYURUI = m_clsSirsk.myData.TKA_SYURUI
            m_clsSirTnk.RoundingMode = m_clsSirsk.myData.KNG_HSU_FL

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                    & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                    & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Looks up one product for the current supplier and fills row PI_Row's name, category, tax and
    ''' price columns from the first result. Returns 0 on success and -255 otherwise.
    ''' </summary>
    Private Function SetHinInfo(ByVal PI_HinCd As String, ByVal PI_Row As Integer) As Integer
        Dim strErr As String = ""
        Dim Rtn As Integer
        Dim intRtn As Integer = -255

        Try
            '商品情報の設定
            m_clsSirTnk.m_Joken.Initialize()
            ' The code range is a single code. AllHin is forced to True so the product is found
            ' even when this supplier has no price stored for it yet.
            m_clsSirTnk.m_Joken.SirskCd = m_sirskCd
            m_clsSirTnk.m_Joken.HinCd1 = PI_HinCd
            m_clsSirTnk.m_Joken.HinCd2 = PI_HinCd
            If cboTnkFl.SelectedIndex = 0 Then
                m_clsSirTnk.m_Joken.GTankaFl = "P"
            Else
                m_clsSirTnk.m_Joken.GTankaFl = "K"
            End If
            m_clsSirTnk.m_Joken.AllHin = True
            m_clsSirTnk.m_Joken.UseKakeRate = m_useKakeRate
            m_clsSirTnk.m_Joken.Junjo = cboSortOrder.SelectedIndex

            '仕入先別商品単価データの取得
            Rtn = m_clsSirTnk.GetSirskTnk(m_sirskTnk, strErr)
            ' Return code 15 gets a "product not found" message; other failures keep the message
            ' from GetSirskTnk.
            If Rtn <> 0 Then
                If Rtn = 15 Then
                    strErr = "商品情報が取得できませんでした"
                End If
                Exit Try
            End If
            With Me.spdMeisai.ActiveSheet
                ' The branch follows the editor's text, not PI_HinCd. When the code is blank, the
                ' descriptive columns are cleared and all six prices set to zero.
                If Me.txtItiranMstCd.Text.Trim <> "" Then
                    .Cells(PI_Row, enmCol.HinRm).Text = Trim(m_sirskTnk(0).HIN_RM)
                    .Cells(PI_Row, enmCol.HinNm2).Text = Trim(m_sirskTnk(0).HIN_NM2)
                    .Cells(PI_Row, enmCol.HinBnrNm).Text = Trim(m_sirskTnk(0).HIN_BNR_NM1)
                    .Cells(PI_Row, enmCol.TaniNm).Text = Trim(m_sirskTnk(0).TANI_NM)
                    .Cells(PI_Row, enmCol.KazeiSirRm).Text = Trim(m_sirskTnk(0).KAZEI_SIRRM)
                    .Cells(PI_Row, enmCol.HsirTnkNuki).Value = m_sirskTnk(0).HSIR_TNK_NUKI
                    .Cells(PI_Row, enmCol.HanbTnkNuki).Value = m_sirskTnk(0).HANB_TNK_NUKI
                    .Cells(PI_Row, enmCol.SirTnkNuki).Value = m_sirskTnk(0).SIR_TNK_NUKI
                    .Cells(PI_Row, enmCol.HsirTnkKomi).Value = m_sirskTnk(0).HSIR_TNK_KOMI
                    .Cells(PI_Row, enmCol.HanbTnkKomi).Value = m_sirskTnk(0).HANB_TNK_KOMI
                    .Cells(PI_Row, enmCol.SirTnkKomi).Value = m_sirskTnk(0).SIR_TNK_KOMI
                    .Cells(PI_Row, enmCol.KazeiSirCd).Text = Trim(m_sirskTnk(0).KAZEI_SIRCD)
                Else
                    .Cells(PI_Row, enmCol.HinRm, PI_Row, enmCol.KazeiSirRm).Text = ""
                    .Cells(PI_Row, enmCol.HsirTnkNuki, PI_Row, enmCol.SirTnkKomi).Value = 0
                End If
            End With

            intRtn = 0
        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_PG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Builds a currency cell type whose decimals follow the supplier's currency and assigns it to
    ''' the styGaiTnk named style. Cells already using that style pick up the new format.
    ''' </summary>
    Private Sub SetGaiTankaStyle()
        Dim ct As New CurrencyCellType()
        ct.AcceptsArrowKeys = CType(3, FarPoint.Win.SuperEdit.AcceptsArrowKeys)
        ' With TANKA_KETA 2, the value 1234.5 displays as "1,234.50"; the range and separators
        ' match the standard price style.
        ct.DecimalPlaces = m_typTuka.TANKA_KETA
        ct.DecimalSeparator = "."
        ct.DropDownButton = False
        ct.FixedPoint = True
        ct.LeadingZero = LeadingZero.No
        ct.MaximumValue = New Decimal(999999999)
        ct.MinimumValue = New Decimal(0)
        ct.NegativeRed = True
        ct.ShowCurrencySymbol = False
        ct.ShowSeparator = True
        ct.Separator = ","
        ct.SpinButton = False
        Dim ns As New FarPoint.Win.Spread.NamedStyle()
        ' Find relies on SetSpdDefine having registered the styGaiTnk style.
        Me.spdMeisai.NamedStyles.Find(C_STYLENAME_GAI_TANKA).CellType = ct   'スタイルに変換タイプを転送
    End Sub

End Class
