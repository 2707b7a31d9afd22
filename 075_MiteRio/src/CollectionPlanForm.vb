Option Explicit On

Imports AdvanceSoftware.VBReport
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Imports System.IO

Imports MiteRio.MDL_LU19_Main
Imports MiteRio.CollectionScheduleReport

Public Class CollectionPlanForm
    Inherits FRM_COM01_001

#Region "固定値(Const)"
    ''' <summary>
    ''' SetSpdDefine registers these three style names on spdMain, and ShowData then assigns them
    ''' cell by cell, so a renamed constant changes both places at once. The currency style is
    ''' registered with a range of plus or minus 99999999999999 and no decimals.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                   ' テキスト用スタイル名
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"        ' テキスト用スタイル名
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"           ' 通貨用スタイル名

    Private Const C_COLWIDTH_YMD As Integer = 80                              ' 日付型の列幅
    Private Const C_COLWIDTH_SEQSKCD As Integer = 115                         ' 請求先コードの列幅
    Private Const C_COLWIDTH_KIN As Integer = 105                             ' 金額型の列幅
#End Region

#Region "共通の固定値(Const)"
    ''' <summary>
    ''' The name starts with a backslash because it is appended directly to gstrXlsDirNm.
    ''' SubF10Syori and PrintCommon both check that the joined path exists before anything is
    ''' printed, and PrintData and PrintDataJI load it as the VBReport design file.
    ''' </summary>
    Private Const C_XLS_FMT_FILENM As String = "\FkHb_ListFmtLU19_担当者別回収予定・実績表.xlsx"     ' フォーマットファイル名称
    ''' <summary>
    ''' PrintCommon passes NM1 to Page.Start for the forecast and NM2 for the actual report.
    ''' SubF11Syori also uses NM2 as the sheet title when exporting the actual grid to Excel.
    ''' </summary>
    Private Const C_XLS_SHEET_NM1 As String = "担当者別回収予定" ' フォーマットファイル(エクセル出力用)シート名
    Private Const C_XLS_SHEET_NM2 As String = "担当者別回収実績表" ' フォーマットファイル(エクセル出力用)シート名

    ''' <summary>
    ''' PrintCommon copies these values into the m_Design_ fields. With a start row of 11 and a
    ''' repeat height of 54, KaiPage breaks once m_xlsOutRowCount reaches 43 (43 + 11 = 54), so a
    ''' page holds the records numbered 0 to 42. The column counts 13 and 12 set the width of the
    ''' borders and bold ranges and equal the ListEnd values of enmCol and enmColJi.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 11                         ' デザインの明細開始行
    Private Const C_DSN_ROWS As Integer = 1                              '   〃   行数
    Private Const C_DSN_COLS_YO As Integer = 13                          '   〃   列数
    Private Const C_DSN_COLS_JI As Integer = 12                          '   〃   列数
    Private Const C_DSN_PAGEROW As Integer = 54                          '   〃   繰返し行数

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"              ' 変換マクロファイル名称
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"         ' 変換マクロ名
#End Region

#Region "デリゲート"


#End Region

#Region "構造定義"

    Private Structure typResult
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs        ' 締め日チェック関数の引数

        Public Sub Initialize()
            SimeYmdChkArgs.Initialize()
        End Sub

    End Structure

#End Region

#Region "列挙型定義"

    ''' <summary>
    ''' Column order of the forecast grid. ShowData writes the literal indices 0 to 12 in this same
    ''' order, from the collection date at 0 to the bill due date at 12, and ListEnd evaluates to
    ''' 13, the same as C_DSN_COLS_YO.
    ''' </summary>
    Private Enum enmCol            ' 列番号index
        KaisyuYmd
        SeqskCd
        SeqskRm
        SimeYmd
        PreviousBilled
        Simenyu
        OutOfScopeSales
        KaisyuKin
        Genkin
        Furikomi
        Tegata
        Sonota
        TegataYmd
        ListEnd
    End Enum

    ''' <summary>
    ''' Column order of the actual grid. ShowData fills the indices 0 to 11 in this order, from the
    ''' billing code at 0 to the rate at 11, and ListEnd evaluates to 12, the same as C_DSN_COLS_JI.
    ''' </summary>
    Private Enum enmColJi
        SeqskCd
        SeqskRm
        KaisyuYmd
        KaisyuKin
        Genkin
        Kogitte
        Furikomi
        Tegata
        Sonota
        Jisseki
        Balance
        Ritu
        ListEnd
    End Enum

    ''' <summary>
    ''' SubChangeMode applies these states. InitErr hides the input panel and disables F5 to F11,
    ''' Init shows the panel, and Hyoji shows spdMain and gives it focus after a search.
    ''' </summary>
    Private Enum MyMode
        InitErr                                                 ' 起動時Error(初期状態）
        Init                                                    ' 起動時Error以外(初期状態）
        Hyoji                                                   ' 表示後
    End Enum

    Private Enum SheetKind
        Plan
        Jisseki
    End Enum

    Private m_chkInsatuOn As Ctl_ColorCheck


#End Region

#Region "変数"
    Private m_mode As MyMode                                    ' フォームのモード
    ''' <summary>
    ''' GetData or GetDataJI fills this set. Each DataTable is one group: its first row supplies
    ''' GRP_CD and GRP_RM for the sheet name and the page header. The display and print code treat
    ''' the last table as the grand total. Each fetch disposes the set and replaces it, so the grid
    ''' on screen and a later printout can come from different fetches.
    ''' </summary>
    Private m_ds As DataSet
    Private m_ds_KA As DataSet

    ''' <summary>
    ''' Emptied before each print and each export. KaiPage writes its content into the 条件 cell of
    ''' every new page, and SubF11Syori passes it to Com08.SetExceDirectOut.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder         ' 印刷時の条件
    ''' <summary>
    ''' Row offset of the next record on the current page. It is set to 0 at the start of each table
    ''' and by KaiPage on a page break, and it grows by m_Design_Rows after each record. KaiPage,
    ''' PrintKeisen and the bold-row ranges all read it.
    ''' </summary>
    Private m_xlsOutRowCount As Integer                         ' 現在の帳票出力行位置

    ''' <summary>
    ''' PrintCommon sets these from the C_DSN_ constants before PrintData or PrintDataJI runs.
    ''' KaiPage and PrintKeisen read them, and they stay at the Integer default of 0 until the first
    ''' print.
    ''' </summary>
    Private m_Design_StartRow As Integer                               ' デザインの明細開始行
    Private m_Design_Rows As Integer                                    '   〃   行数
    Private m_Design_Cols As Integer                                    '   〃   列数
    Private m_Design_PageRow As Integer                               '   〃   繰返し行数
    Private m_Design_ShtNm As String

    Private m_Result() As typResult

    ''' <summary>
    ''' GetKaisyuJissekiData builds this from the target month: the first four digits, 年, the next
    ''' two digits, then 月回収実績. KaiPage writes it on each new page, so the forecast report carries
    ''' whatever the last actual fetch left here.
    ''' </summary>
    Private m_titleJissekiMon As String                         '帳票表示用　タイトル年月（回収実績　YYYY年MM月）

#End Region


#Region "フォームイベント"

    ''' <summary>
    ''' Restores the saved window and option settings, then fills the combos and clears the inputs.
    ''' Any exception is turned into a message in the Catch; the Finally shows that message and sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim wstrMsg As String = ""      ' エラーメッセージ
        Dim wstrIniVal As String = ""   ' 読込値
        Try
            'タイトルの設定
            Me.Text = lblFrmTitle.Text

            ' The input panel stays hidden until Load switches to Init mode, so a startup failure
            ' that leads to InitErr never shows it.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' 前回終了時のサイズを復元する
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name,
                    "WindowState", wstrIniVal) = 0) And wstrIniVal <> "" Then
                ' FormClosing saved WindowState as its numeric value, which is why it is compared
                ' with CStr of the enum. A maximized window is restored maximized. A minimized one
                ' is not restored and keeps the designer size. Any other state restores width,
                ' height, top and left, each only when its own key reads back without error and is
                ' not blank.
                If wstrIniVal = CStr(FormWindowState.Maximized) Then
                    '最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wstrIniVal <> CStr(FormWindowState.Minimized) Then
                    If ((Com05_IniGet(gstrMyPgIniFullPath, Me.Name,
                            "GamenWidth", wstrIniVal) = 0) And wstrIniVal <> "") Then
                        Me.Width = CType(wstrIniVal, Integer)
                    End If

                    If ((Com05_IniGet(gstrMyPgIniFullPath, Me.Name,
                            "GamenHeight", wstrIniVal) = 0) And wstrIniVal <> "") Then
                        Me.Height = CType(wstrIniVal, Integer)
                    End If

                    If ((Com05_IniGet(gstrMyPgIniFullPath, Me.Name,
                            "GamenTop", wstrIniVal) = 0) And wstrIniVal <> "") Then
                        Me.Top = CType(wstrIniVal, Integer)
                    End If

                    If ((Com05_IniGet(gstrMyPgIniFullPath, Me.Name,
                            "GamenLeft", wstrIniVal) = 0) And wstrIniVal <> "") Then
                        Me.Left = CType(wstrIniVal, Integer)
                    End If
                End If
            End If

            ' プレビューモード
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", wstrIniVal) = 0 And wstrIniVal = "0") Then
                ' Preview is on by default: only an explicit 0 under the Preview key turns it off,
                ' so a missing key or a read error leaves it checked.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' NYU set to 1 gives the combo's own Tag the value 1, and anything else gives 0. That
            ' Tag is used further down to preselect the matching list item once AddList has
            ' created the items.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "NYU", wstrIniVal) = 0 And wstrIniVal = "1") Then
                AfterClosingReceiptCombo.Tag = 1
            Else
                AfterClosingReceiptCombo.Tag = 0
            End If

            ' m_Joken must be initialised before its Kind and BusinessCode are read below.
            m_Joken.Initialize()
            ReadIni()

            ' Docking is laid out from the back of the z-order. After these three calls pnlTitle
            ' is docked first, then pnlFoot, and the fill-docked pnl1 takes the space that is
            ' left.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid stays hidden until a search displays results or SubChangeMode enters Hyoji.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message when it fails, so the constructor simply stops
            ' here. The month box, the combos and the code boxes below are then left unset.
            If SetSpdDefine() <> 0 Then Exit Sub

            ' The month defaults to the current month as six digits, yyyyMM. The comparisons in
            ' the radio and Validated handlers rely on this form. The radio button follows
            ' m_Joken.Kind as it stands after Initialize.
            txtSiteiYm.Text = Format(Now(), "yyyyMM")
            If m_Joken.Kind = ReportKind.Forecast Then
                radMarkYotei.Checked = True
            ElseIf m_Joken.Kind = ReportKind.Jisseki Then
                radMarkJisseki.Checked = True
            End If

            ' A message returned by a combo-filling call stays in wstrMsg. The Finally then shows
            ' it and sets DialogResult to Abort even though the rest of the setup ran.
            FK04_SetCombo_Jigyou(True, wstrMsg, BusinessOfficeCombo)

            ' Tags 0 and 1 are the values saved under the NYU key and passed on as m_Joken.ReceiptType.
            AfterClosingReceiptCombo.AddList("本日まで", 0)
            AfterClosingReceiptCombo.AddList("対象年月前月末まで", 1)

            ' Preselects the office that matches m_Joken.BusinessCode, and the receipt-range item
            ' whose Tag matches the Tag read from the INI file above.
            FK04_GetComboSelectIndex(BusinessOfficeCombo, m_Joken.BusinessCode, True, 0, 0)
            FK04_GetComboSelectIndex(AfterClosingReceiptCombo, AfterClosingReceiptCombo.Tag, True, 0, 0)

            txtTanCd.Text = ""
            lblTanRm.Text = ""

            ' Clearing each code box and calling CdCheck leaves both boxes and their name labels
            ' empty. FncErrCheck skips the range check when either box is blank.
            BillingCodeFromBox.Text = ""
            BillingCodeFromBox.CdCheck()
            BillingCodeToBox.Text = ""
            BillingCodeToBox.CdCheck()

            ' The deposit group list is rebuilt and its first item selected. The fetch methods
            ' later read SelectedItem.Text, which throws if nothing is selected.
            cboNyukinGrpKbn.Items.Clear()
            FK04_SetCombo_NyukinGrp(True, wstrMsg, cboNyukinGrpKbn)
            cboNyukinGrpKbn.SelectedIndex = 0


        Catch ex As Exception
            ' A StackTrace created here begins in the current method, so frame 0 names this method
            ' and its class rather than the callee that threw. The same pattern recurs in most
            ' methods of the form.
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers the program as active and installs the shortcut keys, then switches to Init mode.
    ''' </summary>
    Private Sub FRM_LU20_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim wstrMsg As String = ""      ' エラーメッセージ

        Try
            ' A negative return leaves through the Finally. If it also produced a message, that
            ' message is shown and the mode becomes InitErr; otherwise no mode change happens and
            ' pnl1 stays hidden as the constructor left it.
            If FK01.FK01_UpdateActivePG(gstrPgID, Handle, wstrMsg) < 0 Then Exit Sub

            SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' 画面の初期化（モードを入力可に変更）
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves geometry, the preview flag and the receipt-range choice under this form's name, in the
    ''' keys the constructor reads back. Geometry is saved even when the window is minimized; the
    ''' constructor copes with that by not restoring size for that state. WriteIni then writes
    ''' PreviewOn and writes NYU again by the same rule.
    ''' </summary>
    Private Sub FRM_LU19_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'ログ出力
        FK01_WriteOpeLog("終了", "")

        ' 終了時のサイズを保存する
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
            "WindowState", WindowState)

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
            "GamenWidth", Me.Width)

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
            "GamenHeight", Me.Height)

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
            "GamenTop", Me.Top)

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
            "GamenLeft", Me.Left)

        ' プレビューモード
        If chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Reading SelectedItem.Tag needs a selected item. CStr makes an integer Tag of 1 and a
        ' string "1" compare the same.
        If CStr(AfterClosingReceiptCombo.SelectedItem.Tag) = "1" Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NYU", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NYU", "0")
        End If

        ' INIファイル出力	
        WriteIni()
    End Sub

    ''' <summary>
    ''' Keys are acted on only when no custom drop-down is open and the form is enabled. F1
    ''' therefore cannot start a second search while btnSearch_Click has the form disabled, and keys
    ''' pressed in an open drop-down are left to that control.
    ''' </summary>
    Private Sub FRM_LU20_001_KeyDown(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) _
                                     Handles Me.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled = True Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Enter is marked handled only on chkPreview; every other control keeps
                        ' its normal Enter handling.
                        Select Case Me.ActiveControl.Name
                            Case "chkPreview"
                                e.Handled = True
                        End Select
                    Case Keys.F1
                        e.Handled = True
                        btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub

