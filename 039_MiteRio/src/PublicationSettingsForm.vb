' Drives the WebReport publication settings screen, where the user sets search conditions and
' browses results in a spread grid. The constructor lays out the panels and grid, then copies the
' saved conditions in the shared m_Joken (reset, then filled by ReadIni) into the radio buttons
' and text boxes. It also builds the title menu, whose items open other programs by the ID in
' their Tag. On Load the saved window placement is restored from the program ini file and the list
' panel is shown. On close, if the user confirms, the placement, current screen and default
' conditions are written back, and F1 runs a search only from the list screen.
Imports System.ComponentModel
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.FpSpread
Imports FarPoint.Win.Spread.SheetView
Imports GrapeCity.Win.Editors
Imports VBReport.Document.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

#Region "Style名 定数"
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

#End Region
#Region "変数定義"
    ''' <summary>
    ''' Starts as an empty list in the constructor, so it is never Nothing once construction gets
    ''' past SetSpdDefine.
    ''' </summary>
    Dim m_tokskData As List(Of CLS_M32_Toksk.gtypToksk)
    Dim m_WRRenkeiData As List(Of DisclosureQueries.gtypWRChoboKokai)

    Private m_grpSyosaiHeight As Integer

    ''' <summary>
    ''' Screen currently shown; F1 searches only while it is Itiran, and its value is saved as
    ''' "SyokiGamen" when the form closes.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo

    ''' <summary>
    ''' Cell whose editor is reopened when the user cancels closing; a negative row means no cell is
    ''' current, and the editor then goes to row 0, column 5.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_chgCol As Integer
    Private m_delCol As Integer

    Private m_cdCol As Integer
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer

    Private m_mode As MyMode

    ''' <summary>
    ''' Reset to 0 in the constructor before any search runs.
    ''' </summary>
    Private m_WRMailAriFl As Integer

    Private m_prtJoken As New Text.StringBuilder()

#End Region

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSirskRm As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents lblNoUsed03 As Label
    Friend WithEvents txtKinTo As Ctl_GcColorNum
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label33 As Label
    Friend WithEvents txtKinFr As Ctl_GcColorNum
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblFileNm As LinkLabel
    Friend WithEvents lblDataCnt As Label
    Friend WithEvents btnAllKokai As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents chkMail As CheckBox
    Friend WithEvents radTorihikiKbn_in_site As Ctl_ColorRadio
    Friend WithEvents chkTeisiFukumu As CheckBox

    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        ' Any failure during setup is turned into a message naming this method and its class, and
        ' DialogResult is set to Abort so the caller can tell the form did not start properly.
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing
            Me.pnl1.Visible = False
            ' Viewing and execute permissions are read once here, before any control is filled.
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenUpd = FK01.FK01_Kengen_CanExecute(-1)
            ''検索条件セット
            DisclosureQueries.m_Joken.Initialize()
            '-----------------------------------------------------------------------
            'Ini 読込み
            'デフォルト設定を読込み
            Call ReadIni()

            m_WRMailAriFl = 0
            ' WinForms docks controls from the back of the z-order forward, so after these calls
            ' pnlTitle docks first, then pnlFoot, pnlSetumei and pnl1, and the Fill panel below
            ' takes whatever space is left.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnlItiranBd.Dock = DockStyle.Fill
            spdMain.Dock = DockStyle.Fill
            ' A nonzero result from the grid setup aborts the form at once, so the amount fields
            ' and the saved conditions are never loaded.
            If SetSpdDefine() <> 0 Then
                Me.DialogResult = DialogResult.Abort
                Exit Sub
            End If

            ' The customer helper shares the main connection gcnnMain.
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            m_tokskData = New List(Of CLS_M32_Toksk.gtypToksk)

            m_WRRenkeiData = New List(Of DisclosureQueries.gtypWRChoboKokai)

            lblFileNm.Visible = False

            '売上計上額　入力数値コントロール設定
            With txtKinFr
                ' Range is ±99,999,999,999, which is exactly 11 integer digits, matching
                ' SetInputFields(11, 0) below with no decimals; clearing the field gives Null
                ' rather than 0.
                .orgMaxValue = 99999999999D
                .orgMinValue = -99999999999D
                .SetDisplayFields(0, ",")               '３桁毎に","表示
                .AllowDeleteToNull = True               '数値やMax/Min値がスペースはNullとする
                .SetInputFields(11, 0, "")   '整数11桁（orgMaxValue 99999999999）
            End With

            With txtKinTo
                .orgMaxValue = 99999999999D
                .orgMinValue = -99999999999D
                .SetDisplayFields(0, ",")               '３桁毎に","表示
                .AllowDeleteToNull = True               '数値やMax/Min値がスペースはNullとする
                .SetInputFields(11, 0, "")   '整数11桁（orgMaxValue 99999999999）
            End With

            '条件表示デフォルト設定
            With m_Joken
                '公開区分
                Select Case .KokaiKbn
                    ' Kokai and All pick their own radio; any other value falls through to the
                    ' private radio.
                    Case genmWRKokaiKbn.Kokai
                        KokaiKbnPublicRadio.Checked = True
                    Case genmWRKokaiKbn.All
                        radKokaiKbn_All.Checked = True
                    Case Else
                        KokaiKbnPrivateRadio.Checked = True
                End Select
                'データ状態
                Select Case .Status
                    ' Muko and All pick their own radio; any other status shows Yuko.
                    Case genmWRStatus.Muko
                        radStatus_Muko.Checked = True
                    Case genmWRStatus.All
                        radStatus_All.Checked = True
                    Case Else
                        radStatus_Yuko.Checked = True
                End Select
                '取引先区分
                Select Case .TorihikiKbn
                    ' Only the codes "tk" and "in" select a specific radio; any other value,
                    ' including an empty one, selects All.
                    Case "tk"
                        radTorihikiKbn_tk.Checked = True
                    Case "in"
                        radTorihikiKbn_in.Checked = True
                    Case Else
                        radTorihikiKbn_All.Checked = True
                End Select

                ' Text boxes take the defaults from m_Joken, which ReadIni filled above, so this
                ' block must stay after that call.
                txtHakkoYmd_Fr.Text = .HYmdFr
                txtHakkoYmd_To.Text = .HYmdTo
                txtTorihikiYmd_Fr.Text = .TYmdFr
                txtTorihikiYmd_To.Text = .TYmdTo
                txtKinFr.Text = .KinFr
                txtKinTo.Text = .KinTo
                txtDenNoFr.Text = .DenNoFr
                txtDenNoTo.Text = .DenNoTo
                txtTokskCd.Text = .TokskCd
                txtTokskCd.CdCheck()
                txtSirskCd.Text = .SirskCd
                txtSirskCd.CdCheck()
                txtTorihikiskNm.Text = .TNm_Like
                txtFileNm.Text = .FileNm_Like
                PageNameText.Text = .PgNm_Like
                chkTeisiFukumu.Checked = .TeisiFukumu

            End With
            lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True
            ' The standard menu is built first and the extra items are appended after it, so the
            ' handler loop in SetMyTitleMenu covers both.
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that creates it, so the message names this
            ' method and its class rather than where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' タイトルバーの下のメニュー設定
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Dim strMsg As String = ""
        Try
            ' Standard items are added before "その他", so the loop below also wires the new menu and
            ' its "初期値設定" entry.
            FK01.FK01_SetTitleMenu(titleMenu)       'FKの標準メニューを設定
            '-------------------------------------
            '「その他」メニュー追加
            Dim omtsmMenu As New ToolStripMenuItem
            omtsmMenu.Text = "その他(&O)"
            titleMenu.Items.Add(omtsmMenu)

            '初期値設定
            Dim smtsmMenu As New ToolStripMenuItem
            smtsmMenu.Text = "初期値設定(&D)"
            omtsmMenu.DropDownItems.Add(smtsmMenu)      '「その他」メニューへの追加

            ' TitleMenuItem_Click is attached to each top-level ToolStripMenuItem and to its
            ' direct drop-down items, one level deep; entries that are not ToolStripMenuItem are
            ' skipped.
            For ii = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(ii) Is ToolStripMenuItem Then
                    AddHandler DirectCast(titleMenu.Items(ii), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    '連動処理追加
                    With DirectCast(titleMenu.Items(ii), ToolStripMenuItem)
                        For jj = 0 To .DropDownItems.Count - 1
                            AddHandler .DropDownItems(jj).Click, AddressOf TitleMenuItem_Click
                        Next
                    End With
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Dim strMsg As String = ""
        Try
            Dim obj As ToolStripMenuItem = sender
            ' Only items with a Tag open a program, using the Tag as its ID; items without one,
            ' such as "その他" and "初期値設定", do nothing here.
            If obj.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(obj.Tag))
                ' The one-second pause keeps the wait cursor up while the other program starts;
                ' Finally restores the cursor even if opening fails.
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Dim sss As String = obj.Text
            End If
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub FRM_F93_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim wkStr As String = ""
        Try
            ' A negative result stops Load before the window is placed or the list is shown; Exit
            ' Sub still runs Finally, so any text left in strMsg is displayed.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"lblFileNm"}, True)

            ' WindowState is stored as the enum's number (Normal 0, Minimized 1, Maximized 2). For
            ' "2" the form is only maximized and the saved size is ignored. For "1" nothing is
            ' restored. Any other value restores each of width, height, top and left only when its
            ' own key reads successfully and is not empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkStr) = 0 And wkStr <> "" Then
                If wkStr = Windows.Forms.FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkStr <> Windows.Forms.FormWindowState.Minimized Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkStr) = 0 And wkStr <> "" Then
                        Me.Width = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkStr) = 0 And wkStr <> "" Then
                        Me.Height = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkStr) = 0 And wkStr <> "" Then
                        Me.Top = CInt(wkStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkStr) = 0 And wkStr <> "" Then
                        Me.Left = CInt(wkStr)
                    End If
                End If
            End If
            ' The list panel is shown last, after the window has its final size.
            ShowItiranPanel(True)
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    Private Sub FRM_F93_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Confirmation is asked only while btnF5 is enabled; answering No cancels the close and
        ' puts the editor back on the last cell.
        If btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "WebReport公開設定", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, 5)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        ' Settings are saved only once the close is going ahead; a cancelled close returns above
        ' and writes nothing.
        FK01.FK01_WriteOpeLog("終了", "")
        '表示位置の保存
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))
        ' Width, height and position are saved whatever the state, so a maximized close stores the
        ' maximized bounds, which Load ignores while the state stays Maximized.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        'デフォルト設定を保存
        Call WriteIni()
    End Sub

    Private Sub FRM_F93_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While a custom drop-down is open the key is left for the drop-down to handle.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Return
        End If

        ' A disabled form ignores every shortcut key.
        If Me.Enabled = False Then
            Return
        End If

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1       ''F1キー　検索
                '契約の使用区分が未利用以外で、なおかつ初期画面の場合
                If MDL_FK30_WebReport.m_WRKeiyakuInfo.KEIYAKU_SIYO_KBN <> FKDef.genmWRRiyoKbn.Teisi _
                    AndAlso
                    m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)
                End If
            Case System.Windows.Forms.Keys.Enter
                ' Enter on the grid is deliberately not handled here, so the grid keeps its own
                ' Enter behaviour.
                If Me.ActiveControl.Name = "spdMain" Then
                    ''処理なし
                End If
        End Select

    End Sub

End Class
