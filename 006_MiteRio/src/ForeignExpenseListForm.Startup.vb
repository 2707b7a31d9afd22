' Startup half of the expense list form: it builds the form, restores its saved state, and writes
' that state back on close. The constructor reads window geometry and the preview flag from this
' program's INI section, keyed by the form name. It then resets the search conditions, defines the
' Spread styles and gets the purchase-slip-entry permission. Last, it fills the report-order and
' business combos and sets default conditions. Load registers the running program and switches to
' Init mode. FormClosing writes geometry, preview and conditions back. Each routine gathers errors
' in a string and shows them in Finally.
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread

Partial Public Class ForeignExpenseListForm
    Inherits FRM_COM01_001

    '-----------------------------------------------------------------------------------------------
    ' *** マクロの定義 ***
    '-----------------------------------------------------------------------------------------------
#Region "共通変数"

    '仕入伝票入力

    Dim _dataSet As DataSet = New DataSet

    '------------------------------
    '帳票出力用変数領域
    '帳票出力用パラメタ
    '利用する帳票に応じて定義する事
    '------------------------------
    Dim m_prtJoken As StringBuilder = New StringBuilder	'印刷条件選択

#End Region

#Region "サブルーチン"

    '----------------------------------------------------
    '機能：初期処理
    '　：デフォルトコンストラクタ必須
    '
    '戻値：なし
    '
    '----------------------------------------------------
    Public Sub New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' A non-empty strErrMsg reaching Finally shows a message and sets DialogResult to Abort;
        ' Exit Try paths depend on the callee having filled it.
        Dim strErrMsg As String = ""
        Dim strValue As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'ウィンドウ状態を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                ' WindowState is stored as the enum's number via CStr, so a maximized window is
                ' saved as "2" and restored directly. A saved minimized state ("1") restores
                ' nothing, and the saved size and position are applied only for any other state.
                If strValue = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strValue <> CStr(FormWindowState.Minimized) Then
                    ' Each geometry key is read on its own, so a missing or empty key keeps the
                    ' designer value; a non-numeric value makes CInt throw, which the Catch
                    ' reports.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        Me.Width = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue) = 0 And strValue <> "" Then
                        Me.Top = CInt(strValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue) = 0 And strValue <> "" Then
                        Me.Left = CInt(strValue)
                    End If
                End If
            End If

            'プレビュー
            chkPreview.Checked = True
            ' Preview starts checked and only an exact "0" clears it, so a missing key leaves
            ' preview on.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strValue)
            If strValue = "0" Then
                chkPreview.Checked = False
            End If

            ' Template name comes from the program ID and name, e.g. ID "LS44" and name "List"
            ' give "FkHb_ListFmtLS44_List.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Conditions are reset and ReadIni runs before the combos are filled, so
            ' m_Joken.JigyouCd is settled by the time it selects the business entry below.
            MDL_LS44_Main.m_Joken.Initialize()
            ReadIni()

            ' Docked controls at the back of the z-order dock first, so pnlTitle docks first, then
            ' pnlFoot, and the fill panel takes the space left over.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ResultSpread.Visible = False
            ResultSpread.Dock = DockStyle.Fill

            ' Named styles must exist before the result sheet uses them; a nonzero return skips
            ' all remaining setup.
            If SetSpdDefine() <> 0 Then Exit Try

            '仕入伝票入力の権限取得
            If FK01.FK01_GetKengen(C_SIRINP_PGID, FK01.gstrInpMan, _entryPermissionClass, strErrMsg) <> 0 Then Exit Try
            ' The purchase-entry executable's full path is built from the exe folder and kept in
            ' m_exePath_SirInp.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)

            '帳票
            ReportTypeCombo.Items.Clear()
            ' Each item carries a PrintOrderKind value; index 0 makes date order the default.
            ReportTypeCombo.AddList("仕入日順", ExpenseListImport.PrintOrderKind.DenYmd)
            ReportTypeCombo.AddList("仕入No順", ExpenseListImport.PrintOrderKind.DenNo)
            ReportTypeCombo.AddList("仕入先ｺｰﾄﾞ順", ExpenseListImport.PrintOrderKind.SirskCd)
            ReportTypeCombo.SelectedIndex = 0

            '期間
            txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' Both period fields use the current month in invariant culture: the start is "yyyyMM"
            ' plus "01", and the end is "yyyyMM99" passed through Com06_99toDD.
            txtKikanTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            ' Both chkHaifu boxes start checked.
            chkHaifu_Sumi.Checked = True
            chkHaifu_Mi.Checked = True

            ' CdCheck is run on each code box after clearing it, so each box's check runs against
            ' an empty code.
            txtSirskCd.Text = ""
            txtSirskCd.CdCheck()
            txtSoukoCd.Text = ""
            txtSoukoCd.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()
            txtHinCdFr.Text = ""
            txtHinCdFr.CdCheck()

            '事業
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, BusinessCombo)
            ' Selects the business combo entry matching m_Joken.JigyouCd.
            FK04.FK04_GetComboSelectIndex(CObj(BusinessCombo), MDL_LS44_Main.m_Joken.JigyouCd, True, 0, 0)

        Catch ex As Exception
            ' The message adds the type and method name of stack frame 0, which is this
            ' constructor.
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