#End Region

#Region "スプレッドの初期設定"
    ''' <summary>
    ''' スプレッドの初期設定
    ''' </summary>
    ''' <returns> 0   : 正常終了
    '''           0以外:エラー
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SetSpdDefine() As Integer
        ' Sets up the two template sheets that ShowData copies: R1C1 addressing, normal operation
        ' mode, no row header, the three named styles and column merging. It returns 0 only after
        ' all three style registrations succeed; otherwise it returns -255 and shows the message
        ' that SpdComm returned.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try
            spdMain.TabStripPlacement = TabStripPlacement.Bottom

            ' フォーカスインジケータを非表示に変更
            SpdComm.SetFocusIndicator(spdMain)

            ' 入力モードEnter抑止
            SpdComm.ChangeInputmap(spdMain)

            ' These settings apply to sheet 0 only. ShowData hides the row header again on every
            ' sheet it generates.
            spdMain.Sheets(0).ReferenceStyle = ReferenceStyle.R1C1            ' スプレッドのセル番地指定形式をR1C1スタイルにする
            spdMain.Sheets(0).OperationMode = OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            ' 名前付きスタイル登録
            ' テキストセル用
            If SpdComm.AddNamedStyle_Text(spdMain, _
                                          C_STYLENAME_TEXT, _
                                          wstrMsg, 255, True, CellHorizontalAlignment.Left, _
                                          CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try leaves wintRtn at -255, and the Finally shows the message that the
                ' failed registration put into wstrMsg.
                Exit Try
            End If
            ' テキストセル用
            If SpdComm.AddNamedStyle_Text(spdMain, _
                                          C_STYLENAME_TEXT_RIGHT, _
                                          wstrMsg, 255, True, CellHorizontalAlignment.Right, _
                                          CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' 通貨セル用
            If SpdComm.AddNamedStyle_Currency(spdMain, _
                                              C_STYLENAME_CURRENCY, 0, _
                                              -99999999999999.0, 99999999999999.0, _
                                              True, wstrMsg, True, True, True, CellHorizontalAlignment.Right, _
                                              CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            '// ***追加 2014/08/06 キリ番号8-5
            With spdMain.Sheets(0)

                ' MergePolicy.Always lets adjacent equal values show as one cell. It is set on
                ' columns 0 to 2 of the forecast template (collection date, billing code, billing
                ' name) and on columns 0 to 1 of the actual template (billing code, billing name).
                ' ShowData serializes its sheet copies from these templates.
                .SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(2, FarPoint.Win.Spread.Model.MergePolicy.Always)

            End With
            With spdMain.Sheets(1)

                .SetColumnMerge(0, FarPoint.Win.Spread.Model.MergePolicy.Always)
                .SetColumnMerge(1, FarPoint.Win.Spread.Model.MergePolicy.Always)

            End With
            '// ***追加 ここまで

            wintRtn = 0

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn
    End Function
#End Region

#Region "ボタン"

    ''' <summary>
    ''' Uses string comparison. An empty To box, which sorts before any non-empty text, or a To code
    ''' lower than From is replaced by the From code together with its name label; for example, From
    ''' 00100 with To blank leaves both at 00100. A To code higher than From is kept.
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles BillingCodeFromBox.Validated
        If BillingCodeToBox.Text < BillingCodeFromBox.Text Then
            BillingCodeToBox.Text = BillingCodeFromBox.Text
            BillingToNameLabel.Text = BillingFromNameLabel.Text
        End If
    End Sub

    ''' <summary>
    ''' 集計
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Validates the inputs, logs the search, opens the two-stage progress dialog, fetches data
        ' for the chosen report and builds the sheets with ShowData. An Exit Sub inside the Try
        ' still runs the Finally, which closes any dialog still held in m_frmSyori, re-enables the
        ' form and shows wstrMsg. Helpers that fail show their own message and leave wstrMsg empty
        ' here, so no second message appears.
        Dim wstrMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own messages and restores the form before returning -255.
            ' wstrMsg stays empty, so the Finally here only closes nothing and restores the form
            ' again.
            If FncErrCheck() < 0 Then Exit Sub

            ''" 2015/02/24 START
            Select Case True
                Case radMarkJisseki.Checked
                    FK01_WriteOpeLog("集計", "対象年月: " & txtSiteiYm.Text & ", 実績表, 事業所コード: " & BusinessOfficeCombo.Text & ", 請求先担当者: " & txtTanCd.Text)
                Case radMarkYotei.Checked
                    FK01_WriteOpeLog("集計", "対象年月: " & txtSiteiYm.Text & ", 予定表, 事業所コード: " & BusinessOfficeCombo.Text & ", 請求先担当者: " & txtTanCd.Text)
            End Select
            ''" 2015/02/24 END

            spdMain.Visible = False

            '進捗状況ダイアログを開く
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' The dialog is stored in the shared field because the fetch methods call SetBarValue,
            ' CountUp and CancelClicked on m_frmSyori directly.
            m_frmSyori.SetBarValue(1, 0, 0)

            If radMarkYotei.Checked Then
                If GetKaisyuYoteiData() < 0 Then
                    Exit Sub
                End If
            Else
                If GetKaisyuJissekiData() < 0 Then
                    Exit Sub
                End If
            End If

            ' No tables means the fetch returned nothing. If tables exist but the first one has no
            ' rows, ShowData and the active-cell setup are skipped, yet the code still reaches
            ' SubChangeMode(Hyoji) below, which shows spdMain with whatever sheets it already
            ' holds.
            If m_ds.Tables.Count < 1 Then
                wstrMsg = "集計結果は０件でした。"
                Exit Sub
            End If


            If m_ds.Tables(0).Rows.Count <> 0 Then
                m_frmSyori.SetBarValue(1, 0, 0)
                If ShowData() < 0 Then
                    Exit Sub
                End If

                spdMain.Visible = True

                '進捗状況ダイアログのバーを進める
                m_frmSyori.CountUp(1)

                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ' 中止ボタンが押されてる場合
                    wstrMsg = "処理を中止しました。"
                    Exit Sub
                End If

                'アクティブセルの設定
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                ' Showing cell (0,1) at the top-left and then cell (0,0) at the bottom-right
                ' scrolls the grid to its first row and column and leaves the active cell at
                ' (0,0).
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Bottom, HorizontalPosition.Right)

            End If

            '最前面に表示
            FK01_FncToTopGamen(Me.Handle, wstrMsg)

            ' ダイアログボックスを閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default


            ' ShowData has already set Hyoji. Setting it again after the dialog closes moves focus
            ' back to spdMain.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    '最前面に表示
                    FK01_FncToTopGamen(Me.Handle, "")

                    ' ダイアログボックスを閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                Dim objErr As Exception = ex
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "補助関数"

#Region "データオブジェクトからドロップダウン中か調べる"
    ''' <summary>
    ''' データオブジェクトからドロップダウン中か調べる
    ''' </summary>
    ''' <param name="sender">イベントの発生したオブジェクト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        ' Matches on the runtime type name as a string. A control of any other type, including a
        ' subclass with a different name, returns False. The result is True only when one of the
        ' four listed type names matches and that control reports DroppedDown.
        Dim wblnReturnVal As Boolean = False
        Select Case sender.GetType.Name
            Case "Ctl_ColorText"
                If DirectCast(sender, Ctl_GcColorText).DroppedDown = True Then
                    wblnReturnVal = True
                End If
            Case "Ctl_ColorDate"
                If DirectCast(sender, Ctl_GcColorDate).DroppedDown = True Then
                    wblnReturnVal = True
                End If
            Case "Ctl_ColorNum"
                If DirectCast(sender, Ctl_GcColorNum).DroppedDown = True Then
                    wblnReturnVal = True
                End If
            Case "Ctl_ColorCombo"
                If DirectCast(sender, Ctl_GcColorCombo).DroppedDown = True Then
                    wblnReturnVal = True
                End If
        End Select
        Return wblnReturnVal
    End Function

#End Region

#Region "集計時エラーチェック"
    ''' <summary>
    ''' 集計時エラーチェック
    ''' </summary>
    ''' <returns>  0   : 正常終了
    '''           -255 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        ' Returns 0 when the month is filled and the billing range is either incomplete or in
        ' order. The empty-month error is shown at ErrExit and then cleared so the Finally does
        ' not show it a second time. The range error leaves wstrMsg set for the Finally to show.
        ' Both errors move focus to the box at fault.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try

            '対象年月必須入力
            If Trim(txtSiteiYm.Text) = "" Then
                Me.ActiveControl = txtSiteiYm
                wstrMsg = "期間を指定してください"
                GoTo ErrExit
            End If

            ' The range is checked only when both boxes are non-blank, and it uses string
            ' comparison. For example, From 200 with To 1000 fails, because "200" sorts after
            ' "1000".
            If Trim(BillingCodeFromBox.Text) <> "" And Trim(BillingCodeToBox.Text) <> "" _
                AndAlso BillingCodeFromBox.Text > BillingCodeToBox.Text Then
                Me.ActiveControl = BillingCodeFromBox
                wstrMsg = "請求先の範囲指定が不正です"
                Exit Try
            End If

            wintRtn = 0
            Exit Try

