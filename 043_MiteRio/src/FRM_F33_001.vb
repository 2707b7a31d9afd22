' Runs a lot-information change screen. The user enters a lot number, with optional warehouse and
' item codes, and btnSearch_Click looks up the lot. When several lots match, it lets the user pick
' one row, then fills the edit fields and keeps the loaded values in m_R33_LotInfo_Old. SubF5Syori
' writes the edited fields back inside one transaction, updating the lot record and inserting a
' history row built from the new and old values. SubChangeMode drives the screen state: the F5
' button is set usable only in Hyoji, which a successful search sets, and any later edit of a
' search field drops back to Init and clears the shown lot. F10 and F11 open FRM_F33_002 and
' FRM_F33_003 as modal dialogs, and the window's state, size and position pass through the ini
' file from FormClosing to the next constructor.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Behaviors
Imports System.Text

Public Class FRM_F33_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Screen states switched by SubChangeMode. InitErr is the first member and so the zero value,
    ''' which is what m_mode holds until Load moves the screen to Init.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr         ' 初期時エラー
        Init            ' 初期値
        Hyoji           ' 表示中
    End Enum

    ''' <summary>
    ''' Starts as InitErr, the enum's zero value, and is assigned by SubChangeMode. KeyDown ignores
    ''' every key while it is InitErr, so a failed Load leaves the keyboard shortcuts inert.
    ''' </summary>
    Private m_mode As MyMode                ' 画面のモード

    ''' <summary>
    ''' Values as loaded by the last successful search, trimmed the same way as the display.
    ''' SubF5Syori passes them as the old side of the history insert and resets them after a
    ''' successful update.
    ''' </summary>
    Private m_R33_LotInfo_Old As New LotDataModule.R33_LotInfo    ' 旧情報


    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   初期処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErr As String = ""
        ' Reused as the output of every ini read. Each read is used only when it returns 0 and the
        ' value is non-empty, so a missing key leaves the form's own setting in place.
        Dim w_WinState As String = ""

        ' Any exception here, such as CInt on a non-numeric size in the ini, becomes a message
        ' plus DialogResult Abort instead of leaving the constructor.
        Try

            '-------------------------------------------------------------
            '   タイトル設定
            '-------------------------------------------------------------
            Me.Text = Me.lblFrmTitle.Text

            ' Kept hidden until SubChangeMode(Init) on Load shows it, so the panel stays hidden
            ' when startup fails.
            pnl1.Visible = False

            '-------------------------------------------------------------
            '   共通部分の初期化
            '-------------------------------------------------------------
            pnl1.Dock = DockStyle.Fill                  ' サイズ自動調整

            '-------------------------------------------------------------
            '   ウインドウ状態復元
            '-------------------------------------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", w_WinState) = 0 And
                w_WinState <> "" Then

                ' The state is compared as the CStr of the enum, the same form FormClosing writes.
                ' A saved Maximized restores only the state. Any other non-minimized value also
                ' restores width, height, top and left. A saved Minimized restores nothing, so the
                ' form keeps its own size and state.
                If w_WinState = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf w_WinState <> CStr(FormWindowState.Minimized) Then
                    '   標準サイズの場合
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", w_WinState) = 0 And
                        w_WinState <> "" Then Me.Width = CInt(w_WinState)       ' 幅
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", w_WinState) = 0 And
                        w_WinState <> "" Then Me.Height = CInt(w_WinState)     ' 高さ
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", w_WinState) = 0 And
                        w_WinState <> "" Then Me.Top = CInt(w_WinState)        ' top
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", w_WinState) = 0 And
                        w_WinState <> "" Then Me.Left = CInt(w_WinState)       ' left
                End If

            End If

            ' Each SendToBack puts that panel behind the ones before it, ending with pnlTitle at
            ' the very back. WinForms lays out docked controls from the back of the z-order
            ' forward, so this order decides which panel claims its edge first and leaves pnl1's
            ' Fill with the remaining space.
            pnl1.SendToBack()

            '-------------------------------------------------------------
            '   明細部を背面にする
            '-------------------------------------------------------------
            pnlFoot.SendToBack()

            '-------------------------------------------------------------
            '   ﾌｯﾀｰをタイトルの下にする
            '-------------------------------------------------------------
            pnlTitle.SendToBack()
            txtTitleKikaku.Text = gstrKIKAKU_TITLE


            '-------------------------------------------------------------
            '   各部初期化
            '-------------------------------------------------------------
            SetCtlProperty()
            ' False clears the search conditions as well as the result fields. SetCtlProperty runs
            ' just before it, so the ranges and formats are already set when the values are reset.
            InitControl(False)

            '-------------------------------------------------------------
            '   検索条件 初期化
            '-------------------------------------------------------------
            m_F33_SearchJoken = Nothing

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' class and method name; the other Catch blocks build their messages the same way.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Signals failed construction to a caller that checks DialogResult; the exception
                ' itself never leaves the constructor.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   画面ロード時処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub FRM_F33_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErr As String = ""

        Try

            '       ﾒﾆｭｰの起動時処理を実行（UPDATE)、排他制御
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErr) < 0 Then
                ' A negative result skips the shortcut setup and the move to Init, so m_mode stays
                ' InitErr. The InitErr layout, with the panel hidden, is applied only when
                ' FK01_UpdateActivePG also filled strErr.
                Exit Try
            End If

            '--------------------------------------------------------------------
            '   ショートカットキーを設定
            '--------------------------------------------------------------------
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '   画面を初期状態にする
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Writes the state and then the current bounds. When the window is maximized, the bounds
    ''' stored are the maximized ones, but the constructor skips them on reload because it restores
    ''' only the state in that case.
    ''' </summary>
    Private Sub FRM_F33_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        '   画面(ウインドウ)の状態をiniファイルに保存()
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   画面コントロールのキー制御
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub FRM_F33_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Keys are left alone while GetCustomControlIsDroppedDown reports true for the active
        ' control, while the form is disabled during a search or update, or after a failed
        ' startup.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Not Me.Enabled Then Exit Sub                     ' 使用不可なら処理しない
        If m_mode = MyMode.InitErr Then Exit Sub            ' 初期時エラーなら処理しない

        ' Only F1 is handled here; every other key passes through untouched.
        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                ' F1 runs the same search as the button. Passing Nothing is harmless because
                ' btnSearch_Click never reads sender or e.
                btnSearch_Click(Nothing, Nothing)

            Case Else

        End Select
    End Sub


    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   モード設定（全体の使用制限）
    '   
    '   【引数】
    '   　　PI_Mode                 :   設定モード
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErr As String = ""

        Try

            ' The three modes differ in panel visibility, which function buttons are usable and
            ' where focus goes. F6 to F9 are OutOfUse in all of them.
            Select Case PI_Mode
                Case MyMode.InitErr

                    '   パネル
                    pnl1.Visible = False
                    ' ファンクション
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    '   パネル
                    pnl1.Visible = True
                    ' ファンクション
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' In Init only F10 and F11 are usable, so no update can start before a lot has
                    ' been loaded.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    '   ﾌｫｰｶｽ初期設定 -----------------------------
                    Me.ActiveControl = txtSearch_LotNo

                Case MyMode.Hyoji

                    '   パネル
                    pnl1.Visible = True
                    ' ファンクション
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    '   ﾌｫｰｶｽ初期設定 -----------------------------
                    Me.ActiveControl = txtInOutYmd

                ' A value outside the three modes leaves the panel and buttons unchanged and shows
                ' a message.
                Case Else
                    strErr = "入力パラメータが不正です。" & vbCrLf & _
                            "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   画面コントロールのみ初期化
    '
    '   【引数】
    '       PI_ResultAreaOnly       : 結果表示エリアのみ初期化する場合、True
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub InitControl(ByVal PI_ResultAreaOnly As Boolean)

        ' True is used after searches and updates to clear only the displayed lot and keep the
        ' typed conditions. False also clears the search codes and their name labels.
        If PI_ResultAreaOnly = False Then
            txtSearch_LotNo.Text = ""
            txtSearch_SoukoCd.Text = ""
            lblSearch_SoukoRm.Text = ""
            txtSearch_HinCd.Text = ""
            lblSearch_HinRm.Text = ""
        End If

        '   値を空白に
        txtLotNo.Text = ""
        txtLotRenban.Text = ""
        txtInOutYmd.Text = ""
        ' The unit prices go back to 0 rather than empty, inside the 0 minimum that SetCtlProperty
        ' gives them.
        txtSurTanka.Value = 0
        txtJurTanka.Value = 0
        txtKikaku.Text = ""
        txtSellByYmd.Text = ""
        txtBikou1.Text = ""
        txtBikou2.Text = ""
        txtSurTaniNm.Text = ""
        txtJurTaniNm.Text = ""

    End Sub

    ''' <summary>
    ''' Sets the input limits for the edit fields. It is run once from the constructor, before
    ''' InitControl.
    ''' </summary>
    Private Sub SetCtlProperty()

        ' Both unit price fields share the same range, 0 to 999999999, and take their decimal
        ' settings from gKetaTANKA_SYOSU_DISP. They are made editable explicitly.
        With txtSurTanka
            .orgMinValue = 0
            .orgMaxValue = 999999999
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
            .ReadOnly = False
        End With

        With txtJurTanka
            .orgMinValue = 0
            .orgMaxValue = 999999999
            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
            .ReadOnly = False
        End With

        ' The receipt date and the sell-by date both accept 1901/01/01 to 2999/12/31.
        With txtInOutYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtSellByYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


        ' These lengths cap the text that SubF5Syori later copies into the lot record: 40
        ' characters for the spec, 4 for each unit name and 20 for each remark.
        txtKikaku.MaxLength = 40

        txtSurTaniNm.MaxLength = 4
        txtJurTaniNm.MaxLength = 4

        txtBikou1.MaxLength = 20
        txtBikou2.MaxLength = 20

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim w_strErr As String = ""

        Dim w_R33_LotInfoList As New List(Of LotDataModule.R33_LotInfo)
        Dim w_DataType As LotDataModule.F33_DataType = LotDataModule.F33_DataType.OneData

        Try
            ' Init comes first, so a failed or cancelled search cannot leave F5 enabled over stale
            ' fields.
            SubChangeMode(MyMode.Init)

            '   変更フラグ OFF
            txtSearch_LotNo.Modified = False
            ' With the flags cleared, the next user edit of any search field raises
            ' ModifiedChanged, whose handler returns to Init and clears the shown lot. This stops
            ' F5 from updating a lot that no longer matches the conditions.
            txtSearch_HinCd.Modified = False
            txtSearch_SoukoCd.Modified = False

            ' The form is disabled during the search and re-enabled in Finally, whichever path the
            ' method leaves by.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '-------------------------------------------------------------
            '   進捗表示
            '-------------------------------------------------------------
            MDL_F33_Main.m_frmSyori = New FRM_COM09_001(CType(Me, Form), True, "データ取得中", "データ表示中")
            MDL_F33_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' コントロールクリア
            InitControl(True)

            '-------------------------------------------------------------
            '   検索条件設定
            '-------------------------------------------------------------
            With m_F33_SearchJoken
                ' Initialize resets the shared conditions, and this first block stores the raw lot
                ' number. The block after the blank check overwrites all three values with trimmed
                ' ones, so the search sees the trimmed lot number.
                .Initialize()

                .LotNoAimai = (txtSearch_LotNo.Text)
                .SoukoCd = Trim(txtSearch_SoukoCd.Text)
                .SearchItemCode = Trim(txtSearch_HinCd.Text)

            End With

            ' A blank or spaces-only lot number stops here. Exit Sub inside Try still runs
            ' Finally, which closes the progress form and shows this message.
            If Trim(txtSearch_LotNo.Text) = "" Then
                Me.ActiveControl = txtSearch_LotNo
                w_strErr = "LOTNoを指定してください"
                Exit Sub

            End If

            With m_F33_SearchJoken
                .SoukoCd = Trim(txtSearch_SoukoCd.Text)
                .SearchItemCode = Trim(txtSearch_HinCd.Text)
                .LotNoAimai = Trim(txtSearch_LotNo.Text)
            End With

            '-------------------------------------------------------------
            '   対象ロットを検索
            '-------------------------------------------------------------
            If LotDataModule.SeeKLotRenban(w_R33_LotInfoList,
                                         w_DataType,
                                         w_strErr) <> 0 Then

                ' The search call receives no condition arguments; the conditions were placed in
                ' m_F33_SearchJoken above. A non-zero result ends the search, and Finally shows
                ' whatever text was left in w_strErr while the mode stays Init.
                Exit Sub
            End If

            '-------------------------------------------------------------
            '   該当データの確定（複数の場合、選択画面表示）
            '-------------------------------------------------------------
            If w_DataType = LotDataModule.F33_DataType.DupData Then  ' データ複数

                '   複数の場合、照会画面を表示する
                Dim w_Sel As Integer = -1

                ' With several matches, the lookup dialog lets the user pick a row. A non-zero
                ' return, meaning a cancel or an error, ends the search with the fields still
                ' cleared.
                If ShowSansyoForLotRenban(w_R33_LotInfoList, w_Sel) <> 0 Then
                    Exit Sub
                End If

                If w_Sel >= 0 Then
                    Dim w_LotRen As Integer

                    ' The chosen row's LOT_RENBAN is used to re-read that single lot with
                    ' GetOneLot. The list is cleared first, so the re-read lot lands at index 0.
                    w_LotRen = w_R33_LotInfoList(w_Sel).LOT_RENBAN

                    ' 選択されたLOTを取得
                    w_R33_LotInfoList.Clear()

                    If LotDataModule.GetOneLot(w_LotRen,
                                             w_R33_LotInfoList,
                                             w_strErr) <> 0 Then

                        Exit Sub
                    End If

                End If

            End If


            '-------------------------------------------------------------
            '   情報表示
            '-------------------------------------------------------------
            With w_R33_LotInfoList(0)
                ' Only the first list entry is shown. After a single match, or after the GetOneLot
                ' re-read, that entry is the one lot found.
                txtLotNo.Text = .LotNo
                txtLotRenban.Text = CStr(.LOT_RENBAN)
                txtInOutYmd.Text = .LotInYmd.Trim
                txtKikaku.Text = .Specification.Trim

                txtSurTanka.Value = (.LOT_SUR_GENTANKA)
                txtJurTanka.Value = (.LOT_JUR_GENTANKA)

                txtSellByYmd.Text = .SELL_BY_YMD.Trim

                txtBikou1.Text = .Remark1.Trim
                txtBikou2.Text = .Remark2.Trim

                txtSurTaniNm.Text = .SUR_TANI_NM.Trim
                txtJurTaniNm.Text = .JUR_TANI_NM.Trim
            End With

            '   旧値を記憶する
            m_R33_LotInfo_Old.Initialize()
            ' The old copy is taken from the list rather than the controls, with the same trims as
            ' the display. The history insert therefore compares against the values as loaded, not
            ' as later edited.
            With m_R33_LotInfo_Old
                .LOT_RENBAN = (w_R33_LotInfoList(0).LOT_RENBAN)
                .LotInYmd = (w_R33_LotInfoList(0).LotInYmd.Trim)
                .Specification = (w_R33_LotInfoList(0).Specification.Trim)

                .LOT_SUR_GENTANKA = (w_R33_LotInfoList(0).LOT_SUR_GENTANKA)
                .LOT_JUR_GENTANKA = (w_R33_LotInfoList(0).LOT_JUR_GENTANKA)

                .SELL_BY_YMD = (w_R33_LotInfoList(0).SELL_BY_YMD.Trim)

                .Remark1 = (w_R33_LotInfoList(0).Remark1.Trim)
                .Remark2 = (w_R33_LotInfoList(0).Remark2.Trim)

                .SUR_TANI_NM = (w_R33_LotInfoList(0).SUR_TANI_NM.Trim)
                .JUR_TANI_NM = (w_R33_LotInfoList(0).JUR_TANI_NM.Trim)
            End With
            '-------------------------------------------------------------
            '   終了共通処理
            '-------------------------------------------------------------
            FK01_FncToTopGamen(Me.Handle, w_strErr)
            ' Closed and cleared on the success path; the Finally block checks for Nothing and so
            ' does not close it a second time.
            MDL_F33_Main.m_frmSyori.Close()
            MDL_F33_Main.m_frmSyori = Nothing
            Me.Enabled = True
            '===================================================================================================
            Me.Cursor = Cursors.Default

            ' Hyoji is set last, enabling F5 only after every field and the old copy have been
            ' filled.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            w_strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally

            '-------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------
            Try
                ' Runs on every exit path. After an early exit or an exception the progress form
                ' is still set and is closed here. Errors while closing are swallowed so the
                ' message below still appears.
                If MDL_F33_Main.m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    MDL_F33_Main.m_frmSyori.Close()
                    MDL_F33_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            Finally
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                If w_strErr <> "" Then
                    MessageBox.Show(w_strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End Try

        End Try

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   LOT連番による 照会画面を表示
    '   【引数】
    '       PI_DataLst              : LOT情報の一覧
    '       PO_SelIdx               : 選択されたLOT情報 PI_DataLstのインデックス
    '   【戻り値】
    '                                戻り値  0 : 正常終了する
    '                                その他の負数 : 中止またはエラーが発生した
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function ShowSansyoForLotRenban(ByVal PI_DataLst As List(Of LotDataModule.R33_LotInfo),
                                            ByRef PO_SelIdx As Integer) As Integer

        ' -255 stays the result unless the dialog returns 0, so both an exception and a cancel
        ' give a negative value.
        ShowSansyoForLotRenban = -255
        Dim strErr As String = ""

        Dim w_ColStyles As New gtypFK05ColStyles
        Dim w_DataLst As New List(Of gtypFK05Data)
        Dim w_Data As New gtypFK05Data

        Try
            '   選択インデックスの初期値
            PO_SelIdx = 0

            '   列スタイルを設定
            w_ColStyles.Initialize()
            ' 左固定1列
            w_ColStyles.FrozenColCnt = 1
            ' 各列
            With w_ColStyles.Col_0
                ' Eight columns are defined, with the first (LOT連番) frozen at the left. Their
                ' order matches the Fld_0 to Fld_7 values filled below.
                .Title = "LOT連番"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_1
                .Title = "LOTNo"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_2
                .Title = "入庫日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_3
                .Title = "伝票"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 45
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_4
                .Title = "伝票No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_5
                .Title = "商品コード"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 150
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_6
                .Title = "商品略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 150
                .Visible = True
            End With
            ' 各列
            With w_ColStyles.Col_7
                .Title = "取引先"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 220
                .Visible = True
            End With

            '---------------------------------------------------------------------------
            '   データを設定する
            '---------------------------------------------------------------------------
            With w_DataLst
                .Clear()

                ' One display row per lot, in list order. The caller uses the index returned in
                ' PO_SelIdx directly on its own list, so this order must not change.
                For ii1 As Integer = 0 To PI_DataLst.Count - 1
                    w_Data.Initialize()

                    ' 各列
                    w_Data.Fld_0 = CStr(PI_DataLst(ii1).LOT_RENBAN)
                    w_Data.Fld_1 = PI_DataLst(ii1).LotNo
                    w_Data.Fld_2 = PI_DataLst(ii1).LotInYmd
                    ' Only an eight-character receipt date is reformatted into the slash
                    ' year/month/day form; any other length is shown as stored.
                    If w_Data.Fld_2.Length = 8 Then
                        w_Data.Fld_2 = Com06.ToYMDFormat(w_Data.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    w_Data.Fld_3 = PI_DataLst(ii1).VoucherTypeName
                    w_Data.Fld_4 = PI_DataLst(ii1).VoucherNo
                    w_Data.Fld_5 = PI_DataLst(ii1).ItemCode
                    w_Data.Fld_6 = PI_DataLst(ii1).ItemRemark
                    w_Data.Fld_7 = PI_DataLst(ii1).TORIHIKISAKI

                    .Add(w_Data)
                Next
            End With

            '---------------------------------------------------------------------------
            '   照会画面を表示
            '---------------------------------------------------------------------------
            If FK05.ShowSansyo(Me, "LotNo", _
                                w_ColStyles, _
                                w_DataLst,
                                PO_SelIdx) <> 0 Then

                ' A non-zero dialog result leaves -255 as the return value, which the caller
                ' treats as a stop.
                Exit Try
            End If

            ShowSansyoForLotRenban = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name

        Finally

            '-------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------
            If strErr <> "" Then
                MessageBox.Show(strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   実行ボタン押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF5Syori()

        Dim w_strErr As String = ""
        Dim w_TransStart As Boolean = False

        Dim w_R33_LotInfo As New LotDataModule.R33_LotInfo

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The progress animation starts before validation and is stopped in Finally on every
            ' path.
            Ani_ProgressRev1.StartDsp()

            ' txtLotRenban is filled by btnSearch_Click, so a blank value means no lot is on
            ' screen. Exit Sub still runs Finally, which shows the message.
            If Trim(txtLotRenban.Text) = "" Then
                w_strErr = "LOT連番が指定されていません"
                Exit Sub
            End If

            ' 入庫日 チェック
            If Trim(txtInOutYmd.Text) = "" Then
                Me.ActiveControl = txtInOutYmd
                w_strErr = "入庫日を入力してください"
                Exit Try
            End If


            ' Answering No returns focus to the receipt date with no message shown and no
            ' transaction started.
            If MessageBox.Show("LOTNo=" & Trim(txtLotNo.Text) & " の情報を表示中の内容で変更しますか？ ",
                                "ロット情報変更処理",
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question,
                                MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then

                Me.ActiveControl = txtInOutYmd
                Exit Try
            End If

            ' The operation is logged before the transaction opens, so the log entry exists even
            ' when the update later fails.
            FK01_WriteOpeLog("実行", "対象LOT連番: " & txtLotNo.Text)

            '====================================================================================
            '   更新開始
            '====================================================================================
            If gcnnMain.BeginTrans <> 0 Then
                ' w_TransStart is set only after BeginTrans succeeds, so Finally never rolls back
                ' a transaction that was never opened.
                w_strErr = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If

            w_TransStart = True

            '------------------------------------------------------------------------------------
            '   更新対象の表示値をw_R33_LotInfoに移す
            '------------------------------------------------------------------------------------
            '   コントロールの内容を移す
            With w_R33_LotInfo

                ' CInt is applied to the CStr of LOT_RENBAN that the search wrote into this field.
                .LOT_RENBAN = CInt(txtLotRenban.Text)

                '   単価関連
                .LOT_SUR_GENTANKA = txtSurTanka.Value.Value
                ' The prices are read through .Value. An empty price field therefore throws, the
                ' Catch records the error, and Finally rolls back because the transaction is
                ' already open.
                .LOT_JUR_GENTANKA = txtJurTanka.Value.Value

                '   入庫日
                .LotInYmd = txtInOutYmd.Text
                ' Both dates are copied as the text shown in their controls, not as the trimmed
                ' stored form.
                .SELL_BY_YMD = txtSellByYmd.Text

                .Specification = txtKikaku.Text

                '   備考
                .Remark1 = txtBikou1.Text
                .Remark2 = txtBikou2.Text

                '   単位
                .SUR_TANI_NM = txtSurTaniNm.Text
                .JUR_TANI_NM = txtJurTaniNm.Text
            End With

            '------------------------------------------------------------------------------------
            '   マスタを更新
            '------------------------------------------------------------------------------------
            If UpdateR33_LOT(w_R33_LotInfo,
                             w_strErr) <> 0 Then

                ' Exit Try with w_strErr filled leads to the rollback in Finally.
                Exit Try
            End If

            '------------------------------------------------------------------------------------
            '   履歴を更新
            '------------------------------------------------------------------------------------
            If InsertR33_LOT_RIREKI(w_R33_LotInfo,
                                     m_R33_LotInfo_Old,
                                     w_strErr) <> 0 Then
                ' The history row takes both the new values and m_R33_LotInfo_Old, so it must be
                ' written before the old copy is reset on the next line.
                Exit Try
            End If
            '   旧値をクリアする
            m_R33_LotInfo_Old.Initialize()

            ' Commit follows both writes, so the lot update and its history row are kept or
            ' discarded together. Clearing w_TransStart afterwards stops Finally from rolling
            ' back.
            gcnnMain.Commit()
            w_TransStart = False

            MessageBox.Show("変更しました", "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Information)

            FK01_FncToTopGamen(Me.Handle, w_strErr)

            ' Back to Init with the search conditions kept. The edited lot is cleared and F5 stays
            ' disabled until the next search.
            SubChangeMode(MyMode.Init)
            InitControl(True)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            w_strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally
            ' VB's And evaluates both operands. Any error message while a transaction is open
            ' causes a rollback, whether the error came from a failed write or from an exception.
            If w_strErr <> "" And w_TransStart = True Then
                gcnnMain.RollBack()
                w_TransStart = False

            End If

            '-------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------
            Try
                ' F5 opens no progress form itself; this closes one still held in
                ' MDL_F33_Main.m_frmSyori.
                If MDL_F33_Main.m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    MDL_F33_Main.m_frmSyori.Close()
                    MDL_F33_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            Finally
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()

                If w_strErr <> "" Then
                    MessageBox.Show(w_strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End Try

        End Try

    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   F6押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF6Syori()

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   F7押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF7Syori()

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   F8押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF8Syori()

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   F9押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF9Syori()

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   F10押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF10Syori()

        Dim w_Frm As FRM_F33_002 = Nothing

        Dim w_strErr As String = ""

        Try
            ' Logs first, then shows the history screen modally. The screen is disposed in Finally
            ' whether or not ShowDialog threw.
            FK01_WriteOpeLog("履歴", "LOT情報変更履歴の表示")

            '   履歴の画面を表示する
            w_Frm = New FRM_F33_002
            w_Frm.ShowDialog(Me)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            w_strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally
            If w_strErr <> "" Then
                MessageBox.Show(w_strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If w_Frm IsNot Nothing Then
                Try
                    w_Frm.Dispose()
                Catch ex As Exception

                End Try
                w_Frm = Nothing
            End If

        End Try

    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   F11押下時の処理
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub SubF11Syori()

        Dim w_Frm As FRM_F33_003 = Nothing

        Dim w_strErr As String = ""
        Dim w_sb As New StringBuilder

        Try
            ' The form stays disabled with a wait cursor while FRM_F33_003 is open and is
            ' re-enabled in Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("出力", "LOT情報のｴｸｾﾙ出力")

            '   出力用の画面を表示する
            w_Frm = New FRM_F33_003()
            w_Frm.ShowDialog(Me)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            'スタックフレームの一番上（０番目）のメソッド情報を取得
            w_strErr = ex.Message & vbCrLf & vbCrLf & _
                    st.GetMethod.ReflectedType.ToString & vbCrLf & _
                    st.GetMethod.Name
        Finally
            '-------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------
            Try
                ' Closes any progress form still held in MDL_F33_Main.m_frmSyori, swallowing close
                ' errors so disposal and the message still run.
                If MDL_F33_Main.m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    MDL_F33_Main.m_frmSyori.Close()
                    MDL_F33_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            ' The dialog is disposed even after an exception, and a failure during Dispose is
            ' ignored.
            If w_Frm IsNot Nothing Then
                Try
                    w_Frm.Dispose()
                Catch ex As Exception

                End Try
                w_Frm = Nothing
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If w_strErr <> "" Then
                MessageBox.Show(w_strErr, "ロット情報変更処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all three search fields. An edit after a search raises it, dropping the
    ''' screen to Init and clearing the shown lot while the typed conditions stay. It can also run
    ''' when btnSearch_Click resets the flags, which is harmless because that method clears and
    ''' refills the fields afterwards.
    ''' </summary>
    Private Sub txtSearch_HinCd_ModifiedChanged(sender As Object, e As EventArgs) Handles txtSearch_LotNo.ModifiedChanged, txtSearch_HinCd.ModifiedChanged, txtSearch_SoukoCd.ModifiedChanged
        SubChangeMode(MyMode.Init)
        InitControl(True)
    End Sub

End Class
