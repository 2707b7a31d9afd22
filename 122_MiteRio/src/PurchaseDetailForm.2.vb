' Sets up a purchase-detail list form and saves its state on close. The constructor restores
' window geometry and the preview setting from the program INI file, defines the spread, reads the
' order-entry permission, fills the combos and default condition names, and then loads the
' last-used condition. Load marks this program active, sets shortcuts and enters Init mode.
' FormClosing writes back the same INI keys the constructor reads, plus the last condition name,
' so each run starts where the previous one ended. KeyDown maps F1 to the search handler.
Imports FarPoint.Win.Spread

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

#Region "  定数定義         "

#End Region

#Region "  変数定義         "

    ''' <summary>Excel差込項目リスト</summary>
    Dim m_cellList As New List(Of CellDefinitions.CellDef)

    ''' <summary>各項目の合計（Index = 0:一覧画面の明細(=Key5),1:一覧画面のキー4項目計,2:仕入先別一覧,3:商品別一覧,4:担当者別一覧）</summary>
    Dim _groupTotals(4) As KeiStruct

    ''' <summary>帳票印字再の条件表示データ（３行目）</summary>
    Dim m_prtJoken As New Text.StringBuilder

    ''' <summary>1つ前の一覧のキー項目名（キー1～キー4）</summary>
    Dim m_preKey() As String = {"", "", "", ""}

    ''' <summary>一覧のキー項目名（キー1～キー4）</summary>
    Dim m_curKey() As String = {"", "", "", ""}

    ''' <summary>一覧のキー項目名称（キー1～キー4）</summary>
    Dim m_keyNm() As String = {gstrKaiRyk, "", "", ""}
#End Region

#Region " コントロール宣言 "

#End Region

#Region " コンストラクタ "
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' strErrMsg also acts as the failure flag: any non-empty value reaching Finally shows a
        ' message and sets DialogResult to Abort, so each Exit Try depends on the called function
        ' having filled it.
        Dim strErrMsg As String = ""    'エラーメッセージ
        Dim strVal As String = ""       'INI取得値

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            '画面サイズ・位置の復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strVal) = 0 And strVal <> "" Then
                ' A Maximized state is restored directly and its stored size is ignored. A
                ' Minimized state is never restored, so the form keeps its designer size. Any
                ' other state restores width, height, top and left one key at a time.
                If strVal = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf strVal <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strVal) = 0 And strVal <> "" Then
                        ' CInt throws on non-numeric INI text, which the Catch below turns into an
                        ' error message.
                        Me.Width = CInt(strVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strVal) = 0 And strVal <> "" Then
                        Me.Height = CInt(strVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strVal) = 0 And strVal <> "" Then
                        Me.Top = CInt(strVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strVal) = 0 And strVal <> "" Then
                        Me.Left = CInt(strVal)
                    End If
                End If
            End If

            'プレビュー設定の復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strVal) = 0 And strVal = "0" Then
                ' Only an explicit "0" unchecks preview, so a missing key or a failed read leaves
                ' it checked.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'Excelテンプレート名
            MDL_LS01_Main.m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' The last control sent to the back docks first, so pnlTitle takes its edge before
            ' pnlFoot, and pnl1 fills what is left.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'スプレッド定義
            If SetSpdDefine() <> 0 Then Exit Try

            '発注入力権限の取得
            If FK01_GetKengen(C_HTUINP_PGID, gstrInpMan, _permissionKind, strErrMsg) <> 0 Then Exit Try

            Dim strZenkaiNm As String

            'ソートコンボの設定
            CellDefinitions.SetSortCombo(cboKey1, cboKey2, cboKey3)

            '事業所コンボの設定
            FK04_SetCombo_Jigyou(True, strErrMsg, BusinessCombo)

            '既定の条件名
            MDL_LS01_Main.m_defaultJoken.Clear()
            ' Index 0 is passed to ReadZenkaiNm below as the fallback name, so the order of this
            ' list matters.
            MDL_LS01_Main.m_defaultJoken.Add("仕入先別発注明細表(２行形式)")
            MDL_LS01_Main.m_defaultJoken.Add("商品別発注明細表　(２行形式)")
            MDL_LS01_Main.m_defaultJoken.Add("担当者別発注明細表(２行形式)")
            MDL_LS01_Main.m_defaultJoken.Add("仕入先別発注明細表(１行形式)")
            MDL_LS01_Main.m_defaultJoken.Add("商品別発注明細表　(１行形式)")
            MDL_LS01_Main.m_defaultJoken.Add("担当者別発注明細表(１行形式)")
            MDL_LS01_Main.m_defaultJoken.Add("発注残明細表")
            MDL_LS01_Main.m_defaultJoken.Add("発注合計表")

            '前回条件の読込
            strZenkaiNm = ""
            ' Only a negative result aborts. The condition is applied before the code fields below
            ' are filled from MDL_LS01_Main.m_Joken.
            If FK12_Joken.ReadZenkaiNm(strZenkaiNm, MDL_LS01_Main.m_defaultJoken(0), strErrMsg) < 0 Then Exit Try
            JokenSelectChanged(strZenkaiNm)

            '初期値の設定
            txtDenYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The invariant culture keeps yyyyMM as plain digits. For example, a current month of
            ' 202402 gives a From of "20240201" and passes "20240299" to Com06_99toDD for the To
            ' date.
            txtDenYmdTo.Text = Com06_99toDD(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            lblNoukiTitle.Text = "明細納期"
            DeliveryDateFrom.Text = ""
            DeliveryDateTo.Text = ""
            txtSirskCd.Text = MDL_LS01_Main.m_Joken.SirskCd
            txtSirskCd.CdCheck()
            txtHinCdTo.Text = MDL_LS01_Main.m_Joken.HinCdTo
            txtHinCdTo.CdCheck()
            txtHinCdFr.Text = MDL_LS01_Main.m_Joken.HinCdFr
            txtHinCdFr.CdCheck()

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a fresh StackTrace is the current method, not the line that threw, so the
            ' message names this constructor.
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that the form failed to initialise.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region " フォーム　イベント "
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub FRM_LS01_001_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""    'エラーメッセージ

        Try

            ' ログイン済みの場合、自分の処理番号をアクティブにする
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Try

            '起動時ショートカットキーの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            '2023/10/11 エラー処理修正
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr runs only when an error message was set, whether from the activation
                ' call or from an exception.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 終了時処理
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strErrMsg As String = ""

        Try

            ' Any error while disposing is swallowed, so the log and the INI writes below still
            ' run.
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
        Catch ex As Exception
        End Try

        '操作履歴＆ログイン情報更新 2015.03.02
        FK01_WriteOpeLog( _
            "終了", "")
        ' The selected condition name saved here is what ReadZenkaiNm returns on the next start.
        FK01_WriteUnyoInfo("LS01", gstrInpMan, "ZenkaiJokenNm", cboJoken.SelectedItem.Text, strErrMsg, True, True, "", "", "", "")

        ' 列幅保存
        If spdMain.Visible Then
            SaveColumnWidth()
        End If

        ' The state is stored as an integer, matching the CStr comparison in the constructor. Size
        ' and position are saved even when the form is maximized, but they are only read back for
        ' a normal state.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        If chkPreview.Checked = True Then
            ' "1" or "0" is written here; the constructor treats anything other than "0" as
            ' checked.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

    End Sub

    Private Sub FRM_LS01_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While a custom control's dropdown is open, F1 is left to that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Return

        If Not Me.Enabled Then Return

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' F1 runs the same code as the search button, with Nothing passed for both
                ' arguments.
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region
End Class