' Reached only through GoTo for the empty month, since Exit Try skips it on success. The form is
' re-enabled here because btnSearch_Click disabled it before the call.
ErrExit:
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            wstrMsg = ""
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn
    End Function
#End Region

    ''' <summary>
    ''' データ取得【回収予定】
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKaisyuYoteiData() As Integer
        ' Copies the screen inputs into m_Joken, replaces m_ds with a new DataSet filled by
        ' GetData, then checks the cancel button. It returns 0 on success, and -255 when GetData
        ' fails, the user cancels or an exception occurs, with any message shown here. It calls
        ' m_frmSyori, so the caller must open the progress dialog first.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try
            m_Joken.ForecastYmd = Trim(txtSiteiYm.Text)

            ' Takes the month before the target month. Com06_DayFmt turns the input into a date
            ' string, DateAdd subtracts one month, and the slashes are removed from the resulting
            ' date text. ZenYoteiMatu keeps the first six characters, which are the year and month
            ' when the text reads yyyy/MM/dd, and adds 99 as the day part.
            m_Joken.ZenYoteiGessyo = Replace(DateAdd(DateInterval.Month, -1, CDate(Com06_DayFmt(txtSiteiYm.Text))), "/", "")
            m_Joken.ZenYoteiMatu = m_Joken.ZenYoteiGessyo.Substring(0, 6) & "99"

            ' The callers use this method only when radMarkYotei is checked. ShowData and
            ' PrintCommon choose the layout from Kind, so it must be set before either of them
            ' runs.
            If radMarkYotei.Checked = True Then
                m_Joken.Kind = ReportKind.Forecast
            Else
                m_Joken.Kind = ReportKind.Jisseki
            End If

            ' Both combos need a selected item. The receipt-range Tag is passed on even while
            ' txtSiteiYm_Validated keeps the combo disabled; in that case it sits on the Tag 1
            ' item.
            m_Joken.BusinessCode = BusinessOfficeCombo.SelectedItem.Tag
            m_Joken.ReceiptType = AfterClosingReceiptCombo.SelectedItem.Tag

            m_Joken.TanCd = Trim(txtTanCd.Text)

            m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim

            m_Joken.SlipCodeFrom = BillingCodeFromBox.Text.Trim
            m_Joken.SlipCodeTo = BillingCodeToBox.Text.Trim

            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous DataSet is disposed before the new one is created, so no DataTable from
            ' the last fetch should be used after this point. The grid is unaffected because
            ' ShowData copied values into cells.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            ' データの取得
            If GetData(m_ds, wstrMsg) < 0 Then
                Exit Try
            End If

            '進捗状況ダイアログのバーを進める
            m_frmSyori.CountUp(0)

            ' DoEvents lets the dialog handle a cancel click. After a cancel, the newly filled
            ' m_ds stays in place, but the method returns -255 with the abort message.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                ' 中止ボタンが押されてる場合
                wstrMsg = "処理を中止しました。"
                Exit Try
            End If


            wintRtn = 0

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wintRtn
    End Function
    ''' <summary>
    ''' データ取得【回収実績】
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKaisyuJissekiData() As Integer
        ' Follows the same flow as the forecast fetch, with these differences: it sets Kind to
        ' Jisseki without checking the radio buttons, stores the month in ForecastMonth instead of
        ' ForecastYmd, builds m_titleJissekiMon and fills m_ds through GetDataJI.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try

            m_Joken.ZenYoteiGessyo = Replace(DateAdd(DateInterval.Month, -1, CDate(Com06_DayFmt(txtSiteiYm.Text))), "/", "")
            m_Joken.ZenYoteiMatu = m_Joken.ZenYoteiGessyo.Substring(0, 6) & "99"

            ' Setting Kind here is what makes ShowData and PrintCommon choose the actual layout
            ' and PrintDataJI.
            m_Joken.Kind = ReportKind.Jisseki
            m_Joken.ForecastMonth = Trim(txtSiteiYm.Text)

            m_Joken.BusinessCode = BusinessOfficeCombo.SelectedItem.Tag
            m_Joken.ReceiptType = AfterClosingReceiptCombo.SelectedItem.Tag

            m_Joken.TanCd = Trim(txtTanCd.Text)

            m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim

            m_Joken.SlipCodeFrom = BillingCodeFromBox.Text.Trim

            m_Joken.SlipCodeTo = BillingCodeToBox.Text.Trim

            ' The month text needs at least six characters. A shorter value makes Substring throw,
            ' and the Catch shows the error and returns -255.
            Dim hiduke As Date = New Date(m_Joken.ForecastMonth.Substring(0, 4), m_Joken.ForecastMonth.Substring(4, 2), 1)
            m_titleJissekiMon = m_Joken.ForecastMonth.Substring(0, 4) & "年" & m_Joken.ForecastMonth.Substring(4, 2) & "月回収実績"

            m_frmSyori.SetBarValue(1, 0, 0)

            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            ' データの取得
            If GetDataJI(m_ds, wstrMsg) < 0 Then
                Exit Try
            End If

            '進捗状況ダイアログのバーを進める
            m_frmSyori.CountUp(2)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                ' 中止ボタンが押されてる場合
                wstrMsg = "処理を中止しました。"
                Exit Try
            End If


            wintRtn = 0

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wintRtn
    End Function

    ''' <summary>
    ''' データを表示する
    ''' </summary>
    ''' <returns>  0   : 正常終了
    '''           -255 : エラー
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        ' Rebuilds the result sheets. Sheets 0 and 1 are the forecast and actual templates and are
        ' kept; every sheet after them is removed. One copy of the matching template is then added
        ' per DataTable, named from that table's first GRP_RM and filled row by row. At the end,
        ' template 0 is hidden, the first generated sheet is activated and the mode becomes Hyoji;
        ' the function returns 0 or -255.
        Dim wstrMsg As String = ""                  ' メッセージ
        Dim wintRtn As Integer = -255            ' 戻り値

        Dim wstrKaisyuYmd As String
        Dim wstrTegataSite As String
        Dim wstrTegataMonth As String
        Dim wstrZenKaisyuYmd As String

        Dim wdtm As System.DateTime
        Dim wstrTegataYmd As String
        ' Holds the previous row's billing code for the actual layout. The starting value differs
        ' from any real code unless a code is exactly this string, so the first row's zero total
        ' stays visible as 0.
        Dim wstrCompacSeqsk As String = "12345678901234567890"


        Try
            '出力帳票の判定
            Select Case m_Joken.Kind
                Case ReportKind.Forecast
                    'some 帳票にめり込まないよう、処理を一番最後にって案がある・・
                    spdMain.Sheets(0).Visible = True
                    spdMain.ActiveSheetIndex = 0
                    spdMain.Sheets(1).Visible = False

                    ' Removing from the highest index downward keeps the remaining indices valid
                    ' during the loop. With 5 sheets, for example, it removes 4, 3 and 2 and
                    ' leaves the two templates.
                    For i As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                        spdMain.Sheets.RemoveAt(i)
                    Next

                Case ReportKind.Jisseki
                    'some 帳票にめり込まないよう、処理を一番最後にって案がある・・
                    spdMain.Sheets(1).Visible = True
                    spdMain.ActiveSheetIndex = 1
                    spdMain.Sheets(0).Visible = False
                    spdMain.Sheets(1).Visible = False

                    For i As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                        spdMain.Sheets.RemoveAt(i)
                    Next
            End Select

            For i As Integer = 0 To m_ds.Tables.Count - 1
                Select Case m_Joken.Kind
                    Case ReportKind.Forecast
                        Dim copysheet As SheetView = Nothing

                        ' Serializing the template to XML and loading it back creates a separate
                        ' SheetView object, so filling the copy leaves the template unchanged for
                        ' the next table and the next search.
                        copysheet = DirectCast(Serializer.LoadObjectXml(
                            GetType(SheetView),
                            Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"),
                            "CopySheet"
                            ), SheetView)

                        If copysheet Is Nothing Then
                            wstrMsg = "シートのコピーに失敗しました"
                            Exit Try
                        End If

                        ' The name comes from the first row's GRP_RM, passed through
                        ' SpdComm.CheckSameSheetNm. A table with no rows makes Rows(0) throw, and
                        ' the Catch handles it.
                        copysheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(i).Rows(0).Item("GRP_RM"), False, 0)
                        copysheet.Visible = True

                        spdMain.Sheets.Add(copysheet)
                        ' The new sheet becomes ActiveSheet, and the With block below fills that
                        ' sheet.
                        spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                    Case ReportKind.Jisseki
                        Dim copysheet As SheetView = Nothing

                        copysheet = DirectCast(Serializer.LoadObjectXml(
                            GetType(SheetView),
                            Serializer.GetObjectXml(spdMain.Sheets(1), "CopySheet"),
                            "CopySheet"
                            ), SheetView)

                        If copysheet Is Nothing Then
                            wstrMsg = "シートのコピーに失敗しました"
                            Exit Try
                        End If

                        copysheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(i).Rows(0).Item("GRP_RM"), False, 0)
                        copysheet.Visible = True

                        spdMain.Sheets.Add(copysheet)
                        spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                End Select

                With spdMain.ActiveSheet

                    ' Setting RowCount to 0 drops the rows copied from the template. Rows are then
                    ' appended one at a time with AddRows at the end.
                    .RowCount = 0
                    spdMain.ActiveSheet.RowHeader.Visible = False

                    Dim wintRowCount As Integer = 0
                    Dim wintKCnt As Integer

                    For intR As Integer = 0 To m_ds.Tables(i).Rows.Count - 1

                        .AddRows(.RowCount, 1)
                        wintRowCount = .RowCount - 1

                        Select Case m_Joken.Kind
                            Case ReportKind.Forecast
                                .Cells(wintRowCount, 0).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 1).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 2).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 3).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 12).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 4, wintRowCount, 11).StyleName = C_STYLENAME_CURRENCY

                                ' Dates are read as stored strings whose day part may be 99.
                                ' Com06_99toDD resolves that day part before Com06_DayFmt formats
                                ' the date for display.
                                .Cells(wintRowCount, 0).Text = (Com06_DayFmt(Com06_99toDD(m_ds.Tables(i).Rows(intR).Item("KAISYU_YMD")))).ToString
                                .Cells(wintRowCount, 1).Text = (m_ds.Tables(i).Rows(intR).Item("SEQSK_CD")).ToString
                                .Cells(wintRowCount, 2).Text = (m_ds.Tables(i).Rows(intR).Item("SEQSK_RM")).ToString
                                .Cells(wintRowCount, 3).Text = (Com06_DayFmt(Com06_99toDD(m_ds.Tables(i).Rows(intR).Item("SIME_YMD")))).ToString
                                ' The first three amounts are written as Text and the rest as
                                ' Value. All of columns 4 to 11 carry the currency style.
                                .Cells(wintRowCount, 4).Text = (m_ds.Tables(i).Rows(intR).Item("SEIQ_ZAN")).ToString
                                .Cells(wintRowCount, 5).Text = (m_ds.Tables(i).Rows(intR).Item("KIN")).ToString
                                .Cells(wintRowCount, 6).Text = (m_ds.Tables(i).Rows(intR).Item("KAISYU_GAI")).ToString
                                .Cells(wintRowCount, 7).Value = m_ds.Tables(i).Rows(intR).Item("TOTALKIN")
                                .Cells(wintRowCount, 8).Value = m_ds.Tables(i).Rows(intR).Item("GENKIN")
                                .Cells(wintRowCount, 9).Value = m_ds.Tables(i).Rows(intR).Item("FURIKOMI")
                                .Cells(wintRowCount, 10).Value = m_ds.Tables(i).Rows(intR).Item("TEGATA")
                                .Cells(wintRowCount, 11).Value = m_ds.Tables(i).Rows(intR).Item("SONOTA")
                                ' wstrKaisyuYmd holds the formatted date and is only tested for
                                ' being non-empty. wstrZenKaisyuYmd keeps the raw value so that
                                ' its day part can be checked for 99 below.
                                wstrKaisyuYmd = (Com06_DayFmt(Com06_99toDD(m_ds.Tables(i).Rows(intR).Item("KAISYU_YMD")))) '回収年月日 2014/06/24
                                wstrZenKaisyuYmd = m_ds.Tables(i).Rows(intR).Item("KAISYU_YMD") '回収年月日 2014/06/24

                                ' Column 12 gets a bill due date only when the collection date is
                                ' non-empty. A zero TEGATA amount forces the site to "0" and
                                ' blanks the cell. Otherwise TEGATA_SITE is treated as a number of
                                ' days and split into whole 30-day months plus the days left over.
                                If wstrKaisyuYmd <> "" Then
                                    If CDec(m_ds.Tables(i).Rows(intR).Item("TEGATA")) <> 0 Then
                                        wstrTegataSite = m_ds.Tables(i).Rows(intR).Item("TEGATA_SITE")
                                    Else
                                        wstrTegataSite = "0"
                                    End If

                                    If wstrTegataSite <> "0" Then

                                        ' For a site of 75, 75 Mod 30 = 15 days are left over and
                                        ' stored in wstrTegataMonth, and 75 / 30 = 2.5 is rounded
                                        ' down to 2 months by COM07_RoundDecimal. The date moves
                                        ' forward 2 months, passes through Com06_DDto99 and
                                        ' Com06_99toDD, and then gains 15 days. The strings are
                                        ' converted to numbers implicitly for Mod, the division
                                        ' and AddMonths.
                                        If wstrTegataSite Mod 30 <> 0 Then
                                            wstrTegataMonth = wstrTegataSite Mod 30
                                            wstrTegataSite = CDec(COM07_RoundDecimal(CDec(wstrTegataSite) / 30, 0, Com07_RoundKbn.Down, False))

                                            ' When the stored day is 99, the shifted month is
                                            ' written back with day 99 (format yyyyMM99). The day
                                            ' is then resolved again by Com06_99toDD in the target
                                            ' month rather than carried over from the source date.
                                            If wstrZenKaisyuYmd.Substring(6, 2) = "99" Then
                                                wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrZenKaisyuYmd))
                                                wdtm = DateTime.Parse(wstrTegataYmd)
                                                wdtm = wdtm.AddMonths(wstrTegataSite)
                                                wstrTegataYmd = wdtm.ToString("yyyyMM99")
                                                wstrTegataYmd = Com06_DDto99(wstrTegataYmd)
                                                wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrTegataYmd))
                                                wdtm = DateTime.Parse(wstrTegataYmd)
                                                wdtm = wdtm.AddDays(CInt(wstrTegataMonth))
                                                wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                            Else
                                                wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrZenKaisyuYmd))
                                                wdtm = DateTime.Parse(wstrTegataYmd)
                                                wdtm = wdtm.AddMonths(wstrTegataSite)
                                                wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                                wstrTegataYmd = Com06_DDto99(wstrTegataYmd)
                                                wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrTegataYmd))
                                                wdtm = DateTime.Parse(wstrTegataYmd)
                                                wdtm = wdtm.AddDays(CInt(wstrTegataMonth))
                                                wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                            End If
                                        Else
                                            ' An exact multiple such as 60 gives 60 / 30 = 2
                                            ' months and no added days. In the day-99 case the
                                            ' result stays in the form Com06_99toDD returns and is
                                            ' formatted only by the Com06_DayFmt call on the cell
                                            ' assignment.
                                            wstrTegataSite = m_ds.Tables(i).Rows(intR).Item("TEGATA_SITE")
                                            wstrTegataSite = wstrTegataSite / 30
                                            If wstrZenKaisyuYmd.Substring(6, 2) = "99" Then
                                                wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrZenKaisyuYmd))
                                                wdtm = DateTime.Parse(wstrTegataYmd)
                                                wdtm = wdtm.AddMonths(wstrTegataSite)
                                                wstrTegataYmd = wdtm.ToString("yyyyMM99")
                                                wstrTegataYmd = Com06_DDto99(wstrTegataYmd)
                                                wstrTegataYmd = Com06_99toDD(wstrTegataYmd)
                                            Else
                                                wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrZenKaisyuYmd))
                                                wdtm = DateTime.Parse(wstrTegataYmd)
                                                wdtm = wdtm.AddMonths(wstrTegataSite)
                                                wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                            End If
                                        End If
                                        .Cells(wintRowCount, 12).Value = Com06_DayFmt(wstrTegataYmd)
                                    Else
                                        .Cells(wintRowCount, 12).Value = ""
                                    End If

                                End If
                            ' The actual layout shows the collection day from DEN_YMD in column 2,
                            ' and the payment-method amounts, actual amount, balance and rate in
                            ' the columns after it.
                            Case ReportKind.Jisseki
                                .Cells(wintRowCount, 0).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 1).StyleName = C_STYLENAME_TEXT
                                .Cells(wintRowCount, 2).StyleName = C_STYLENAME_TEXT
                                ' Column 11, the rate, is right-aligned text, while columns 3 to
                                ' 10 use the currency style.
                                .Cells(wintRowCount, 11).StyleName = C_STYLENAME_TEXT_RIGHT
                                .Cells(wintRowCount, 3, wintRowCount, 10).StyleName = C_STYLENAME_CURRENCY
                                ''# 2015/02/24 START
                                .Cells(wintRowCount, 0).Text = (m_ds.Tables(i).Rows(intR).Item("SEQSK_CD")).ToString
                                .Cells(wintRowCount, 1).Text = (m_ds.Tables(i).Rows(intR).Item("SEQSK_RM")).ToString
                                .Cells(wintRowCount, 2).Text = (Com06_DayFmt(Com06_99toDD(m_ds.Tables(i).Rows(intR).Item("DEN_YMD")))).ToString
                                ''# 2015/02/24 END
                                .Cells(wintRowCount, 3).Value = (m_ds.Tables(i).Rows(intR).Item("TOTALKIN"))
                                ' ***追加 2015/02/19
                                ' 計＊ の行が０の場合、計が伴う場合（前処理）、事業所計を０表記としない
                                If wstrCompacSeqsk = CStr(m_ds.Tables(i).Rows(intR).Item("SEQSK_CD")) Then
                                    ' 通貨フォーマットに元が０のため0と表記されるので、０を空白にする
                                    If CDec(m_ds.Tables(i).Rows(intR).Item("TOTALKIN")) = 0 Then
                                        .Cells(wintRowCount, 3).Value = ""
                                    End If
                                End If
                                ' ***追加 ここまで
                                .Cells(wintRowCount, 4).Value = m_ds.Tables(i).Rows(intR).Item("GENKIN")
                                .Cells(wintRowCount, 5).Value = m_ds.Tables(i).Rows(intR).Item("KOGITTE")
                                .Cells(wintRowCount, 6).Value = m_ds.Tables(i).Rows(intR).Item("FURI")
                                .Cells(wintRowCount, 7).Value = m_ds.Tables(i).Rows(intR).Item("TEGATA")
                                .Cells(wintRowCount, 8).Value = m_ds.Tables(i).Rows(intR).Item("SONOTA")
                                .Cells(wintRowCount, 9).Value = m_ds.Tables(i).Rows(intR).Item("KIN")
                                .Cells(wintRowCount, 10).Value = m_ds.Tables(i).Rows(intR).Item("ZAN")
                                .Cells(wintRowCount, 11).Value = m_ds.Tables(i).Rows(intR).Item("RITU")

                                ' Updated after the row is written, so each row compares its code
                                ' with the row directly above it. The value is not reset between
                                ' tables, so a table's first row is compared with the last row of
                                ' the previous table.
                                wstrCompacSeqsk = m_ds.Tables(i).Rows(intR).Item("SEQSK_CD")
                        End Select


                    Next

                    ''# 2015/03/02 START
                    wintKCnt = m_ds.Tables(i).Rows.Count - 2

                    '出力帳票の判定
                    Select Case m_Joken.Kind
                        ' Trailing total rows are frozen and highlighted. The last table gets
                        ' three. Every other table gets two when Com06_SubStr(…, 1, 2) of the
                        ' second-to-last row's code (forecast) or name (actual) returns ＊, and one
                        ' otherwise. In a 10-row table, for example, wintKCnt is 8.
                        Case ReportKind.Forecast
                            If i = m_ds.Tables.Count - 1 Then
                                'Grandの時
                                .FrozenTrailingRowCount = 3
                                .Cells(.RowCount - 3, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                                .Cells(.RowCount - 3, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                            Else
                                'Sumの時
                                If Com06_SubStr(m_ds.Tables(i).Rows(wintKCnt).Item("SEQSK_CD").ToString, 1, 2) = "＊" Then        '2015/07/13 change from SEQSK_RM
                                    .FrozenTrailingRowCount = 2
                                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                                Else
                                    .FrozenTrailingRowCount = 1
                                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                                End If
                            End If
                        Case ReportKind.Jisseki
                            If i = m_ds.Tables.Count - 1 Then
                                'Grandの時
                                .FrozenTrailingRowCount = 3
                                .Cells(.RowCount - 3, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                                .Cells(.RowCount - 3, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                            Else
                                'Sumの時
                                If Com06_SubStr(m_ds.Tables(i).Rows(wintKCnt).Item("SEQSK_RM").ToString, 1, 2) = "＊" Then
                                    .FrozenTrailingRowCount = 2
                                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                                    .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                                Else
                                    ''# 2015/03/02 END
                                    .FrozenTrailingRowCount = 1
                                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                                End If
                            End If
                    End Select
                End With


            Next
            'some 帳票にめり込まないよう、処理を一番最後にって案がある・・
            spdMain.Sheets(0).Visible = False
            ' Index 2 is the first generated sheet, because the templates stay at 0 and 1; the
            ' actual template was already hidden in its branch above.
            spdMain.ActiveSheetIndex = 2

            SubChangeMode(MyMode.Hyoji)

            wintRtn = 0

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            ' エラー時処理
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ShowData = wintRtn
    End Function
#Region "コントロールの状態制御"
    ''' <summary>
    ''' 画面の状態を変更する
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' F5 to F9 are disabled in all three modes. F10 and F11 are disabled only in InitErr, and
        ' Init and Hyoji leave them as they were. m_mode is set even for an unknown value, after
        ' the message for it has been prepared.
        Dim wstrMsg As String = ""              '// メッセージ

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ''// 起動時Error
                    pnl1.Visible = False

                    '''' ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '' "選択"
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '' "削除"
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) ''  "------"
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) ''  "------"
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) ''  "印刷"
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) ''  "エクセル"
                Case MyMode.Init
                    ''// 起動時Error以外
                    pnl1.Visible = True

                    '''' ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '' "選択"
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '' "削除"
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) ''  "------"
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) ''  "------"

                Case MyMode.Hyoji               ' 表示後
                    '''' ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '' "選択"
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '' "削除"
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) ''  "------"
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) ''  "------"
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain
                Case Else
                    wstrMsg = ("入力パラメータが不正です。" & vbCrLf & _
                                          "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ")
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region