#Region "イベント"

    ''' <summary>
    ''' Load runs after the constructor; a negative return from FK01_UpdateActivePG is the only
    ''' result treated as failure there.
    ''' </summary>
    Private Sub FRM_LS44_001_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim errMsg As String = ""

        Try

            'クラス内変数の初期化
            '自身をDesktopに登録
            '一覧系画面表示時に呼び出し
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, errMsg) < 0 Then Exit Try       '自PG起動情報更新

            ' Shortcut keys are bound through GcShortcut1 before the mode change.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)		'※追記

            '画面初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any error the form enters InitErr mode instead of Init.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' State is written on every close, including when minimized; a saved "1" makes the next start
    ''' skip the saved geometry.
    ''' </summary>
    Private Sub FRM_LS44_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '終了ログ出力
        Call FK01.FK01_WriteOpeLog("終了", "")

        '画面終了に伴う処理をここから記述
        '自分の画面の状態をINIファイルに書く
        'ウィンドウ状態を記録
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Preview is saved as "1" or "0", matching the constructor's check for "0".
        If chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '変更があれば書き込む
        Call WriteIni()
    End Sub

    ''' <summary>
    ''' F1 runs the search only when the active control's dropdown is closed and the form is
    ''' enabled; Handled stops further handling of the key.
    ''' </summary>
    Private Sub FRM_LS44_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If Me.Enabled Then
                Select Case e.KeyCode
                    Case Keys.F1
                        e.Handled = True
                        btnSearch_Click(Nothing, Nothing)
                End Select
            End If
        End If

    End Sub

#End Region

#Region "Spreadの定義"

    ''' <summary>
    '''    一覧Spreadの定義体設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        ' nRet stays -255 unless every style registers, so any failure or exception returns -255.
        Dim strErrMsg As String = ""
        Dim nRet As Integer = -255

        Try

            '文字＋数字を入力可とする
            ResultSpread.TabStripPolicy = TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(ResultSpread)
            Call SpdComm.ChangeInputmap(ResultSpread)

            ' Each sheet gets resizable columns, normal editing mode and a hidden row header.
            For i As Integer = 0 To ResultSpread.Sheets.Count - 1
                'マウスでの列サイズの変更を許可
                ResultSpread.Sheets(i).Columns.Default.Resizable = True
                'データの入力モードを選択する(0:通常/1:読み取り専用)
                ResultSpread.Sheets(i).OperationMode = OperationMode.Normal
                '行ヘッダーを非表示にする
                ResultSpread.Sheets(i).RowHeader.Visible = False
            Next

            'スタイルの登録
            '文字列
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列右詰
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列中央寄せ
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            '数値
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '数量
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '重量
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '単価
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            ' Reached only if every style call above returned 0.
            nRet = 0

        Catch ex As Exception
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                   & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' Errors are shown here; the caller only sees the return code.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRet

    End Function

#End Region


End Class
