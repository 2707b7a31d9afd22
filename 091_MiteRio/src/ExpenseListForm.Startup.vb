' Prepares the expense list screen and keeps its window layout across runs. The constructor
' restores window placement and the preview flag from the program INI file. It also builds the
' grid styles, reads the permission for the sales-entry program and fills the print-order combo,
' default period and filter controls. Load registers the active program and switches to Init mode,
' and FormClosing writes the same INI keys back so the next constructor finds them. Each method
' gathers any failure text in a local strErrMsg and shows it once in its Finally block.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Windows.Forms
Imports AdvanceSoftware.VBReport
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text

Partial Public Class ExpenseListForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Joined with gstrExeDirNm by Com05_PathBuild in the constructor to fill m_exePath_UriInp.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"    'Mod 2021.01.20 売上入力のexe名

    Private _dataSet As New DataSet
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' Steps run in order. An early Exit Sub (grid setup or permission failure) leaves the later
    ''' controls at their designer defaults. Only a non-empty strErrMsg here sets DialogResult to
    ''' Abort, and SetSpdDefine shows its own message from its own variable.
    ''' </summary>
    Public Sub New()

        ' この呼び出しが必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        ' Reused as the read buffer for every INI value below, not only the window state.
        Dim ini_windowstate As String = ""
        Try

            Me.Text = lblFrmTitle.Text

            '------------------------------------------------------------------------------
            'コントロール等初期化 Start
            '------------------------------------------------------------------------------
            pnl1.Visible = False
            pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            '3.ini の読込み
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", ini_windowstate) = 0 And ini_windowstate <> "" Then
                ' The state is compared as the enum's numeric text, for example "2" for Maximized.
                ' The empty Minimized branch means a form closed minimized reopens without
                ' restoring size or position.
                If ini_windowstate = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf ini_windowstate = CStr(FormWindowState.Minimized) Then
                Else
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", ini_windowstate) = 0 And ini_windowstate <> "" Then
                        ' Each size and position key is restored on its own. The string converts
                        ' implicitly to an Integer, and non-numeric text throws into the Catch
                        ' below.
                        Me.Width = ini_windowstate
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", ini_windowstate) = 0 And ini_windowstate <> "" Then
                        Me.Height = ini_windowstate
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", ini_windowstate) = 0 And ini_windowstate <> "" Then
                        Me.Top = ini_windowstate
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", ini_windowstate) = 0 And ini_windowstate <> "" Then
                        Me.Left = ini_windowstate
                    End If
                End If
            End If


            ' Preview defaults to on, and only the exact text "0" turns it off. FormClosing writes
            ' "1" or "0".
            chkPreview.Checked = True
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", ini_windowstate)
            If ini_windowstate = "0" Then
                chkPreview.Checked = False
            End If

            ' Built from the program id and name, giving "FkHb_ListFmt" + id + "_" + name +
            ' ".xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" + gstrPgID + "_" + gstrPgNm + ".xlsx"

            'パラメータ、ワークテーブル初期化(テーブルへのデータローディング等)
            MDL_LS45_Main.m_Joken.Initialize()

            'Mod 2020.05.08 iniファイル計算処理の指定に変更
            ReadIni() ' INIファイル取込み


            '初期表示
            Call pnl1.SendToBack()

            ' Docked controls lay out from the back of the z-order first. Sending pnlTitle back
            ' last gives it first claim on its edge ahead of pnlFoot and the Fill-docked pnl1.
            Call pnlFoot.SendToBack()
            Call pnlTitle.SendToBack()

            '--------------------------------------------------------------------------
            'スプレッドコントロールの設定
            '--------------------------------------------------------------------------
            SalesSpread.Visible = False
            SalesSpread.Dock = System.Windows.Forms.DockStyle.Fill

            ' SetSpdDefine returns 0 only after every named style is registered.
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            '------------------------------------------------------------------------------
            'コントロール等初期化 End
            '------------------------------------------------------------------------------


            '--------------------------------------------------------
            '権限取得 Start
            '--------------------------------------------------------
            If FK01_GetKengen(C_URIINP_PGID, gstrInpMan, m_nKyokaKbn_UriInp, strErrMsg) <> 0 Then
                Exit Sub
            End If
            '--------------------------------------------------------
            '権限取得 End
            '--------------------------------------------------------

            'Add 2021.01.20 売上入力のexe格納パスをセット Start
            Call Com05_PathBuild(gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)
            'Add 2021.01.20 売上入力のexe格納パスをセット End

            '帳票種類の設定
            PrintTypeCombo.Items.Clear()
            ' Each item carries a ReportSortKind value, and index 0 makes date order the default.
            PrintTypeCombo.AddList("売上日順", ReportSortKind.DenYmd)
            PrintTypeCombo.AddList("売上No順", ReportSortKind.DenNo)
            PrintTypeCombo.AddList("得意先ｺｰﾄﾞ順", ReportSortKind.TokskCd)
            PrintTypeCombo.SelectedIndex = 0

            ' The period starts on day 01 of the current month. Invariant culture keeps "yyyyMM"
            ' as Gregorian digits whatever the user's calendar settings are.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) + "01"
            ' The end date is built with day "99" and passed through Com06_99toDD before it
            ' becomes the To text.
            Me.txtKikanTo.Text = Com06_99toDD(Now.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) + "99")

            '経費区分 SP-60 Start
            Me.chkHaifu_Sumi.Checked = True
            Me.chkHaifu_Mi.Checked = True
            '　SP-124
            Me.txtTokskCd.Text = ""
            ' CdCheck runs after each clear so every code box re-evaluates its now-empty code.
            Me.txtTokskCd.CdCheck()
            Me.txtSoukoCd.Text = ""
            Me.txtSoukoCd.CdCheck()
            Me.txtHinCdTo.Text = ""
            Me.txtHinCdTo.CdCheck()
            Me.txtHinCdFr.Text = ""
            Me.txtHinCdFr.CdCheck()
            ' The combo is filled first, then its selection is taken from m_Joken.JigyouCd, which
            ' m_Joken.Initialize prepared earlier in this constructor.
            FK04_SetCombo_Jigyou(True, strErrMsg, Me.BusinessCombo)
            FK04_GetComboSelectIndex(Me.BusinessCombo, m_Joken.JigyouCd, True, 0, 0)
            'SP-60 End

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this method
            ' and its class.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) 'The one one the end will be the first called
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the code that opened the form see that initialisation failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The window handle exists by Load, so the active-program registration happens here rather
    ''' than in the constructor.
    ''' </summary>
    Private Sub ExpenseListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Dim strErrMsg As String = ""

        Try

            Dim intRtn As Integer
            intRtn = FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)

            ' Only a negative return counts as failure, and it exits without changing the mode.
            If intRtn < 0 Then
                Exit Sub
            End If

            'ShortCutKey設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(ExpenseListForm.MyMode.Init)


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) 'The one one the end will be the first called
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any exception the screen switches to InitErr mode instead of Init.
                SubChangeMode(ExpenseListForm.MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close and writes the same section and keys that the constructor reads.
    ''' </summary>
    Private Sub ExpenseListForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        '3.この画面のフォームの状態を保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' Size and position are saved even when maximized, but the constructor only applies them
        ' when the saved state is neither maximized nor minimized.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        'Mod 2020.05.08 iniファイル計算処理の指定に変更
        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Pairs with the ReadIni call in the constructor.
        WriteIni()

    End Sub

    Private Sub ExpenseListForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while the active control's dropdown is open or the form is disabled, so
        ' F1 cannot start a search mid-selection.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                ' btnSearch_Click is called with Nothing for sender and e, so it must not depend
                ' on either.
                Call btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' Returns -255 until every step succeeds, then 0. The constructor aborts its setup on any
    ''' non-zero result.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        SetSpdDefine = -255

        Try

            SalesSpread.TabStripPolicy = TabStripPolicy.Always
            SetFocusIndicator(SalesSpread)
            ChangeInputmap(SalesSpread)


            ' Every sheet gets resizable columns, Normal operation mode and a hidden row header.
            For intSheet As Integer = 0 To SalesSpread.Sheets.Count - 1

                '列幅変更可（ちらつき軽減：スプレッド初期設定でセル結合をしているためセル結合をしたまま列幅変更可にすることでちらつかせない）
                SalesSpread.Sheets(intSheet).Columns.Default.Resizable = True

                'スプレッドの更新を行わない
                SalesSpread.Sheets(intSheet).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                '行ヘッダー非表示
                SalesSpread.Sheets(intSheet).RowHeader.Visible = False
            Next


            ' Any style helper returning non-zero leaves via Exit Try, so the result stays -255
            ' and Finally shows strErrMsg if it is non-empty.
            If AddNamedStyle_Text(SalesSpread, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If AddNamedStyle_Text(SalesSpread, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If AddNamedStyle_Text(SalesSpread, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' The plain currency style has 0 decimals and a range of ±99,999,999,999,999.
            If AddNamedStyle_Currency(SalesSpread, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try 'Mod 2020.10.26 明細税区分追加対応（×だと表示エラーになる）

            ' The SUR and JUR styles allow ±9,999,999 and the TANKA style ±999,999,999, each with
            ' its decimal count taken from the matching gKeta display setting.
            If AddNamedStyle_Currency(SalesSpread, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try

            If AddNamedStyle_Currency(SalesSpread, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try

            If AddNamedStyle_Currency(SalesSpread, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try

            SetSpdDefine = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) 'The one one the end will be the first called
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