#Region "セーブデータの書出と読込"

#End Region

#Region "ファンクション定義"
    ''' <summary>
    ''' F5, F6, F8 and F9 have empty bodies, in line with the OutOfUse state that SubChangeMode
    ''' gives those buttons.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Checks the design file, logs the action, picks a printer and makes it the default, then
    ''' fetches m_ds again from the current inputs. PrintCommon(False) builds the VBReport document,
    ''' and the preview form shows it when Preview is checked or prints it directly otherwise. The
    ''' printed data comes from this fetch, not from the sheets shown in spdMain.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wstrDefaultPrinter As String     ' デフォルトプリンタ名
        Dim wstrPreviousPrinter As String    ' 前回使用のプリンタ名
        Dim wstr As String                   ' 使用するプリンタ名
        Dim wFRM_COM01_Preview As FRM_COM01_Preview
        Dim wblnEMFOutUmu As Boolean       ''# 2014/03/25 ADD

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' This check runs before the printer is changed or data is fetched. PrintCommon
            ' repeats it before it opens the design file.
            If Com05_CheckFileExist(gstrXlsDirNm & C_XLS_FMT_FILENM, False) <> 0 Then
                wstrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtLU19_担当者別回収予定・実績表.xlsx)"
                Exit Sub
            End If

            ''# 2014/03/25 ADD START
            Select Case True
                Case radMarkJisseki.Checked
                    FK01_WriteOpeLog("印刷", "対象年月: " & txtSiteiYm.Text & ", 実績表, 事業所コード: " & BusinessOfficeCombo.Text & ", 請求先担当者: " & txtTanCd.Text)
                Case radMarkYotei.Checked
                    FK01_WriteOpeLog("印刷", "対象年月: " & txtSiteiYm.Text & ", 予定表, 事業所コード: " & BusinessOfficeCombo.Text & ", 請求先担当者: " & txtTanCd.Text)
            End Select
            ''# 2014/03/25 ADD END

            'PC別iniファイルから前回使用時のプリンタ名を取得する
            wstrPreviousPrinter = ""
            wblnEMFOutUmu = False
            '' デフォルトプリンタの処理
            wstrDefaultPrinter = ""
            ' The printer used last time is read from ZenkaiPrinterName. Com02_CheckWanPrinter
            ' returns the name to use or an empty string, and the empty case falls back to
            ' wstrDefaultPrinter as that call left it.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", wstrPreviousPrinter)

            ' 前回使用のプリンタがネットワークプリンタか
            wstr = ""
            wstr = Com02_CheckWanPrinter(wstrPreviousPrinter, wstrDefaultPrinter, wblnEMFOutUmu)
            If wstr = "" Then
                wstr = wstrDefaultPrinter
                ' 印刷プレビューありでない時で、ネットワークプリンタがセットされていない時は、
                ' 印刷を中止する
                If chkPreview.Checked = False And wstr = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "担当者別回収予定表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' デフォルトプリンタに一度設定し、印刷後、前回使用していたデフォルトプリンタに戻す
            FK01_SetDefaultPrinter(wstr)

            '進捗状況ダイアログを開く
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' The fetch below needs this dialog in m_frmSyori. It is closed before PrintCommon
            ' runs, because PrintCommon opens its own dialog in the same field.
            m_frmSyori.SetBarValue(1, 0, 0)

            If radMarkYotei.Checked Then
                If GetKaisyuYoteiData() < 0 Then
                    Exit Sub
                End If
            Else
                If GetKaisyuJissekiData() < 0 Then
                    Exit Sub
                End If
            End If

            '最前面に表示
            FK01_FncToTopGamen(Me.Handle, wstrMsg)

            ' ダイアログボックスを閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' PrintCommon shows no message itself; it returns its message in wstrMsg for the
            ' Finally to show. PrintData and PrintDataJI show their own messages.
            If PrintCommon(False, wstrMsg) < 0 Then
                Exit Sub
            End If

            ' The preview form gets the title, a file path under the temporary directory and the
            ' chosen printer. GetDocument returns the document that VBReport built under the name
            ' given to Report.Start.
            wFRM_COM01_Preview = New FRM_COM01_Preview("担当者別回収予定表", _
                                                       gstrMyTmpDirNm & "\担当者別回収予定表", _
                                                       wstr)
            '帳票設定をプレビューフォームに渡す
            wFRM_COM01_Preview.SetDocument(Me.XlsxReport1.GetDocument("担当者別回収予定表"))


            If chkPreview.Checked Then
                wFRM_COM01_Preview.ShowDialog(Me)
            Else
                wFRM_COM01_Preview.PrintDirect()
            End If
            wFRM_COM01_Preview.Dispose()
            wFRM_COM01_Preview = Nothing

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            ' 前回使用していたデフォルトプリンタに戻す
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            ' After a failed fetch or a failed PrintCommon, a dialog can still be open in
            ' m_frmSyori; this block closes whichever one is left. Any exception while closing is
            ' caught and dropped.
            Try
                If m_frmSyori IsNot Nothing Then
                    '最前面に表示
                    FK01_FncToTopGamen(Me.Handle, "")

                    ' ダイアログボックスを閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                Dim objErr As Exception = ex
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Refuses to run when the active grid sheet has no rows, fetches m_ds again from the current
    ''' inputs and stops if it has no tables, then passes spdMain itself to Com08.SetExceDirectOut.
    ''' The workbook content therefore comes from the grid on screen; the fetch only decides the
    ''' zero-result check.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()              'EXCEL
        Dim wstrMsg As String = ""                   ' メッセージ
        Dim wstrShnMei As String

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                wstrMsg = "出力するデータがありません"
                Exit Sub
            End If

            '進捗状況ダイアログを開く
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ''" 2015/02/24 START
            If radMarkYotei.Checked Then
                FK01_WriteOpeLog("エクセル", "対象年月: " & txtSiteiYm.Text & ", 回収表, 事業所コード: " & BusinessOfficeCombo.Text & ", 請求先担当者: " & txtTanCd.Text)
                If GetKaisyuYoteiData() < 0 Then
                    Exit Sub
                End If
            Else
                FK01_WriteOpeLog("エクセル", "対象年月: " & txtSiteiYm.Text & ", 実績表, 事業所コード: " & BusinessOfficeCombo.Text & ", 請求先担当者: " & txtTanCd.Text)
                If GetKaisyuJissekiData() < 0 Then
                    Exit Sub
                End If
            End If
            ''" 2015/02/24 END

            '最前面に表示
            FK01_FncToTopGamen(Me.Handle, wstrMsg)

            ' ダイアログボックスを閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Runs after the dialog is closed, so the Finally finds m_frmSyori set to Nothing and
            ' only restores the form before showing this message.
            If m_ds.Tables.Count < 1 Then
                wstrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            ' The form is disabled only for the export call itself; the Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            m_prtJoken.Length = 0
            If radMarkYotei.Checked Then
                wstrShnMei = "担当者別回収予定表"
            Else
                wstrShnMei = C_XLS_SHEET_NM2
            End If

            '// フォームを表示中の状態で excel 出力
            Com08.SetExceDirectOut(Me, wstrShnMei, spdMain, m_prtJoken, wstrMsg)

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    '最前面に表示
                    FK01_FncToTopGamen(Me.Handle, "")

                    ' ダイアログボックスを閉じる
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                Dim objErr As Exception = ex
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "印刷処理"
    ''' <summary>
    ''' プレビューと印刷の共通処理
    ''' </summary>
    ''' <param name="PI_ForExcel">(INT) True:Excel出力の場合</param>
    ''' <param name="PO_ErrMsg">(OUT)ｴﾗｰﾒｯｾｰｼﾞ</param>
    ''' <returns>0:正常終了 -255:異常終了</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer
        ' Loads the design layout into the m_Design_ fields, opens a one-stage progress dialog and
        ' passes control to PrintData or PrintDataJI according to m_Joken.Kind. It returns 0 after
        ' closing the dialog. It returns -255 with PO_ErrMsg set when the design file is missing,
        ' the result is empty or an exception occurs. When a print routine fails, it returns -255
        ' with PO_ErrMsg empty, because that routine has shown its own message, and leaves the
        ' dialog for the caller's Finally to close.
        Dim wintRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If Com05_CheckFileExist(gstrXlsDirNm & C_XLS_FMT_FILENM, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtLU19_担当者別回収予定・実績表.xlsx)"
                Exit Try
            End If

            '進捗状況ダイアログを開く
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' 印刷時の条件設定
            m_prtJoken.Length = 0

            ' The start row, rows per record and page height are the same for both reports; only
            ' the column count differs, 13 for the forecast and 12 for the actual report.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            ' m_Design_Cols follows the radio buttons, while the sheet below follows
            ' m_Joken.Kind. They agree because the fetch just before printing set Kind from
            ' the same buttons.
            If radMarkYotei.Checked Then
                m_Design_Cols = C_DSN_COLS_YO
            Else
                m_Design_Cols = C_DSN_COLS_JI
            End If
            m_Design_PageRow = C_DSN_PAGEROW

            ' The sheet name and the print routine both follow Kind, so the sheet chosen here
            ' always matches the row layout that the routine writes.
            If m_Joken.Kind = ReportKind.Forecast Then
                m_Design_ShtNm = C_XLS_SHEET_NM1
                If PrintData(PI_ForExcel) < 0 Then
                    Exit Try
                End If
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM2

                If PrintDataJI(PI_ForExcel) < 0 Then
                    Exit Try
                End If
            End If
            ' データがある場合
            If m_ds.Tables.Count < 1 Then
                ' The empty check comes after printing. With no tables, the print loops write
                ' nothing and only the page and report start and end calls run.
                PO_ErrMsg = "集計結果は０件でした。"
                Exit Try
            End If

            '前に表示
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' ダイアログボックスを閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            wintRtn = 0

        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            PO_ErrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        End Try

        Return wintRtn
    End Function

#Region "データ印刷(印刷予定表)"
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes the forecast into the VBReport design. The progress maximum is the total row
        ' count of all tables. Each table after the first forces a new page through KaiPage, and
        ' its header cells are filled from the first row and the screen inputs. Each row is then
        ' written at m_xlsOutRowCount, bordered by PrintKeisen and preceded by a page-break check.
        ' Returns 0, or -255 after showing its own message.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim ds As DataTable 'データセット
        ' Previous billing code and previous collection date. A value is printed only when it
        ' differs from the row above. Both are reset to this starting string at each new table and
        ' each page break, so the first row on a page shows code, name and date.
        Dim wstrZenKubun As String = "12345678901234567890"         ' 総括用
        Dim wstrjuQBefore As String = "12345678901234567890"
        Dim wstrDenYmdZen As String
        Dim wstrKaisyuYmd As String = ""
        Dim wstrTegataSite As String
        Dim wstrTegataMonth As String

        Dim wstrTegataYmd As String
        Dim wdtm As System.DateTime
        Dim wstrShimebi As String = ""
        Dim wintRtn As Integer = -255      ' 戻り値

        Try
            With XlsxReport1
                Dim iRowCount As Integer = 0
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    iRowCount = iRowCount + m_ds.Tables(i).Rows.Count
                Next
                ' The bar's maximum is the sum of rows over all tables, because CountUp runs once
                ' per written row.
                m_frmSyori.SetBarValue(iRowCount, 0, 0)

                .FileName = gstrXlsDirNm & C_XLS_FMT_FILENM
                ' FileName must be set before Report.Start opens the report. The name given here
                ' is the one SubF10Syori later passes to GetDocument. Page.Start opens the sheet
                ' PrintCommon chose, and KaiPage repeats the same Page.Repeat call after each
                ' break.
                .Report.Start(ReportMode.Speed, "担当者別回収予定表")         ' レポート開始(デザインシート選択）
                .Report.File()          ' 印刷可能状態まで変換する

                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                For i As Integer = 0 To m_ds.Tables.Count - 1
                    ds = m_ds.Tables(i)
                    ' The first table uses the page opened by Page.Start. Each later table calls
                    ' KaiPage with PI_MustKaiPage True, and for Excel output also replaces the
                    ' sheet-name cell with the group name.
                    If i <> 0 Then
                        KaiPage(m_ds.Tables(i).Rows(0).Item("GRP_CD"), m_ds.Tables(i).Rows(0).Item("GRP_RM"), True, PI_ForExcel)
                        wstrZenKubun = "12345678901234567890"
                        wstrjuQBefore = "12345678901234567890"
                    End If
                    .Cell("**担当者コード・担当者名").Value = CStr(m_ds.Tables(i).Rows(0).Item("GRP_CD")) & "   " & CStr(m_ds.Tables(i).Rows(0).Item("GRP_RM"))
                    '出力時間
                    .Cell("**Page").Value = "P. " & i + 1
                    .Cell("**作成日").Value = Format(Now(), "yyyy/MM/dd")
                    .Cell("**対象年月").Value = Com06_DayFmt2(txtSiteiYm.Text.Trim)
                    .Cell("**事業所略名").Value = BusinessOfficeCombo.Text.Trim
                    .Cell("**担当者略名").Value = lblTanRm.Text.Trim
                    .Cell("**請求先コードタイトル").Value = "請求先コード"
                    ' The receipt-range text is printed on the forecast only; PrintDataJI has no
                    ' such cell.
                    .Cell("**締後入金額条件").Value = "締後入金額の範囲：　" & AfterClosingReceiptCombo.Text.Trim
                    If PI_ForExcel Then
                        .Cell("**エクセル出力時改シート名").Value = m_ds.Tables(i).Rows(0).Item("GRP_RM")
                    End If
                    Dim wintPageR As Integer
                    m_xlsOutRowCount = 0

                    ''" 2015/02/25 START
                    For j As Integer = 0 To ds.Rows.Count - 1

                        ' The break check is skipped for the first row, whose page was just
                        ' opened, and for the last row of the table, which is written on the
                        ' current page. For any other row, a count of 43 gives 43 + 11 = 54, which
                        ' reaches m_Design_PageRow and makes KaiPage start a new page.
                        If j <> 0 And Not (j = m_ds.Tables(i).Rows.Count - 1) Then
                            'シート名：担当者コード(４文字）＋担当者名　2014/07/03 add
                            If KaiPage(ds.Rows(j).Item("GRP_CD"), ds.Rows(j).Item("GRP_RM"), False, False) Then
                                wstrZenKubun = "12345678901234567890"
                                wstrjuQBefore = "12345678901234567890"
                            End If
                        End If

                        wintPageR = m_xlsOutRowCount
                        ' Number formats are set on the row's cells before their values are
                        ' written.
                        .Cell("**前回請求額", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**締後入金額", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**対象外売上額", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**回収予定額", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**現金", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**振込", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**手形", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**その他", 0, wintPageR).Attr.Format = "#,##0"
                        If wstrZenKubun <> CStr(ds.Rows(j).Item("SEQSK_CD")) Then
                            .Cell("**請求先コード", 0, wintPageR).Value = ds.Rows(j).Item("SEQSK_CD")
                            .Cell("**請求先略名", 0, wintPageR).Value = ds.Rows(j).Item("SEQSK_RM")
                        End If

                        ' wstrDenYmdZen keeps the raw collection date for the day-99 test in the
                        ' due-date calculation. wstrKaisyuYmd is overwritten with the formatted
                        ' date, which is printed and compared with the previous row.
                        wstrDenYmdZen = ds.Rows(j).Item("KAISYU_YMD")
                        wstrKaisyuYmd = ds.Rows(j).Item("KAISYU_YMD") '回収年月日 2014/06/24
                        wstrKaisyuYmd = Com06_DayFmt(Com06_99toDD(ds.Rows(j).Item("KAISYU_YMD"))) '回収年月日 2014/06/24
                        If wstrjuQBefore <> wstrKaisyuYmd Then
                            .Cell("**回収予定日", 0, wintPageR).Value = wstrKaisyuYmd
                        End If

                        .Cell("**前回請求額", 0, wintPageR).Value = ds.Rows(j).Item("SEIQ_ZAN")
                        .Cell("**締後入金額", 0, wintPageR).Value = ds.Rows(j).Item("KIN")
                        .Cell("**対象外売上額", 0, wintPageR).Value = ds.Rows(j).Item("KAISYU_GAI")
                        .Cell("**回収予定額", 0, wintPageR).Value = ds.Rows(j).Item("TOTALKIN")
                        .Cell("**現金", 0, wintPageR).Value = ds.Rows(j).Item("GENKIN")
                        .Cell("**振込", 0, wintPageR).Value = ds.Rows(j).Item("FURIKOMI")
                        .Cell("**手形", 0, wintPageR).Value = ds.Rows(j).Item("TEGATA")
                        .Cell("**その他", 0, wintPageR).Value = ds.Rows(j).Item("SONOTA")

                        wstrShimebi = ds.Rows(j).Item("SIME_YMD")
                        wstrShimebi = Com06_DayFmt(Com06_99toDD(ds.Rows(j).Item("SIME_YMD")))
                        .Cell("**請求締日", 0, wintPageR).Value = wstrShimebi

                        ' Same due-date calculation as column 12 in ShowData, written to the 手形期日
                        ' cell. A site of 45 days, for example, gives 45 Mod 30 = 15 extra days
                        ' and 45 / 30 = 1.5 rounded down to 1 month.
                        If wstrKaisyuYmd <> "" Then
                            If CDec(ds.Rows(j).Item("TEGATA")) <> 0 Then
                                wstrTegataSite = ds.Rows(j).Item("TEGATA_SITE")
                            Else
                                wstrTegataSite = "0"
                            End If

                            If wstrTegataSite <> "0" Then

                                If wstrTegataSite Mod 30 <> 0 Then
                                    wstrTegataMonth = wstrTegataSite Mod 30
                                    wstrTegataSite = CDec(COM07_RoundDecimal(CDec(wstrTegataSite) / 30, 0, Com07_RoundKbn.Down, False))

                                    If wstrDenYmdZen.Substring(6, 2) = "99" Then
                                        wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrDenYmdZen))
                                        wdtm = DateTime.Parse(wstrTegataYmd)
                                        wdtm = wdtm.AddMonths(wstrTegataSite)
                                        wstrTegataYmd = wdtm.ToString("yyyyMM99")
                                        wstrTegataYmd = Com06_DDto99(wstrTegataYmd)
                                        wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrTegataYmd))
                                        wdtm = DateTime.Parse(wstrTegataYmd)
                                        wdtm = wdtm.AddDays(CInt(wstrTegataMonth))
                                        wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                    Else
                                        wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrDenYmdZen))
                                        wdtm = DateTime.Parse(wstrTegataYmd)
                                        wdtm = wdtm.AddMonths(wstrTegataSite)
                                        wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                        wstrTegataYmd = Com06_DDto99(wstrTegataYmd)
                                        wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrTegataYmd))
                                        wdtm = DateTime.Parse(wstrTegataYmd)
                                        wdtm = wdtm.AddDays(CInt(wstrTegataMonth))
                                        wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                    End If

                                Else
                                    wstrTegataSite = ds.Rows(j).Item("TEGATA_SITE")
                                    wstrTegataSite = wstrTegataSite / 30
                                    If wstrDenYmdZen.Substring(6, 2) = "99" Then
                                        wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrDenYmdZen))
                                        wdtm = DateTime.Parse(wstrTegataYmd)
                                        wdtm = wdtm.AddMonths(wstrTegataSite)
                                        wstrTegataYmd = wdtm.ToString("yyyyMM99")
                                        wstrTegataYmd = Com06_DDto99(wstrTegataYmd)
                                        wstrTegataYmd = Com06_99toDD(wstrTegataYmd)

                                    Else
                                        wstrTegataYmd = Com06_DayFmt(Com06_99toDD(wstrDenYmdZen))
                                        wdtm = DateTime.Parse(wstrTegataYmd)
                                        wdtm = wdtm.AddMonths(wstrTegataSite)
                                        wstrTegataYmd = wdtm.ToString("yyyyMMdd")
                                    End If
                                End If

                                .Cell("**手形期日", 0, wintPageR).Value = Com06_DayFmt(wstrTegataYmd)
                            Else
                                .Cell("**手形期日", 0, wintPageR).Value = ""
                            End If
                        End If

                        ' A row whose billing code contains 計＊ is set in bold across columns 1 to
                        ' m_Design_Cols of the current row. The row index uses the same formula as
                        ' PrintKeisen: 11 + 0 - 1 = 10 for the first row on a page.
                        If CStr(ds.Rows(j).Item("SEQSK_CD")).LastIndexOf("計＊") <> -1 Then
                            Dim wintStartRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                            .Pos(1, wintStartRow, m_Design_Cols, wintStartRow + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        End If

                        ' PrintKeisen borders this same row before m_xlsOutRowCount advances. It
                        ' shows its own message on failure, so wstrMsg stays empty here.
                        If PrintKeisen() < 0 Then
                            Exit Try
                        End If

                        'のりしろ
                        m_xlsOutRowCount += m_Design_Rows

                        '進捗状況ダイアログのバーを進める
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            ' 中止ボタンが押された場合
                            wstrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        ' The trackers are updated after the row is written. wstrjuQBefore stores
                        ' the formatted date that the next row compares against.
                        wstrZenKubun = ds.Rows(j).Item("SEQSK_CD")
                        wstrjuQBefore = wstrKaisyuYmd
                    Next
                    ''# 2015/02/24 END
                Next

                .Page.End()
                .Report.End()
            End With
            wintRtn = 0
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            ' The Finally ends the page and report again, so an error in the middle of the loop
            ' still closes them. On success they were already ended, and any exception from this
            ' second call is dropped.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                Dim objerr As Exception = ex
            End Try

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wintRtn
    End Function
#End Region
#Region "データ印刷(印刷実績表)"
    Private Function PrintDataJI(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes the actual report with the same page, row and break scheme as PrintData, using
        ' the actual cells instead: collection day, payment-method amounts, actual amount, balance
        ' and rate.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim ds As DataTable 'データセット
        Dim wstrZenKubun As String = "12345678901234567890"         ' 総括用
        Dim wstrjuQBefore As String = "12345678901234567890"
        Dim wstrKaisyuYmd As String = ""

        Dim wintRtn As Integer = -255      ' 戻り値

        Try
            With XlsxReport1
                Dim iRowCount As Integer = 0
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    iRowCount = iRowCount + m_ds.Tables(i).Rows.Count
                Next
                m_frmSyori.SetBarValue(iRowCount, 0, 0)
                .FileName = gstrXlsDirNm & C_XLS_FMT_FILENM
                .Report.Start(ReportMode.Speed, "担当者別回収予定表")         ' レポート開始(デザインシート選択）
                .Report.File()          ' 印刷可能状態まで変換する

                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                For i As Integer = 0 To m_ds.Tables.Count - 1

                    ds = m_ds.Tables(i)

                    If i <> 0 Then
                        KaiPage(m_ds.Tables(i).Rows(0).Item("GRP_CD"), m_ds.Tables(i).Rows(0).Item("GRP_RM"), True, PI_ForExcel)
                        wstrZenKubun = "12345678901234567890"
                        wstrjuQBefore = "12345678901234567890"
                    End If

                    .Cell("**担当者コード・担当者名").Value = CStr(m_ds.Tables(i).Rows(0).Item("GRP_CD")) & "   " & CStr(m_ds.Tables(i).Rows(0).Item("GRP_RM"))
                    '出力時間
                    .Cell("**Page").Value = "P. " & i + 1
                    .Cell("**作成日").Value = Format(Now(), "yyyy/MM/dd")
                    .Cell("**対象年月").Value = Com06_DayFmt2(txtSiteiYm.Text.Trim)
                    .Cell("**事業所略名").Value = BusinessOfficeCombo.Text.Trim
                    .Cell("**担当者略名").Value = lblTanRm.Text.Trim
                    .Cell("**請求先コードタイトル").Value = "請求先コード"

                    If PI_ForExcel Then
                        .Cell("**エクセル出力時改シート名").Value = m_ds.Tables(i).Rows(0).Item("GRP_RM")
                    End If
                    Dim wintPageR As Integer
                    m_xlsOutRowCount = 0

                    ''" 2015/02/24 START
                    For j As Integer = 0 To ds.Rows.Count - 1

                        If j <> 0 And Not (j = m_ds.Tables(i).Rows.Count - 1) Then
                            If KaiPage(ds.Rows(j).Item("GRP_CD"), ds.Rows(j).Item("GRP_RM"), False, False) Then
                                wstrZenKubun = "12345678901234567890"
                                wstrjuQBefore = "12345678901234567890"
                            End If
                        End If

                        wintPageR = m_xlsOutRowCount
                        .Cell("**回収予定額", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**現金", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**小切手", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**振込", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**手形", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**その他", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**回収実績", 0, wintPageR).Attr.Format = "#,##0"
                        .Cell("**回収残", 0, wintPageR).Attr.Format = "#,##0"

                        ' Code and name are printed when either one differs from the row above.
                        ' Here wstrjuQBefore holds the previous billing name, not a date.
                        If wstrZenKubun <> CStr(ds.Rows(j).Item("SEQSK_CD")) Or wstrjuQBefore <> CStr(ds.Rows(j).Item("SEQSK_RM")) Then
                            .Cell("**請求先コード", 0, wintPageR).Value = ds.Rows(j).Item("SEQSK_CD")
                            .Cell("**請求先略名", 0, wintPageR).Value = ds.Rows(j).Item("SEQSK_RM")
                        End If

                        ' The collection day comes from DEN_YMD; its day part of 99 is resolved
                        ' before formatting, as in the forecast.
                        wstrKaisyuYmd = ds.Rows(j).Item("DEN_YMD")
                        wstrKaisyuYmd = Com06_DayFmt(Com06_99toDD(ds.Rows(j).Item("DEN_YMD")))
                        .Cell("**回収日", 0, wintPageR).Value = wstrKaisyuYmd

                        .Cell("**回収予定額", 0, wintPageR).Value = ds.Rows(j).Item("TOTALKIN")
                        ' ***追加 2015/02/19 (課税金額毎に)
                        ' 計＊ の行が０の場合、計が伴う場合（前処理）、事業所計を０表記としない
                        If wstrZenKubun = CStr(ds.Rows(j).Item("SEQSK_CD")) AndAlso _
                            CDec(ds.Rows(j).Item("TOTALKIN")) = 0 Then
                            ' 通貨フォーマットに元が０のため0と表記されるので、０を空白にする
                            .Cell("**回収予定額", 0, wintPageR).Value = ""
                        End If
                        ' ***追加 ここまで
                        .Cell("**現金", 0, wintPageR).Value = ds.Rows(j).Item("GENKIN")
                        .Cell("**小切手", 0, wintPageR).Value = ds.Rows(j).Item("KOGITTE")
                        .Cell("**振込", 0, wintPageR).Value = ds.Rows(j).Item("FURI")
                        .Cell("**手形", 0, wintPageR).Value = ds.Rows(j).Item("TEGATA")
                        .Cell("**その他", 0, wintPageR).Value = ds.Rows(j).Item("SONOTA")
                        .Cell("**回収実績", 0, wintPageR).Value = ds.Rows(j).Item("KIN")
                        .Cell("**回収残", 0, wintPageR).Value = ds.Rows(j).Item("ZAN")
                        .Cell("**回収率", 0, wintPageR).Value = ds.Rows(j).Item("RITU")

                        ' ***追加 2014/09/03 K0013 1行目が計＊の時
                        If CStr(ds.Rows(j).Item("SEQSK_RM")).LastIndexOf("計＊") <> -1 Then
                            ' Here the bold test looks for 計＊ in the billing name, whereas
                            ' PrintData tests the billing code.
                            Dim wintStartRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                            .Pos(1, wintStartRow, m_Design_Cols, wintStartRow + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        End If

                        If PrintKeisen() < 0 Then
                            Exit Try
                        End If

                        'のりしろ
                        m_xlsOutRowCount += m_Design_Rows

                        '進捗状況ダイアログのバーを進める
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            ' 中止ボタンが押された場合
                            wstrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        wstrZenKubun = ds.Rows(j).Item("SEQSK_CD")
                        wstrjuQBefore = ds.Rows(j).Item("SEQSK_RM")
                    Next
                    ''# 2015/02/24 END
                Next

                .Page.End()
                .Report.End()
            End With
            wintRtn = 0
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                Dim objerr As Exception = ex
            End Try

            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wintRtn
    End Function
#End Region

#Region "改ページ処理"
    ''' <summary>
    ''' 改ページと改ページ時の各項目の値セット
    ''' </summary>
    ''' <param name="PI_GroupCd">(INT)グループコード</param>
    ''' <param name="PI_GroupRm">(INT)グループ略名</param>
    ''' <param name="PI_MustKaiPage">(INT)必ず改ページする場合にTrue</param>
    ''' <returns>True:改ページあり False:改ページなし</returns>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, _
                                ByVal PI_MustKaiPage As Boolean, _
                                ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        ' Breaks the page when PI_MustKaiPage is True or when the next row would reach or pass
        ' m_Design_PageRow. On a break it moves to the next page, repeats the layout and fills the
        ' page header cells: company, conditions, date with 作成, group, and the actual-report
        ' title. When PI_ReplaceKaiSheetNm is True it also fills the Excel sheet-name cell. It
        ' then resets m_xlsOutRowCount to 0 and returns True, and callers reset their
        ' previous-value trackers. Without a break it writes nothing and returns False.
        Dim wblnKaiPage As Boolean
        Dim wintCurP As Integer                     ' 改ページ判定用現在行位置

        wblnKaiPage = False
        ' 次に出力する行位置が、改ページする位置か判定する
        wintCurP = m_xlsOutRowCount + m_Design_StartRow
        With XlsxReport1
            ' 現在の行位置が改ページする行かもしくはあふれが出た場合
            If PI_MustKaiPage _
            Or wintCurP >= m_Design_PageRow _
            Or wintCurP + (m_Design_Rows - 1) > m_Design_PageRow Then

                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk

                ' 汎用条件を出力する
                .Cell("**条件").Value = m_prtJoken
                ' This page-header date carries the 作成 suffix, whereas PrintData and PrintDataJI
                ' write the bare date on each table's first page.
                .Cell("**作成日").Value = Format(Now(), "yyyy/MM/dd") & "作成"
                .Cell("**グループコード").Value = PI_GroupCd
                .Cell("**グループ略名").Value = PI_GroupRm
                .Cell("**請求先コードタイトル").Value = "請求先コード"
                .Cell("**回収実績タイトル").Value = m_titleJissekiMon
                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名").Value = PI_GroupRm
                End If
                ' Resetting to 0 puts the next record on the design's first detail row, row 11.
                m_xlsOutRowCount = 0
                wblnKaiPage = True
            End If

        End With

        KaiPage = wblnKaiPage
    End Function
#End Region

#Region "罫線印刷"
    Private Function PrintKeisen() As Integer
        ' Draws solid black borders around the current record: left column 1, top row
        ' m_Design_StartRow + m_xlsOutRowCount - 1, right column left + m_Design_Cols - 1, bottom
        ' row top + m_Design_Rows - 1. On a forecast page's first row this is columns 1 to 13 on
        ' row 10. Returns -255 and shows its message on failure.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try
            With XlsxReport1
                Dim kStyl As AdvanceSoftware.VBReport.BorderStyle = 16777216                                   ' 罫線の種類(実線)
                Dim iLeft As Integer
                Dim iTop As Integer
                Dim iRight As Integer
                Dim iBottom As Integer

                iLeft = 1
                iTop = m_Design_StartRow + m_xlsOutRowCount - 1
                iRight = iLeft + m_Design_Cols - 1
                iBottom = iTop + (m_Design_Rows - 1)

                ' LineRight over the whole range draws the separators between columns. The next
                ' four calls outline the block on top, bottom, left and right.
                .Pos(iLeft, iTop, iRight, iBottom).Attr.LineRight(kStyl, xlColor.clBlack)       ' 罫線の種類(実線) 色：黒
                .Pos(iLeft, iTop, iRight, iTop).Attr.LineTop(kStyl, xlColor.clBlack)            ' 罫線の種類(実線) 色：黒
                .Pos(iLeft, iBottom, iRight, iBottom).Attr.LineBottom(kStyl, xlColor.clBlack)   ' 罫線の種類(実線) 色：黒 2015/02/24
                .Pos(iLeft, iTop, iLeft, iBottom).Attr.LineLeft(kStyl, xlColor.clBlack)         ' 罫線の種類(実線) 色：黒
                .Pos(iRight, iTop, iRight, iBottom).Attr.LineRight(kStyl, xlColor.clBlack)      ' 罫線の種類(実線) 色：黒
            End With

            wintRtn = 0
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn
    End Function

    Private Function PrintKeisenJI() As Integer
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try
            With XlsxReport1
                Dim kStyl As AdvanceSoftware.VBReport.BorderStyle = 16777216                                   ' 罫線の種類(実線)
                Dim iLeft As Integer
                Dim iTop As Integer
                Dim iRight As Integer
                Dim iBottom As Integer

                iLeft = 1
                iTop = m_Design_StartRow + m_xlsOutRowCount - 1
                iRight = iLeft + m_Design_Cols - 1
                iBottom = iTop + (m_Design_Rows - 1)

                .Pos(iLeft, iTop, iRight, iBottom).Attr.LineRight(kStyl, xlColor.clBlack)       ' 罫線の種類(実線) 色：黒
                .Pos(iLeft, iTop, iRight, iTop).Attr.LineTop(kStyl, xlColor.clBlack)            ' 罫線の種類(実線) 色：黒
                .Pos(iLeft, iBottom, iRight, iBottom).Attr.LineBottom(kStyl, xlColor.clBlack)   ' 罫線の種類(実線) 色：黒 2015/02/24
                .Pos(iLeft, iTop, iLeft, iBottom).Attr.LineLeft(kStyl, xlColor.clBlack)         ' 罫線の種類(実線) 色：黒
                .Pos(iRight, iTop, iRight, iBottom).Attr.LineRight(kStyl, xlColor.clBlack)      ' 罫線の種類(実線) 色：黒
            End With

            wintRtn = 0
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn
    End Function
#End Region

#Region "エラーイベント"
    ''' <summary>
    ''' VBReport errors are handed to Com02_JudgeVBReportError together with the component and the
    ''' event data.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' ｴﾗｰ処理
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

#Region "INI Read"
    '**********************************************************************************
    '処理名　：INI Read
    '関数名　：ReadIni
    '機能　　：INIの読み込み処理
    '返り値　：
    '********************************************************************************** 
    Private Function ReadIni() As Integer
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try

            ' 未実装
            wintRtn = 0
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn
    End Function

#End Region

#Region "INI Write"
    '**********************************************************************************
    '処理名　：INI Write
    '関数名　：WriteIni
    '機能　　：INIの書き込み処理
    '返り値　：
    '********************************************************************************** 
    Private Function WriteIni() As Integer
        ' Writes PreviewOn from m_Joken.SokudenPreviewOn. That key is separate from Preview, which
        ' holds chkPreview's state. It also writes NYU from the receipt-range combo by the same
        ' rule as FormClosing. Returns 0 or -255.
        Dim wstrMsg As String = ""            ' メッセージ
        Dim wintRtn As Integer = -255      ' 戻り値

        Try

            If m_Joken.SokudenPreviewOn = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
                    "PreviewOn", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name,
                    "PreviewOn", "0")
            End If

            If CStr(AfterClosingReceiptCombo.SelectedItem.Tag) = "1" Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NYU", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NYU", "0")
            End If

            wintRtn = 0
        Catch ex As Exception
            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)
            wstrMsg = (ex.Message & vbCrLf & vbCrLf _
                               & objStkFrm.GetMethod.ReflectedType.ToString _
                               & vbCrLf & objStkFrm.GetMethod.Name)
        Finally
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, "担当者別回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wintRtn
    End Function

#End Region

#End Region

#Region "ラジオボタン制御"

    ''' <summary>
    ''' Shows the receipt-range combo and its label. The combo is enabled only when the target month
    ''' is the current month or later. The months are compared as six-digit yyyyMM strings, whose
    ''' order matches calendar order. For an earlier month the Enabled state is left unchanged;
    ''' txtSiteiYm_Validated sets it to False for such a month when the box is left.
    ''' </summary>
    Private Sub radMarkYotei_CheckedChanged(sender As Object, e As EventArgs) Handles radMarkYotei.CheckedChanged
        AfterClosingReceiptCombo.Visible = True
        Label4.Visible = True

        If txtSiteiYm.Text.Trim >= Format(Today, "yyyyMM") Then
            AfterClosingReceiptCombo.Enabled = True
        End If
    End Sub

    Private Sub radMarkJisseki_CheckedChanged(sender As Object, e As EventArgs) Handles radMarkJisseki.CheckedChanged
        ' The combo is hidden and disabled while the actual report is selected. Its value is still
        ' passed as m_Joken.ReceiptType.
        AfterClosingReceiptCombo.Enabled = False
        AfterClosingReceiptCombo.Visible = False
        Label4.Visible = False
    End Sub

    ''' <summary>
    ''' A month before the current one disables the combo and moves it to the Tag 1 item, 対象年月前月末まで,
    ''' so earlier months are fetched with that receipt range. The current month or a later one
    ''' re-enables the combo. The check runs whichever report is selected.
    ''' </summary>
    Private Sub txtSiteiYm_Validated(sender As Object, e As EventArgs) Handles txtSiteiYm.Validated
        If txtSiteiYm.Text.Trim < Format(Today, "yyyyMM") Then
            AfterClosingReceiptCombo.Enabled = False
            FK04_GetComboSelectIndex(AfterClosingReceiptCombo, "1", True, 0, 0)
        Else
            AfterClosingReceiptCombo.Enabled = True
        End If
    End Sub

#End Region

End Class
